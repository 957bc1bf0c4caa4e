/*
 * Keeps a list of belt candidates, with the selected one given by the base RecommendID, and
 * filters, updates and logs that list. MakeRecommend walks a copy of the list and removes
 * candidates that fail length, count, speed, pulley-diameter or rotation-speed limits. Depending
 * on Inputc.FormID and the configured user type, a failing candidate is either dropped quietly or
 * stops the run with an exception that carries a message. SaveLayout and SetMaxInitTension change
 * only the selected entry, reading it, editing it and writing it back by index. CheckRead copies
 * coordinates from one candidate set into another, recomputes belt lengths and moves the selection
 * to the matching record.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Microsoft.VisualBasic;
namespace RIB_Belt


{

    /// <summary>
    /// 適正ベルト候補構造体
    /// </summary>
	[Serializable()]
	public class Recommend : GarneLor.Recommend
	{
		/// <summary>
		/// Entries are edited by reading an element, changing it and storing it back at the same
		/// index; an edit takes effect only through that write-back.
		/// </summary>
		private List<BeltRecommend> _BeltRecommendList;
		/// <summary>
		/// Hides the base FormID; AllReset sets it to -1, while a new instance starts at 0.
		/// </summary>
		private int _FormID;

		/// <summary>
		/// プーリ径MIN異常
		/// </summary>
		private bool _FlgMinPulley;


		public Recommend()
		{
			_FlgMinPulley = false;
			_BeltRecommendList = new List<BeltRecommend>();
		}

		public List<BeltRecommend> BeltRecommendList
		{
			get { return _BeltRecommendList; }
			set { _BeltRecommendList = value; }
		}

		public new int FormID
		{
			get { return _FormID; }
			set { _FormID = value; }
		}

		public bool FlgMinPulley
		{
			get { return _FlgMinPulley; }
			set
			{
				// Once the flag is true, later assignments are ignored, so a true value from one
				// candidate survives false values from later ones; only InitFlgMinPulley clears
				// it.
				if(_FlgMinPulley) return;

				_FlgMinPulley = value;
			}
		}

		/// <summary>
		/// Write-only indexer published under the name CalcNum: it sets CalcNum on the entry at Idx
		/// and stores the entry back, and List throws for an index outside the list.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("CalcNum")]
		public new double this[int Idx] {
			set {
				BeltRecommend wBeltRecommend = _BeltRecommendList [Idx];
				wBeltRecommend.CalcNum = value;
				_BeltRecommendList [Idx] = wBeltRecommend;
			}
		}

		/// <summary>
		/// リストを追加
		/// </summary>
		/// <param name="Recommend"></param>
		public void AddList(BeltRecommend Recommend) {
			_BeltRecommendList.Add (Recommend);
		}

		/// <summary>
		/// 選択中の適正ベルト候補を取得
		/// </summary>
		/// <returns></returns>
		public BeltRecommend GetRecommend() {
			// Uses the base RecommendID as the index, so a selection outside the list falls into
			// the default-value case of the overload below.
			return GetRecommend (this.RecommendID);
		}

		/// <summary>
		/// 適正ベルト候補を取得
		/// 引数のインデックスによって特定のレコードを取得する
		/// </summary>
		/// <param name="Idx">適正ベルト候補リストのインデックス</param>
		/// <returns></returns>
		public BeltRecommend GetRecommend(int Idx) {
			BeltRecommend wBeltRecommend = default(BeltRecommend);
			// An index below 0 or at or beyond Count returns the default value instead of
			// throwing; with three entries, both -1 and 3 give the default.
			if (Idx < 0 || Idx > _BeltRecommendList.Count-1) {
				return wBeltRecommend;
			}
			return _BeltRecommendList [Idx];
		}

		/// <summary>
		/// 適正ベルト候補構造体リストの件数を取得する
		/// </summary>
		/// <returns></returns>
		public new int GetCount()
		{
			return _BeltRecommendList.Count;
		}

		/// <summary>
		/// 選択行の適正ベルト候補構造体をセットする
		/// </summary>
		/// <param name="wBeltRecommend">適正ベルト候補構造体</param>
		public void SetRecommend(BeltRecommend wBeltRecommend) {
			// Has no range check, unlike GetRecommend, so List's indexer throws if RecommendID is
			// outside the list.
			_BeltRecommendList [this.RecommendID] = wBeltRecommend;
		}

		/// <summary>
		/// 適正ベルト候補構造体の格納リストをクリアする
		/// </summary>
		public void Clear()
		{
			_BeltRecommendList.Clear ();
		}

		public override void AllReset()
		{
			// Base state is reset first, then this class's own FormID is set to -1.
			base.AllReset();
			_FormID = -1;
		}

		public List<BeltRecommend> GetList()
		{
			// Returns the live list, not a copy, so a caller's changes alter this object.
			return _BeltRecommendList;
		}

		public void SetMaxInitTension(double val)
		{
			// If RecommendID is out of range, this reads a default entry and the write-back by
			// index then throws.
			BeltRecommend wBeltRecommend = GetRecommend();
			wBeltRecommend.MaxInitTension = val;
			_BeltRecommendList [this.RecommendID] = wBeltRecommend;
		}

		/// <summary>
		/// プーリ径MIN異常を初期化
		/// </summary>
		public void InitFlgMinPulley()
		{
			_FlgMinPulley = false;
		}

		/// <summary>
		/// 適正ベルト候補構造体の値を保存する
		/// </summary>
		public override void SaveLayout()
		{
			// Replaces the selected candidate's layouts by position with those in Main.Adjust,
			// which needs at least as many layout entries as the candidate.
			BeltRecommend wBeltRecommend = _BeltRecommendList [this.RecommendID];

			Layout rLayout;
			Layout wLayout;
			int itemsCount = wBeltRecommend.LayoutList.Count-1;
			for (int i = 0; i <= itemsCount;i++) {
				rLayout = wBeltRecommend.LayoutList[i];
				wLayout = Main.Adjust.LayoutList[i];
				// Only X and Y are compared; a moved pulley resets all results and sets ReCalc to
				// false, while changes to other layout fields do not.
				if(rLayout.Xcoord != wLayout.Xcoord || rLayout.Ycoord != wLayout.Ycoord )
				{
					Main.Result.ResetAll();
					wBeltRecommend.ReCalc = false;
				}

				// The adjusted layout is taken even when the coordinates match, so fields such as
				// pulley diameter always follow Main.Adjust.
				wBeltRecommend.LayoutList[i] = wLayout;
			}

			//layoutの保存

			wBeltRecommend.CalcLength = Main.Adjust.CalcLength;
			// Both lengths get the same unrounded value here, whereas CheckRead rounds BeltLength
			// to two decimals.
			wBeltRecommend.BeltLength = Main.Adjust.CalcLength;

			//スパン長の算出
			wBeltRecommend.SumSpanLength = Main.Calc.SumSpanLength(wBeltRecommend.LayoutList);

			//適正ベルト候補の格納リストに格納
			_BeltRecommendList[this.RecommendID] = wBeltRecommend;
		}

		/// <summary>
		/// 適正ベルト候補構造体を作成する
		/// </summary>
		/// <param name="Inputc">Inputクラス</param>
		/// <returns>候補数 -1 = エラー</returns>
		public int MakeRecommend(Input Inputc)
		{
			// The error number and message are filled in before a fixed-error throw and passed
			// into the exception rethrown by the catch; wErrNo is set only in the pulley-diameter
			// case and stays 0 otherwise.
			int wErrNo = 0;
			string wErrInfo = "";
			int wCount;

			double MaxNumber = 0;
			double MinNumber = 0;
			// iMinPulley serves as a key into each ResultList and, minus one, as an index into
			// LayoutList, so it is handled as a 1-based axis number.
			int iMinPulley = Inputc.GetMinPulleyNo();//	'チェック対象軸 (駆動or従動)
			bool wFlgMinPulleyTmp = false;

			MaxNumber = 0;
			MinNumber = 0;

			wErrInfo = "";
			wErrNo = 0;

			// The upper count limit depends only on the input form: 36 when Inputc.FormID is 0,
			// and 120 otherwise.
			if (0.Equals(Inputc.FormID))
			{
				//本数上限
				MaxNumber = 36;
			}
			else
			{
				MaxNumber = 120;
			}

			// A fixed-error exception raised inside the try is replaced by a new one holding
			// wErrNo and wErrInfo as they stand at that moment.
			try
			{
				// The loop runs over a copy, so Remove on the live list does not invalidate the
				// enumerator.
				List<BeltRecommend> recBeltRecommend = new List<BeltRecommend>( this._BeltRecommendList);

				foreach (BeltRecommend wBeltRecommend in recBeltRecommend) {
					// Reset for each candidate; only the user type "1" branch computes a new
					// value.
					wFlgMinPulleyTmp = false;
					// Zero-length candidates are always removed, and when the input FormID is not
					// 0, the whole run also stops with MSG_093.
					if (wBeltRecommend.CalcLength  == 0) {
						//ベルト長0のレコードは削除する
						this._BeltRecommendList.Remove(wBeltRecommend);

						if (!0.Equals(Inputc.FormID))
						{
							//アダプタ可の判定
							wErrInfo = My.Resources.ResourceMessage.MSG_093;

							throw new ClassLibrary.NoAvailableBeltFixedException();
						}

					} else {

						//最小係数FormIDが１の場合は０．６、在り以外１．５
						if (1 == wBeltRecommend.FormID) {
							// The lower limit depends on the candidate's own FormID: CalcMinNum
							// 0.5 fails for FormID 1, which is checked against 0.6, and 1.2 fails
							// for FormID 2, which is checked against 1.5.
							MinNumber = 0.6;
						} else {
							MinNumber = 1.5;
						}
						// User type "1": when the input FormID is 0, each failed check below only
						// removes the candidate and moves on to the next.
						if ("1".Equals(ClassLibrary.AppConfig.UserType))
						{
							//レイアウト調整の場合のみ最小最大径で判定する
							//プーリ径の最小最大で判定
							wFlgMinPulleyTmp = Main.Calc.IsMinPulley(wBeltRecommend.SpecID, wBeltRecommend.FormID, wBeltRecommend.LayoutList);

							if (0.Equals(Inputc.FormID))
							{
								double wMaxNum = Main.RibBelt.BeltSpeedLimit(Convert.ToString(wBeltRecommend.SpecID),Convert.ToString(wBeltRecommend.FormID));
								List<BasicPowerTable> wBasPowerList = Main.RibBelt.BasicPowerTable(Convert.ToString(wBeltRecommend.SpecID), Convert.ToString(wBeltRecommend.FormID));
								// Only the first row of the basic power table supplies the limits
								// used here.
								BasicPowerTable wBasPower = wBasPowerList[0];
								int wRpmLimit = (int)wBasPower.RpmLimit;	//	'定格回転速度
								double wMaxRpm = 0;

								// Flagged candidates are removed before any limit check, so they
								// never reach the FlgMinPulley assignment at the end of the loop.
								if (wFlgMinPulleyTmp == true) {
									//アダプタ可能な最小最大径の場合は除外
									this._BeltRecommendList.Remove(wBeltRecommend);
									continue;
								}
								// For example, with input FormID 0, MaxNumber is 36, so a
								// SelMaxNum of 40 removes the candidate.
								if (wBeltRecommend.SelMaxNum > MaxNumber || wBeltRecommend.CalcMinNum < MinNumber) {
									//選定上限を取得している場合、候補から除外する
									//又は選定上限、下限不足の場合、候補から除外する
									this._BeltRecommendList.Remove(wBeltRecommend);
									continue;
								}
								//ベルト選定時の速度上限値を過ぎると候補から除外する
								if (wBeltRecommend.MaxVelocity > wMaxNum) {
                                    //選定ベルト速度超過の場合、候補から除外する
                                    this._BeltRecommendList.Remove(wBeltRecommend);
                                    continue;
                                }
								//候補にRpmLimitを超える場合は除外する
								//伝動動力算出結果リストから選択行のプーリに対して回転速度の最大値を取得する
								foreach (Conds wConds in wBeltRecommend.CondList)
								{
									// Takes the highest rpm at the checked pulley over all load
									// conditions. For example, 1200 and 1800 give 1800, which is
									// then compared with RpmLimit cut to an integer.
									if (wMaxRpm < wConds.ResultList[iMinPulley].Rpm)
									{
										wMaxRpm =wConds.ResultList[iMinPulley].Rpm;
									}
								}
								if(wMaxRpm > wRpmLimit) {
									this._BeltRecommendList.Remove(wBeltRecommend);
									continue;
								}
							} else {
								//上限下限 入力されている場合アダプタ以外も除外
								if (wBeltRecommend.CalcMinNum < MinNumber) {
									//選定ベルト本数下限値未満の場合、候補から除外する
									this._BeltRecommendList.Remove(wBeltRecommend);
									//アダプタ可の判定

									wErrInfo = My.Resources.ResourceMessage.MSG_104;
									// For the lower-limit case $1 is always 1; the upper-limit
									// case below fills in the ResultList key whose count was
									// exceeded.
									wErrInfo = wErrInfo.Replace("$1",Convert.ToString(1));

									throw new ClassLibrary.NoAvailableBeltFixedException();
								}

								// For input forms other than 0, every result of every condition is
								// checked against 120, not only SelMaxNum.
								foreach (Conds wConds in wBeltRecommend.CondList)
								{
									foreach (int iLoop in wConds.ResultList.Keys)
									{
										Results wResults = (Results)wConds.ResultList[iLoop];
										if (wResults.SelectNumber > MaxNumber)
										{
											//選択上限本数超過の場合、候補から除外する
											this._BeltRecommendList.Remove(wBeltRecommend);
											//アダプタ可の判定

											wErrInfo = My.Resources.ResourceMessage.MSG_104;
											wErrInfo = wErrInfo.Replace("$1",Convert.ToString(iLoop));

											throw new ClassLibrary.NoAvailableBeltFixedException();
										}
									}
								}
							}
						}
						else if ("2".Equals(ClassLibrary.AppConfig.UserType))
						{
							//許容ベルト張力テーブルからベルト速度を取得する

							double wMaxNum = Main.RibBelt.BeltSpeedLimit(Convert.ToString(wBeltRecommend.SpecID),Convert.ToString(wBeltRecommend.FormID));
							// User type "2": limits come from the same spec and form tables. With
							// input FormID 0 a failure only removes the candidate; otherwise each
							// failure throws a message with the limit filled in.
							List<BasicPowerTable> wBasPowerList = Main.RibBelt.BasicPowerTable(Convert.ToString(wBeltRecommend.SpecID),Convert.ToString(wBeltRecommend.FormID));
							BasicPowerTable wBasPower = wBasPowerList[0];
							double wMinPulley = wBasPower.MinPulley;	//	'最小プーリー径
							wBasPower = wBasPowerList[0];
							double wMaxPulley = wBasPower.MaxPulley;	//	'最大プーリー径
							wBasPower = wBasPowerList[0];
							int wRpmLimit = (int)wBasPower.RpmLimit;	//	'定格回転速度

							double wMaxRpm = 0;

							//上限下限 アダプタ可のみ適応
							if(0.Equals(Inputc.FormID))
							{
								// Count limits are checked here only for input FormID 0; other
								// forms are checked at the end of this branch, where a failure
								// throws.
								if (wBeltRecommend.SelMaxNum > MaxNumber || wBeltRecommend.CalcMinNum < MinNumber) {
									//選定ベルト本数上限値超過、下限値下回りの場合、候補から除外する
									this._BeltRecommendList.Remove(wBeltRecommend);
									continue;
								}
							}
							if (wBeltRecommend.MaxVelocity > wMaxNum) {
								//選定ベルト速度超過の場合、候補から除外する
								this._BeltRecommendList.Remove(wBeltRecommend);
								if (0.Equals(Inputc.FormID))
								{
									continue;
								}
								else
								{
									wErrInfo = My.Resources.ResourceMessage.MSG_097;
									// With UILength "1" the speed limit is shown as stored;
									// otherwise it is converted with FromVelocity and truncated to
									// a whole number.
									if ("1".Equals(ClassLibrary.config.UILength))
									{
										wErrInfo = wErrInfo.Replace("$1", Convert.ToString(wMaxNum)).Replace("$2", (ClassLibrary.config.Unit4).ToString());
									}
									else
									{
										wErrInfo = wErrInfo.Replace("$1", ClassLibrary.Utils.Truncate((decimal)ClassLibrary.config.FromVelocity(wMaxNum), 0).ToString("0")).Replace("$2", (ClassLibrary.config.Unit4).ToString());
									}

									throw new ClassLibrary.NoAvailableBeltFixedException();
								}
							}
							// Checks the diameter at LayoutList index iMinPulley - 1, inclusive of
							// both limits; for example, iMinPulley 2 checks the second layout
							// entry.
							if (wMinPulley > wBeltRecommend.LayoutList[iMinPulley - 1].PulleyDia || wMaxPulley < wBeltRecommend.LayoutList[iMinPulley - 1].PulleyDia) {
								//プーリー径が範囲外
								this._BeltRecommendList.Remove(wBeltRecommend);
								if (0.Equals(Inputc.FormID))
								{
									continue;
								}
								else
								{
									// The only place wErrNo is set; it carries the axis number
									// into the rethrown exception.
									wErrNo = iMinPulley;
									wErrInfo = My.Resources.ResourceMessage.MSG_103;
									if ("1".Equals(ClassLibrary.config.UILength))
									{
										wErrInfo = wErrInfo.Replace("$1", Convert.ToString(iMinPulley)).Replace("$2", Convert.ToString(wMinPulley)).Replace("$3", (ClassLibrary.config.Unit1).ToString()).Replace("$4", Convert.ToString(wMaxPulley));
									}
									else
									{
										// The converted minimum is rounded up and the maximum
										// truncated to two decimals, so the shown range lies
										// inside the real one; for example, 12.341 shows as 12.35
										// and 45.678 as 45.67.
										wErrInfo = wErrInfo.Replace("$1", Convert.ToString(iMinPulley)).Replace("$2", (Math.Ceiling(ClassLibrary.config.FromLength(wMinPulley) * 100 ) / 100).ToString("0.00")).Replace("$3", (ClassLibrary.config.Unit1).ToString()).Replace("$4", ClassLibrary.Utils.Truncate((decimal)ClassLibrary.config.FromLength(wMaxPulley), 2).ToString("0.00"));
									}

									throw new ClassLibrary.NoAvailableBeltFixedException();
								}
							}
							//伝動動力算出結果リストから選択行のプーリに対して回転速度の最大値を取得する
							foreach (Conds wConds in wBeltRecommend.CondList)
							{
								if (wMaxRpm < wConds.ResultList[iMinPulley].Rpm)
								{
									wMaxRpm=wConds.ResultList[iMinPulley].Rpm;
								}
							}

							//回転速度算出値が定格回転速度を上回っているならば、候補から除外する
							if (wMaxRpm > wRpmLimit) {
								this._BeltRecommendList.Remove(wBeltRecommend);
								if (0.Equals(Inputc.FormID))
								{
									continue;
								}
								else
								{
									wErrInfo = My.Resources.ResourceMessage.MSG_101;
									// $1 is the axis number and $2 is the integer rpm limit.
									wErrInfo = wErrInfo.Replace("$1", Convert.ToString(iMinPulley)).Replace("$2", Convert.ToString(wRpmLimit));

									throw new ClassLibrary.NoAvailableBeltFixedException();
								}
							}

							// For input forms other than 0, the count checks run last, after the
							// speed, diameter and rpm checks.
							if (!(0.Equals(Inputc.FormID))){
								//上限下限 入力されている場合アダプタ以外も除外
								if (wBeltRecommend.CalcMinNum < MinNumber) {
									//選定ベルト本数下限値未満の場合、候補から除外する
									this._BeltRecommendList.Remove(wBeltRecommend);
									//アダプタ可の判定

									wErrInfo = My.Resources.ResourceMessage.MSG_104;
									wErrInfo = wErrInfo.Replace("$1",Convert.ToString(1));

									throw new ClassLibrary.NoAvailableBeltFixedException();
								}

								foreach (Conds wConds in wBeltRecommend.CondList)
								{
									foreach (int iLoop in wConds.ResultList.Keys)
									{
										Results wResults = (Results)wConds.ResultList[iLoop];
										if (wResults.SelectNumber > MaxNumber)
										{
											//選択上限本数超過の場合、候補から除外する
											this._BeltRecommendList.Remove(wBeltRecommend);
											//アダプタ可の判定

											wErrInfo = My.Resources.ResourceMessage.MSG_104;
											wErrInfo = wErrInfo.Replace("$1",Convert.ToString(iLoop));

											throw new ClassLibrary.NoAvailableBeltFixedException();
										}
									}
								}
							}
						}

						// Reached only by kept candidates; because the setter holds a true value,
						// the flag ends true if any kept candidate was flagged. Under user type
						// "2" the value assigned here is false.
						FlgMinPulley = wFlgMinPulleyTmp;
					}
				}

				//候補が無い場合はエラーとしておく

				if (GetCount() < 1) {
					// Also thrown when the list was empty on entry.
					throw new ClassLibrary.NoAvailableBeltException();
				}

				wCount = GetCount();

            } catch (ClassLibrary.NoAvailableBeltFixedException ex)
            {
				//固定エラーの場合エラー情報をセットしリスローする
				throw new ClassLibrary.NoAvailableBeltFixedException(wErrNo, wErrInfo);

			}

			// Reached only without an exception, so wCount holds the number of remaining
			// candidates.
			return wCount;
		}

		/// <summary>
		/// ベルト情報と原動機軸・制御軸回転速度を検索
		/// </summary>
		/// <param name="Recommend">入力時適正ベルト候補</param>
		/// <param name="RecommendRead">出力用適正ベルト候補</param>
		/// <returns></returns>
		public int CheckRead(ref Recommend Recommend, ref Recommend RecommendRead)
		{
			// Becomes 1 only when a matched input record also equals RecommendRead's SpecID and
			// FormID; if it stays 0, the method returns -1.
			int function;
			// Reused across iterations; it carries the matched SpecID and FormID into
			// CallCalcBelt.
			RibBeltBean wInPut = new RibBeltBean();
			function = 0;

			//成功フラグ

			for (int i = 0; i <= RecommendRead.GetCount() - 1; i++) {
				// For each output record, the inner loop handles only the first input record with
				// the same SpecID and FormID and then breaks.
				BeltRecommend wOutputData = RecommendRead.GetRecommend(i);

				//適正ベルト候補のリスト1個のみ格納されている
				//適正ベルト候補のリストを検索
				for (int j = 0; j <= Recommend.GetCount() - 1; j++) {
					//InPut
					BeltRecommend wBeltRecommend = Recommend.GetRecommend(j);

					//モデル層からレイアウト情報を取得
					wInPut.SpecID = wBeltRecommend.SpecID;
					wInPut.FormID = wBeltRecommend.FormID;

					//合致するレコードか？比較
					if (wInPut.SpecID == wOutputData.SpecID & wInPut.FormID == wOutputData.FormID) {
                        //ベルト長の算出
                        for (int k = 0; k <= wOutputData.LayoutList.Count - 1; k++) {
                            //レイアウト情報
                            Layout wOutPutLayout = wOutputData.LayoutList[k];
                            // Only X and Y are copied from the output layout at the same index,
                            // and the input keeps its other layout fields; the input list needs at
                            // least as many layouts as the output.
                            Layout wInputLayout = wBeltRecommend.LayoutList[k];
                            wInputLayout.Xcoord = wOutPutLayout.Xcoord;
                            wInputLayout.Ycoord = wOutPutLayout.Ycoord;
                            wBeltRecommend.LayoutList[k] = wInputLayout;
						}
						//レイアウト情報より、ベルト長を計算
						GarneLor.BeltLength wBeltLength = Main.Calc.CallCalcBelt(wBeltRecommend.LayoutList, wInPut);

						//メンバを更新
						wBeltRecommend.CalcLength = wBeltLength.Length;
						// CalcLength stays unrounded, while BeltLength is rounded to two decimals
						// away from zero; for example, 1234.565 becomes 1234.57.
						wBeltRecommend.BeltLength = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)wBeltLength.Length, 2, System.MidpointRounding.AwayFromZero));

						//格納リストに更新したベルト長を戻す
						Recommend.BeltRecommendList[j] = wBeltRecommend;

						//行番号の一致
						if (wBeltRecommend.SpecID == RecommendRead.SpecID & wBeltRecommend.FormID == RecommendRead.FormID) {
							//ベルトidを更新
							Recommend.RecommendID = j;
							// The selection moves to this index, and ReCalc is taken over from the
							// output record.
							BeltRecommend tempWBeltRecommend = Recommend.BeltRecommendList[j];
							tempWBeltRecommend.ReCalc = wOutputData.ReCalc;
							Recommend.BeltRecommendList[j] = tempWBeltRecommend;

							function = 1;
						}

						//ループを抜ける
						break;
					}
				}
			}

			//判定失敗エラー
			if (function == 0) {
				// Returns -1 when no updated record matched the selection; length updates already
				// made on other records remain.
				return -1;
			}

			//戻り値
			return 0;
		}

		/// <summary>
		/// ログ出力用文字列を作成
		/// </summary>
		/// <returns></returns>
		public string FlashLog()
		{
			// Builds a header with the selection fields, then one block per candidate, then a
			// footer, with every line ending in CRLF.
			StringBuilder wStringBuilder = new StringBuilder();
			string wLogstr = "     ";

			// FormID here is the property declared in this class, not the base one it hides.
			wStringBuilder
				.Append("Class Recommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n")
				.Append("ベルト候補一覧選択行 RecommendID:").Append(RecommendID.ToString()).Append("\r\n")
				.Append("選択ベルト種別 SpecID:").Append(SpecID.ToString()).Append("\r\n")
				.Append("選択形 FormID:").Append(FormID.ToString()).Append("\r\n")
				.Append("ベルト候補構造体リスト BeltRecommendList:").Append("\r\n");

			foreach (BeltRecommend wDest in this._BeltRecommendList) {
				wStringBuilder.Append(
					this.FlashLog_BeltRecommend(wDest));
			}

			wStringBuilder.Append("Class Recommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");

			return wStringBuilder.ToString();
		}

        /// <summary>
        /// BeltRecommendクラスのメンバの値を取得し、ログ出力用文字列を作成
        /// </summary>
        /// <param name="wBeltRecommend">処理中のBeltRecommendデータ</param>
		public string FlashLog_BeltRecommend(BeltRecommend wBeltRecommend, string title = "")
		{
			StringBuilder wStringBuilder = new StringBuilder();

			string wLogstr = "     ";

			// A non-empty title wraps the block in start and end markers labelled with it;
			// FlashLog passes no title.
			if(!string.IsNullOrEmpty(title))
			{
				wStringBuilder
                    .Append(title + "処理中のBeltRecommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>")
				    .Append("\r\n");
            }

			wStringBuilder
				.Append("ベルト候補構造体 BeltRecommend:")
				.Append("\r\n");

			wStringBuilder
				.Append("----->>").Append("\r\n")
				.Append("ベルト種別ID SpecId:").Append(wBeltRecommend.SpecID.ToString()).Append("\r\n")
				.Append("ベルト種別名 SpecName:").Append(wBeltRecommend.SpecName.ToString()).Append("\r\n")
				.Append("形ID FormID:").Append(wBeltRecommend.FormID.ToString()).Append("\r\n")
				.Append("形名 FormName:").Append(wBeltRecommend.FormName.ToString()).Append("\r\n")
				.Append("ベルト長さ BeltLength:").Append(wBeltRecommend.BeltLength.ToString()).Append("\r\n")
				.Append("計算ベルト長さ CalcLength:").Append(wBeltRecommend.CalcLength.ToString()).Append("\r\n")
				.Append("計算ベルト本数 CalcNum:").Append(wBeltRecommend.CalcNum.ToString()).Append("\r\n")
				.Append("選定ベルト本数 SelMaxNum:").Append(wBeltRecommend.SelMaxNum.ToString()).Append("\r\n")
				.Append("駆動プーリ径 DrivePully:").Append(wBeltRecommend.DrivePully.ToString()).Append("\r\n")
				.Append("最大ベルト速度 MaxVelocity:").Append(wBeltRecommend.MaxVelocity.ToString()).Append("\r\n")
				.Append("理論初張力 MaxInitTension:").Append(wBeltRecommend.MaxInitTension.ToString()).Append("\r\n")
				.Append("レイアウトリスト LayoutList:").Append("\r\n");

			// Each layout's fields are indented by five spaces beneath the candidate's fields.
			foreach (Layout wLayout in wBeltRecommend.LayoutList) {
				wStringBuilder
					.Append(wLogstr).Append("----->>").Append("\r\n")
					.Append(wLogstr).Append("軸番号 No:").Append(wLayout.No.ToString()).Append("\r\n")
					.Append(wLogstr).Append("X座標 Xcoord:").Append(wLayout.Xcoord.ToString()).Append("\r\n")
					.Append(wLogstr).Append("Y座標 Ycoord:").Append(wLayout.Ycoord.ToString()).Append("\r\n")
					.Append(wLogstr).Append("プーリ位置(0:内 1:外) InOut:").Append(wLayout.InOut.ToString()).Append("\r\n")
					.Append(wLogstr).Append("プーリ径 PulleyDia:").Append(wLayout.PulleyDia.ToString()).Append("\r\n")
					.Append(wLogstr).Append("ピッチ径 Pitch:").Append(wLayout.Pitch.ToString()).Append("\r\n")
					.Append(wLogstr).Append("接触角度 ArcContact:").Append(wLayout.ArcContact.ToString()).Append("\r\n")
					.Append(wLogstr).Append("接触角度(ラジアン) ContactAngle:").Append(wLayout.ContactAngle.ToString()).Append("\r\n")
					.Append(wLogstr).Append("スパン長 SpanLen:").Append(wLayout.SpanLen.ToString()).Append("\r\n")
					.Append(wLogstr).Append("軸間距離 CenterDistance:").Append(wLayout.CenterDistance.ToString()).Append("\r\n")
					.Append(wLogstr).Append("<<-----").Append("\r\n");
			}

			wStringBuilder.Append("総スパン長 SumSpanLength:").Append(wBeltRecommend.SumSpanLength.ToString()).Append("\r\n");

			//伝動動力リスト
			wStringBuilder.Append("伝動動力リスト CondList:").Append("\r\n").Append(Main.Result.FlashLog_CondList(wBeltRecommend.CondList));

			// Closes the marker opened above, under the same condition, so the two markers always
			// come as a pair.
			if(!string.IsNullOrEmpty(title))
			{
				wStringBuilder.Append(title + "処理中のBeltRecommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<")
					.Append("\r\n");
			}

			return wStringBuilder.ToString();
		}
	}
}
