/*
 * Builds and keeps the list of belt candidates for one drive input, and tracks which candidate is
 * selected through RecommendID, SpecID and ProfileID. MakeRecommend deep-copies the input into the
 * shared Main.Inputc, runs the calculator on Main that matches each belt spec for one profile or
 * for every profile, and stores the results it keeps. CheckRead rebuilds that list and lays
 * coordinates from a previously read candidate set onto it, recalculating teeth and length.
 * SaveLayout copies the current layout in Main.Adjust back into the selected entry,
 * chkRecommendBelt passes each entry through the main form's ReCalcWidth, and FlashLog renders the
 * whole state as text.
 */
using System;
using Microsoft.VisualBasic;
using System.Collections.Generic;
using System.Text;
namespace GarneLor
{
	
	/// <summary>
	/// Marked [Serializable] so an instance, candidate list included, can go through .NET runtime
	/// serialization, which also needs the list's element types to be serializable.
	/// </summary>
	[Serializable()]
	public class Recommend
	{
		/// <summary>
		/// Candidate list in insertion order; RecommendID and every Idx parameter are indexes into
		/// it, and GetList hands out this same list object rather than a copy.
		/// </summary>
		private List<BeltRecommend> _BeltRecommendList;
		/// <summary>
		/// Index of the selected entry in _BeltRecommendList; CheckRead sets it and SaveLayout
		/// reads it.
		/// </summary>
		private int _RecommendID;
		/// <summary>
		/// CheckRead compares the SpecID and ProfileID of the read set against each of its entries
		/// to decide which one becomes selected.
		/// </summary>
		private int _SpecID;
		private int _ProfileID;
		
		/// <summary>
		/// Only the list is created here; the three IDs keep their default of 0 until they are set
		/// or until AllReset puts them at -1.
		/// </summary>
		public Recommend()
		{
			this._BeltRecommendList = new List<BeltRecommend>();
		}
		public void AddList(BeltRecommend Recommend)
		{
			this._BeltRecommendList.Add(Recommend);
		}
		/// <summary>
		/// Returns default(BeltRecommend) when Idx is past the end, e.g. with 3 entries Idx 3 gives
		/// the default; a negative Idx is not caught here, and the list indexer throws
		/// ArgumentOutOfRangeException.
		/// </summary>
		public BeltRecommend GetRecommend(int Idx)
		{
			BeltRecommend tmpBeltPower = default(BeltRecommend);
			if (Idx > this._BeltRecommendList.Count-1)
			{
				return tmpBeltPower;
			}
			return this._BeltRecommendList[Idx];
		}
		public int GetCount()
		{
			return this._BeltRecommendList.Count;
		}
		public void Clear()
		{
			this._BeltRecommendList.Clear();
		}
		/// <summary>
		/// Leaves the IDs at -1 rather than the 0 of a new instance, so RecommendID must be set
		/// again before SaveLayout, as -1 is not a valid list index.
		/// </summary>
		public virtual void AllReset()
		{
			this.Clear();
			this._RecommendID = -1;
			this._SpecID = -1;
			this._ProfileID = -1;
		}
		
		/// <summary>
		/// Returns the live list, so callers such as chkRecommendBelt see the stored entries and
		/// any change they make to the list itself.
		/// </summary>
		public List<BeltRecommend> GetList()
		{
			return this._BeltRecommendList;
		}
		
		
		public int RecommendID
		{
			get 
			{
				return this._RecommendID;
			}
			set 
			{
				this._RecommendID = value;
			}
		}
		
		public int SpecID
		{
			get 
			{
				return this._SpecID;
			}
			set 
			{
				this._SpecID = value;
			}
		}
		
		public int ProfileID
		{
			get 
			{
				return this._ProfileID;
			}
			set 
			{
				this._ProfileID = value;
			}
		}
		
		/// <summary>
		/// Writes the adjusted layout back into the selected entry. RecommendID must be a valid
		/// index, and Main.Adjust.LayoutList must hold at least as many layouts as the entry, since
		/// both lists are read with the same i. Only X and Y are copied for each layout; BeltLength
		/// and CalcTeeth take the values Main.Adjust last calculated.
		/// </summary>
		public virtual void SaveLayout()
		{
			BeltRecommend P = this._BeltRecommendList[this.RecommendID];
			for (var i = 0; i <= P.LayoutList.Count-1; i++) {
				Layout L = Main.Adjust.LayoutList[i];
				Layout B = P.LayoutList[i];
				B.Xcoord = L.Xcoord;
				B.Ycoord = L.Ycoord;
				// Each layout and the entry are read, changed and stored back; when these are
				// value types, writing the copy P into the list at the end is what makes the
				// change stick.
				P.LayoutList[i] = B;
			}
			
			P.BeltLength = Main.Adjust.CalcLength;
			P.CalcTeeth = Main.Adjust.CalcTeeth;
			
			this._BeltRecommendList[this.RecommendID] = P;
		}
		
		/// <summary>
		/// Set-only indexer; IndexerName makes it appear as CalcWidth instead of Item to other .NET
		/// languages. Like the set_ methods below, it replaces the entry at Idx with a copy that
		/// carries the new value, and an Idx out of range throws.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("CalcWidth")]
		public double this[int Idx] {
			set {
				BeltRecommend tmpBeltPower = this._BeltRecommendList[Idx];
				tmpBeltPower.CalcWidth = value;
				this._BeltRecommendList[Idx] = tmpBeltPower;
			}
		}
		
		public void set_CalcWidthRslt(int Idx, double value)
		{
			var tmpBeltPower = _BeltRecommendList[Idx];
			tmpBeltPower.CalcWidthRslt = value;
			_BeltRecommendList[Idx] = tmpBeltPower;
		}
		
		public void set_RecommendWidthRslt(int Idx, double value)
		{
			var tmpBeltPower = _BeltRecommendList[Idx];
			tmpBeltPower.RecommendWidthRslt = value;
			_BeltRecommendList[Idx] = tmpBeltPower;
		}
		
		/// <summary>
		/// The list passed in is stored by reference, so later changes the caller makes to it also
		/// show up in the entry.
		/// </summary>
		public void set_CondInfoList(int Idx, List<CondInfo> value)
		{
			BeltRecommend tmpBeltPower = this._BeltRecommendList[Idx];
			tmpBeltPower.CondInfoList = value;
			this._BeltRecommendList[Idx] = tmpBeltPower;
		}
		
		
		/// <summary>
		/// Rebuilds the candidate list from Input and returns its size. When Inputc.ProfileID is 0,
		/// it walks the belts (all of them when SpecID is 0, otherwise only those whose SpecID
		/// matches) and tries every profile of each. Otherwise it calculates just the belt and
		/// profile named by Input.SpecID and Input.ProfileID. It throws NoAvailableBeltException
		/// when nothing was stored, so any value it returns is at least 1.
		/// </summary>
		public int MakeRecommend(Input Input)
		{
			// The copy is what CalcData fills with derived values and what every GetBeltRecommend
			// call below reads, so these two lines must come first; Input itself is still read
			// later for the service factors and, on the single-profile path, for SpecID and
			// ProfileID.
			Main.Inputc = DeepCopyHelper.DeepCopy(Input);
			Input.CalcData(Input, ref Main.Inputc);
			
			int[] ct;
			int i;
			int iCount;
			BeltRecommend BeltPowerTemp;
			bool bFlag;
			
			iCount = 1;
			
			// iCount sizes the ct array below: 1 for a single spec, or the number of belts when
			// SpecID 0 asks for all of them; e.g. with 6 belts, ct gets 7 slots.
			if (Main.Inputc.SpecID == 0) {
				//すべてのベルトとプロフィール
				iCount = Main.BeltList.GetCount();

			}
			BeltPowerTemp = default(BeltRecommend);
			
			//リストをクリアする
			if (this.GetCount() > 0) {
				this.Clear();
			}
			
			int k = 0;
			TimingBelt Belt = default;
			
			if (Main.Inputc.ProfileID == 0) {
				
				ct = new int[iCount + 1];
				
				foreach (TimingBelt currentBelt in Main.BeltList.GetBelt()) {
					Belt = currentBelt;
					if (Main.Inputc.SpecID == 0 || Main.Inputc.SpecID == Belt.SpecID) {
						// k counts the belts that passed the filter, and ct[k - 1] keeps that
						// belt's profile count as the loop bound; profiles are numbered from 1, so
						// i runs from 1 to ct[k - 1].
						k++;
						
						//歯形プロフィールの数
						
						ct[k - 1] = Belt.GetProfileCount();
						
						//すべて歯形を対象にする
						
						var loopTo = ct[k-1];
						for(i = 1; i <= loopTo; i++) { 
							// Picks the calculator on Main whose SpecID equals the belt's. Each
							// call starts with bFlag false, and the result is tagged with the
							// service factor ExceptSF, except in the GigaTorqueGX branch, which
							// uses GxSF.
							if (Belt.SpecID == Main.SuperTrque.SpecID) {
								//スパートルク（全歯形）
								bFlag = false;
								BeltPowerTemp = Main.SuperTrque.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.Classical.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.Classical.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.MegaTorqueU.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueU.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.MegaTorqueG.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueG.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if(Belt.SpecID == Main.MegaTorqueG2.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueG2.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.GigaTorqueGX.SpecID) {
								//ｼﾞｶﾞﾄﾙｸ ＧＸ
								if (Input.InputData.GxSF < 1) {
									// With GxSF below 1, the GX profiles are skipped and nothing
									// is added for them; the single-profile path below throws
									// instead.
									continue;
								}
								bFlag = false;
								BeltPowerTemp = Main.GigaTorqueGX.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.GxSF;
							} else if (Belt.SpecID == Main.MegaTorqueG2P.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueG2P.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.MegaTorqueG3.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueG3.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.MegaTorqueEX.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueEX.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.MegaTorqueEP.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.MegaTorqueEP.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							} else if (Belt.SpecID == Main.SuperTorqueGPlus.SpecID) {
								bFlag = false;
								BeltPowerTemp = Main.SuperTorqueGPlus.GetBeltRecommend(Main.Inputc, Belt.GetProfile(i), ref bFlag);
								BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
							}
							
							// Only results with a positive recommended width go on. Each kept
							// entry gets SpecName when UILanguage is "1" and SpecNameEn otherwise,
							// plus the profile's ID and name.
							if (BeltPowerTemp.RecommendWidth > 0) {
								
								//仕様情報はリストに格納する
								BeltPowerTemp.SpecId = Belt.SpecID;
								if (ClassLibrary.config.UILanguage == "1") {
									BeltPowerTemp.SpecName = Belt.SpecName;
								}
								else {
									BeltPowerTemp.SpecName = Belt.SpecNameEn;
								}
								
								//歯形情報はリストに格納する
								BeltPowerTemp.ProfileID = Belt.GetProfile(i).ProfileID;
								// TypeID 0 takes ProfileNameS and any other value takes
								// ProfileNameD; the empty-name test below then drops a profile
								// whose chosen name is null or empty.
								if (Main.Inputc.TypeID == 0) {
									BeltPowerTemp.ProfileName = Belt.GetProfile(i).ProfileNameS;
								}
								else {
									BeltPowerTemp.ProfileName = Belt.GetProfile(i).ProfileNameD;
								}
								
								//停止時はベルト選定されていないので除外する
								if (!string.IsNullOrEmpty(BeltPowerTemp.ProfileName))
								{
									//リストに格納！〇
									AddList(BeltPowerTemp);
								}
							}
							
						}
					}
				}
				
			} else {
				
				// On this single-profile path, the belt comes from Input.SpecID and the profile
				// from Input.ProfileID of the original input, not from Main.Inputc. Besides the
				// service factor, the calculator's Over and RecommendMaxWidth are copied into the
				// entry, and the entry is stored without the width and name checks of the loop
				// above.
				Belt = (TimingBelt)Main.BeltList.GetBelt(Input.SpecID);
				
				if (Belt.SpecID == Main.SuperTrque.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.SuperTrque.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.SuperTrque.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.SuperTrque.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.Classical.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.Classical.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.Classical.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.Classical.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueU.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueU.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueU.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueU.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueG.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueG.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueG.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueG.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueG2.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueG2.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueG2.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueG2.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.GigaTorqueGX.SpecID) {
					//ｼﾞｶﾞﾄﾙｸ ＧＸ
					if (Input.InputData.GxSF < 1) {
						// GX with GxSF below 1 is reported with the message MSG_098 through
						// NoAvailableBeltFixedException, and no entry is stored.
						string sMessage = My.Resources.ResourceMessage.MSG_098;
						throw new ClassLibrary.NoAvailableBeltFixedException(0, sMessage);
					}
					bFlag = false;
					BeltPowerTemp = Main.GigaTorqueGX.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.GxSF;
					BeltPowerTemp.Over = Main.GigaTorqueGX.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.GigaTorqueGX.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueG2P.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueG2P.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueG2P.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueG2P.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueG3.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueG3.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueG3.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueG3.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueEX.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueEX.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueEX.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueEX.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.MegaTorqueEP.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.MegaTorqueEP.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.MegaTorqueEP.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.MegaTorqueEP.GetRecommendMaxWidth();
				} else if (Belt.SpecID == Main.SuperTorqueGPlus.SpecID) {
					bFlag = false;
					BeltPowerTemp = Main.SuperTorqueGPlus.GetBeltRecommend(Main.Inputc, Belt.GetProfile(Input.ProfileID), ref bFlag);
					BeltPowerTemp.ServiceFactor = Input.InputData.ExceptSF;
					BeltPowerTemp.Over = Main.SuperTorqueGPlus.GetOver();
					BeltPowerTemp.RecommendMaxWidth = Main.SuperTorqueGPlus.GetRecommendMaxWidth();
				}
				
				//仕様情報はリストに格納する
				BeltPowerTemp.SpecId = Belt.SpecID;
					
				if (ClassLibrary.config.UILanguage == "1") {
					BeltPowerTemp.SpecName = Belt.SpecName;
				}
				else {
					BeltPowerTemp.SpecName = Belt.SpecNameEn;
				}
				
				//歯形情報はリストに格納する
				BeltPowerTemp.ProfileID = Belt.GetProfile(Input.ProfileID).ProfileID;
				if (Main.Inputc.TypeID == 0) {
					BeltPowerTemp.ProfileName = Belt.GetProfile(Input.ProfileID).ProfileNameS;
				}
				else {
					BeltPowerTemp.ProfileName = Belt.GetProfile(Input.ProfileID).ProfileNameD;
				}
				
				//リストに格納！〇
				AddList(BeltPowerTemp);
			}
			
			// ベルト候補を1つも計算できない場合はエラー(2015/10/30)
			if (this.GetCount() < 1) {
				// In the loop path, this is reached when every profile was skipped or filtered
				// out.
				throw new ClassLibrary.NoAvailableBeltException();
			}
			
			//ベルト候補数リスト数を返す
			return this.GetCount();
		}
		/// <summary>
		/// Rebuilds Recommend from Input. Then, for each entry of RecommendRead, it finds the first
		/// rebuilt entry with the same SpecId and ProfileID, copies the coordinates onto it and
		/// recalculates teeth and length. Returns 0 when the entry selected in RecommendRead was
		/// found, with Recommend.RecommendID pointing at it. Any exception, including the one
		/// thrown when no selected entry matches, is caught, MSG_040 is shown and -1 is returned.
		/// </summary>
		public int CheckRead(Input Input, ref Recommend Recommend, ref Recommend RecommendRead)
		{
			int result;
			
			int i;
			int j;
			
			int fFind;
			
			double CalcTeeth = 0;
			double BeltLength = 0;

			BeltRecommend BeltRecommendRepair;
			List<Layout> Layouts;
			
			try {
				
				fFind = 0;
				Recommend.MakeRecommend(Input);
				
				int loopTo = RecommendRead.GetCount()-1;
				for (i = 0; i <= loopTo; i++) {
					int loopTo1 = Recommend.GetCount()-1;
					for (j = 0; j <= loopTo1; j++) {
						// The single & evaluates both comparisons; because both sides are plain
						// equality tests, the result is the same as with &&.
						if (Recommend.GetRecommend(j).SpecId == RecommendRead.GetRecommend(i).SpecId & Recommend.GetRecommend(j).ProfileID == RecommendRead.GetRecommend(i).ProfileID) {
							//軸情報を修正する
							for (int Idx1 = 0; Idx1 <= RecommendRead.GetRecommend(i).LayoutList.Count-1; Idx1++)
							{
								// Coordinates are copied index by index, so the rebuilt entry must
								// have at least as many layouts as the read one; only X and Y are
								// taken, and every other layout value stays as MakeRecommend
								// calculated it.
								Layout LayoutRead = RecommendRead.GetRecommend(i).LayoutList[Idx1];
								Layout LayoutCalc = Recommend.GetRecommend(j).LayoutList[Idx1];
								LayoutCalc.Xcoord = LayoutRead.Xcoord;
								LayoutCalc.Ycoord = LayoutRead.Ycoord;
								// Whether or not GetRecommend returns a copy of the entry,
								// LayoutList refers to the same List<Layout> object, so this
								// assignment changes the stored layouts.
								Recommend.GetRecommend(j).LayoutList[Idx1] = LayoutCalc;
							}
							
							//ベルト長さ、ベルト歯数を再計算する
							{
								// The entry is read straight from the other instance's private
								// list, which C# allows inside the class, then updated with the
								// recalculated values and written back at index j; the locals
								// CalcTeeth and BeltLength are overwritten on every match.
								BeltRecommendRepair = Recommend._BeltRecommendList[j];
								Layouts = BeltRecommendRepair.LayoutList;
								this.SetRecomenndBeltTeethLength(Input.TypeID, BeltRecommendRepair.SpecId, BeltRecommendRepair.ProfileID, Layouts, ref CalcTeeth, ref BeltLength);
								
								//許容歯数を超え場合は、再計算値にベルト歯数をセットすること。
								BeltRecommendRepair.CalcTeeth = CalcTeeth;
								
								BeltRecommendRepair.BeltLength = BeltLength;
								Recommend._BeltRecommendList[j] = BeltRecommendRepair;
							}
							
							//得られた結果を保持する
							if (RecommendRead.GetRecommend(i).SpecId == RecommendRead.SpecID & RecommendRead.GetRecommend(i).ProfileID == RecommendRead.ProfileID) {
								// Only the read entry whose IDs equal RecommendRead's own SpecID
								// and ProfileID sets the selection; other matches still get their
								// layouts copied and recalculated.
								Recommend.RecommendID = j;
								
								fFind = 1;
							}
							// Stops at the first rebuilt entry with matching IDs, so later entries
							// with the same IDs keep their calculated values.
							break;
						}
					}
				}
				
				// Idxの位置が不正
				if (fFind == 0) {
					// ベルト候補がない場合は適切な詳細計算選択が出来ない場合のエラーメッセージに変更(2015/10/30)
					throw new ClassLibrary.NoAvailableBeltException();
				}
				
				result = 0;
			}
			catch (Exception) {
				// The exception's details are dropped; the user sees only MSG_040.
				string sEMessage = My.Resources.ResourceMessage.MSG_040;
				ClassLibrary.Message.MeaageShow(ref sEMessage);
				result = -1;
			}
			
			return result;
		}
		// TS2016変更によって、表示幅を計算するのに必要となるため、
		// 再計算をおこなう関数を用意する。
		public void chkRecommendBelt(Recommend Recommend, Adjust Adjust)
		{
			// Recalculates every entry of Recommend through the main form. For each entry, Adjust
			// is loaded with the entry and its layouts, and Main.TimingBelt is switched to the
			// entry's belt before ReCalcWidth runs.
			List<BeltRecommend> myList = Recommend.GetList();
			
			
			// Main.TimingBelt is saved here and restored after the loop, so a pass that completes
			// leaves the caller's belt in place.
			TimingBelt BackTimingBelt = Main.TimingBelt;
			
			// リストの繰り返し
			// 抽出したベルトを再計算して新たなベルト候補を作成
			BeltRecommend Recommend1;
			foreach (BeltRecommend item in myList) {
				Recommend1 = item;
				Adjust.BeltRecommend = Recommend1;
				// Clearing first keeps the previous entry's layouts out of Adjust.LayoutList; the
				// layouts are then added one by one into Adjust's existing list object.
				Adjust.LayoutList.Clear();
				
				foreach (Layout Layout in Recommend1.LayoutList) {
					Adjust.LayoutList.Add(Layout);
				}
				
				Main.TimingBelt = (TimingBelt)Main.BeltList.GetBelt(Recommend1.SpecId);
				
				// Temp starts as the default, and whatever ReCalcWidth writes into it is not used
				// here; a false return aborts the whole pass with a plain Exception.
				BeltRecommend Temp = default(BeltRecommend);
					// Main.Refussサブルーチンで変更したクラスから再計算
					if (My.MyProject.Forms.Main.ReCalcWidth(ref Temp) == false) {
						throw new Exception();
					}
			}
			Main.TimingBelt = BackTimingBelt;
		}
		//--- 軸接触角度、噛合歯数が４０を超えた場合の計算結果の取得をし直す
		private void SetRecomenndBeltTeethLength(int TypeID, int SpecID, int ProfileID, List<Layout> LayoutList, ref double CalcTeeth, ref double CalcLength)
		{
			// Recalculates belt teeth and length for one spec and profile from the given layouts,
			// and returns both through the ref parameters, rounded to two decimals.
			BeltLength Length;
			
			// CalcBelt takes a 1-based array: slot 0 stays empty and the layouts fill slots 1 to
			// Count, so at most 22 layouts fit; e.g. 3 layouts land in slots 1, 2 and 3.
			Layout[] LayoutList2 = new Layout[23];
			int loopTo = LayoutList.Count-1;
			for (int i = 0; i <= loopTo; i++)
			{
				LayoutList2[i + 1] = LayoutList[i];
			}
			
			Profile profile = ((TimingBelt)Main.BeltList.GetBelt(SpecID)).GetProfile(ProfileID);
			Length = Main.Calc.CalcBelt(TypeID, profile, LayoutList.Count, LayoutList2);
			
			// AwayFromZero rounds halves away from zero, e.g. 100.125 becomes 100.13, where the
			// default banker's rounding would give 100.12.
			CalcTeeth = Math.Round(Length.Teeth, 2, MidpointRounding.AwayFromZero);
			CalcLength = Math.Round(Length.Length, 2, MidpointRounding.AwayFromZero);
		}
		
		public void FromXML(string UILength, string UIForce)
		{
			
		}
		/// <summary>
		/// Produces a readable dump of the three selection IDs followed by the full list from
		/// FlashLog_PreparePrintData, framed by marker lines, with CRLF line ends from
		/// ControlChars.
		/// </summary>
		public string FlashLog()
		{
			string tempmsg;
			tempmsg = "     ";
			StringBuilder strMsg = new StringBuilder();
			var sb = strMsg;
			sb.Append("Class Recommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(ControlChars.CrLf);
			sb.Append("ベルト候補一覧選択行 RecommendID:").Append(this._RecommendID.ToString()).Append(ControlChars.CrLf);
			sb.Append("選択ベルト種別 SpecID:").Append(this._SpecID.ToString()).Append(ControlChars.CrLf);
			sb.Append("選択歯形 ProfileID:").Append(this._ProfileID.ToString()).Append(ControlChars.CrLf);
			sb.Append(FlashLog_PreparePrintData());
			sb.Append("Class Recommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(ControlChars.CrLf);
			// Setting sb to null drops only the alias; strMsg still refers to the builder, so its
			// full text is returned.
			sb = null;
			return strMsg.ToString();
		}
		
		/// <summary>
		/// Lists each entry's spec, profile, size and speed values. Its layouts are nested at a
		/// five-space indent, its CondInfo items at the same indent, and their DriveInfo items at
		/// two indents.
		/// </summary>
		public string FlashLog_PreparePrintData()
		{
			string tempmsg;
			tempmsg = "     ";
			StringBuilder strMsg = new StringBuilder();
			var sb = strMsg;
			sb.Append("BeltRecommendList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(ControlChars.CrLf);
			sb.Append("ベルト候補構造体 BeltRecommendList:").Append(ControlChars.CrLf);
			// SpecName, ProfileName, LayoutList and CondInfoList are dereferenced for every entry,
			// so a null in any of them ends the dump with a NullReferenceException.
			foreach (BeltRecommend item in _BeltRecommendList) {
				BeltRecommend li = item;
				sb.Append("----->>").Append(ControlChars.CrLf);
				sb.Append("ベルト種別ID SpecId:").Append(li.SpecId.ToString()).Append(ControlChars.CrLf);
				sb.Append("ベルト種別名 SpecName:").Append(li.SpecName.ToString()).Append(ControlChars.CrLf);
				sb.Append("歯形ID ProfileID:").Append(li.ProfileID.ToString()).Append(ControlChars.CrLf);
				sb.Append("歯形名 ProfileName:").Append(li.ProfileName.ToString()).Append(ControlChars.CrLf);
				sb.Append("歯ピッチ Pitch:").Append(li.Pitch.ToString()).Append(ControlChars.CrLf);
				sb.Append("計算ベルト歯数 CalcTeeth:").Append(li.CalcTeeth.ToString()).Append(ControlChars.CrLf);
				sb.Append("ベルト長さ BeltLength:").Append(li.BeltLength.ToString()).Append(ControlChars.CrLf);
				sb.Append("計算ベルト幅 CalcWidth:").Append(li.CalcWidth.ToString()).Append(ControlChars.CrLf);
				sb.Append("選定ベルト幅 RecommendWidth:").Append(li.RecommendWidth.ToString()).Append(ControlChars.CrLf);
				sb.Append("駆動プーリ径 DrivePully:").Append(li.DrivePully.ToString()).Append(ControlChars.CrLf);
				sb.Append("最大ベルト速度 MaxVelocity:").Append(li.MaxVelocity.ToString()).Append(ControlChars.CrLf);
				sb.Append("最大初張力 MaxPower:").Append(li.MaxPower.ToString()).Append(ControlChars.CrLf);
				sb.Append("過負荷係数 ServiceFactor:").Append(li.ServiceFactor.ToString()).Append(ControlChars.CrLf);
				sb.Append("標準幅フラグ(0:標準 1:標準外) StdFlag:").Append(li.StdFlag.ToString()).Append(ControlChars.CrLf);
				sb.Append("レイアウトリスト LayoutList:").Append(ControlChars.CrLf);
				foreach (Layout item_1 in li.LayoutList) {
					Layout lil = item_1;
					sb.Append(tempmsg).Append("----->>").Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("軸番号 No:").Append(lil.No.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("X座標 Xcoord:").Append(lil.Xcoord.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("Y座標 Ycoord:").Append(lil.Ycoord.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("プーリ位置(0:内 1:外) InOut:").Append(lil.InOut.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("歯数 Teeth:").Append(lil.Teeth.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("外径 OutSide:").Append(lil.OutSide.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("ピッチ径 Pitch:").Append(lil.Pitch.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("接触角度 ArcContact:").Append(lil.ArcContact.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("噛合歯数 Meshing:").Append(lil.Meshing.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("スパン長 SpanLen:").Append(lil.SpanLen.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("軸間距離 CenterDistance:").Append(lil.CenterDistance.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("<<-----").Append(ControlChars.CrLf);
				}
				sb.Append("伝動動力リスト CondInfoList:").Append(ControlChars.CrLf);
				foreach (CondInfo item_2 in li.CondInfoList) {
					CondInfo cond = item_2;
					sb.Append(tempmsg).Append("----->>").Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("条件No Cond:").Append(cond.Cond.ToString()).Append(ControlChars.CrLf);
					sb.Append(tempmsg).Append("伝動動力情報リスト DriveInfoList:").Append(ControlChars.CrLf);
					foreach (DriveInfo item_3 in cond.DriveInfoList) {
						DriveInfo DriveInfoList = item_3;
						sb.Append(tempmsg).Append(tempmsg).Append("----->>").Append(ControlChars.CrLf);
						// These DriveInfo values are appended without ToString, so the matching
						// StringBuilder.Append overload formats them.
						sb.Append(tempmsg).Append(tempmsg).Append("軸No No:").Append(DriveInfoList.No).Append(ControlChars.CrLf);
						sb.Append(tempmsg).Append(tempmsg).Append("必要幅 NeedWidth:").Append(DriveInfoList.NeedWidth).Append(ControlChars.CrLf);
						sb.Append(tempmsg).Append(tempmsg).Append("基準伝動容量 AKW:").Append(DriveInfoList.AKW).Append(ControlChars.CrLf);
						sb.Append(tempmsg).Append(tempmsg).Append("幅係数定数 Widfk:").Append(DriveInfoList.Widfk).Append(ControlChars.CrLf);
						sb.Append(tempmsg).Append(tempmsg).Append("<<-----").Append(ControlChars.CrLf);
					}
					sb.Append(tempmsg).Append("<<-----").Append(ControlChars.CrLf);
				}
				sb.Append("<<-----").Append(ControlChars.CrLf);
			}
			sb.Append("BeltRecommendList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(ControlChars.CrLf);
			sb = null;
			return strMsg.ToString();
		}
	}
}
