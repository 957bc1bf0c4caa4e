/*
 * Holds the values passed between screens for a rib-belt selection and turns a belt recommendation
 * into per-condition, per-shaft results. CalcResult takes the recommendation's conditions, or
 * builds them through the design-study and tension calculations when none are given. For each
 * condition it applies the current SelectTension mode and fills in deflection, deflection loads,
 * frequencies and static and dynamic shaft loads, keeping the lowest safety factor in the
 * inherited SafeFact. ViewWarningMsg then rebuilds WarningMessage from SafeFact, Number,
 * SelectTension and the shared Main objects, so its safety-factor check reflects whichever
 * CalcResult run came last. GetBeltSize and SetBeltImage match the calculated length against the
 * standard belt list held by Main.Adjust, and the two FlashLog methods build plain-text dumps of
 * the state for logging.
 */
using System;
using System.Linq;
using System.Text;
using GarneLor;
using ClassLibrary;
using Microsoft.VisualBasic;
using RIB_Belt.My.Resources;

namespace RIB_Belt
{
	/// <summary>
	/// 画面間の結果データを管理します。
	/// </summary>
	[Serializable()]
	public class Result : GarneLor.Result
	{
		#region "private変数"

		/// <summary>
		/// Backing fields for the four properties below; ResetAll sets each of them back to zero.
		/// </summary>
		private int _FormID;
		private double _Number;
		private double _FNumber;
		private double _NeedNumber;
		#endregion

		/// <summary>
		/// 全プロパティを初期化してインスタンスを生成します。
		/// </summary>
		public Result()
		{
			// ResetAll is the override below, so the base class state is cleared first and then
			// these four fields are zeroed.
			ResetAll();
		}

		#region "プロパティ設定・取得"

		/// <summary>
		/// 形式IDを取得、設定します。
		/// </summary>
		/// <returns>Integer 形式IDを戻します。</returns>
		public int FormID {
			get { return _FormID; }
			set { _FormID = value; }
		}

		/// <summary>
		/// 本数(画面で選定したリブ数)を取得、設定します。
		/// </summary>
		/// <returns>Double 本数(画面で選定したリブ数)を戻します。</returns>
		public double Number {
			get { return _Number; }
			set { _Number = value; }
		}

		/// <summary>
		/// 本数(ローカル)を取得、設定します。
		/// </summary>
		/// <returns>Double 本数(ローカル)を戻します。</returns>
		public double FNumber {
			get { return _FNumber; }
			set { _FNumber = value; }
		}

		/// <summary>
		/// 必要本数を取得、設定します。
		/// </summary>
		/// <returns>Double 必要本数を戻します。</returns>
		public double NeedNumber {
			get { return _NeedNumber; }
			set { _NeedNumber = value; }
		}
		#endregion

		#region "メソッド"

		/// <summary>
		/// ベルト諸元から各パラメータを計算して結果を表示します。
		/// </summary>
		/// <param name="BeltRecommend">Class BeltRecommend</param>
		/// <returns>Conds conds Class CondsにCondRibCalcの計算結果を設定して返します。</returns>
		/// <remarks>RibBeltMainより参照される。</remarks>
		public System.Collections.Generic.List<Conds> CalcResult(BeltRecommend BeltRecommend)
		{
			// Starts as the type's default; one of the two branches below always assigns it before
			// it is read.
			var BeltRecommend_neg = default(BeltRecommend);
			//**************************************************************
			//+++処理概要
			//ベルト仕様書の作成
			//この中ですべての計算が行われる
			//**************************************************************
			//***************************************************************
			//変数定義
			double Weight;
			double dblDeflectionLoad;
			Calc Calc;
			System.Collections.Generic.List<Layout> InputLayoutList;
			RibBeltBean RibBeltBean = new RibBeltBean();
			// Layouts are read with intKey - 1 below, so shaft keys in each ResultList are 1-based
			// and key 1 maps to list index 0.
			InputLayoutList = BeltRecommend.LayoutList;
			Calc = new Calc();
			Calc.RibBelt = Main.RibBelt;
			RibBeltBean.SpecID = BeltRecommend.SpecID;
			RibBeltBean.FormID = BeltRecommend.FormID;
			// Spec and form are looked up by the recommendation's IDs; the form's ValueY becomes
			// the input to every deflection-load calculation.
			Spec spec = Main.RibBelt.GetSpecs[RibBeltBean.SpecID];
			Form form = spec.Forms[RibBeltBean.FormID];
			dblDeflectionLoad = form.ValueY;
			//------ベルト１ｍ重量
			Weight = Main.RibBelt.BeltWeight(RibBeltBean);
			//初期化
			double dblChkSF = 0;
			// SafeFact is reset to 0, which acts as the "nothing recorded yet" marker for the
			// minimum search below.
			SafeFact = 0;


            // An empty CondList means no conditions were supplied, so a fresh design study is run,
            // every result's SelectNumber is forced to SelMaxNum, and tensions are then
            // recalculated. Otherwise the supplied recommendation is used exactly as given,
            // without recalculating tensions.
            if (BeltRecommend.CondList.Count <= 0)
            {
                //条件の指定がない場合新規
                BeltRecommend_neg = Calc.CalcDesignStudy(Main.Inputc, BeltRecommend);

                var lstStudyAya = new System.Collections.Generic.List<Conds>();
                //本数補正
                foreach (var itmCondItem in BeltRecommend_neg.CondList)
                {
                    var itmCond = itmCondItem;
                    // A new dictionary with the same keys collects each modified entry, and it
                    // then replaces the condition's ResultList.
                    System.Collections.Generic.Dictionary<int, Results> dicResStudy = new System.Collections.Generic.Dictionary<int, Results>();
                    foreach (var itmResult in itmCond.ResultList.Keys)
                    {
                        var resData = itmCond.ResultList[itmResult];
                        resData.SelectNumber = BeltRecommend.SelMaxNum;
                        dicResStudy[itmResult] = resData;
                    }
                    itmCond.ResultList = dicResStudy;
                    itmCond.SelectNumber = BeltRecommend.SelMaxNum;
                    lstStudyAya.Add(itmCond);
                }

                // The study's list is replaced by the rebuilt one, and SelMaxNum is copied across
                // so that CalcDesignTension works with the caller's selected rib count.
                BeltRecommend_neg.CondList.Clear();
                BeltRecommend_neg.CondList = lstStudyAya;
                BeltRecommend_neg.SelMaxNum = BeltRecommend.SelMaxNum;

                BeltRecommend_neg = Calc.CalcDesignTension(Main.Inputc, BeltRecommend_neg);
            }
            else
            {
                BeltRecommend_neg = BeltRecommend;
            }

			// The rib count for the safety factor is floored at 3; for example, SelMaxNum 2
			// becomes 3 and 5 stays 5.
			int dblNumber = BeltRecommend_neg.SelMaxNum;
			if (dblNumber < 3)
				dblNumber = 3;
			// Passes the maximum initial tension of the recommendation in use to Main.Recommend.
			Main.Recommend.SetMaxInitTension(BeltRecommend_neg.MaxInitTension);

			Conds tmpCond;

			var CondList = new System.Collections.Generic.List<Conds>();

			//張力条件設定
			
            foreach (Conds tmpCond_loopVariable in BeltRecommend_neg.CondList) {
				tmpCond = tmpCond_loopVariable;

				// The tension mode decides how each condition's span tensions are produced.
				// NonTension and auto-tension set the inherited InitialTension to 0, and that
				// value persists after this call. Without recalculates from InitialTension and the
				// input rotation. Free tension passes InitialTension rounded to an integer;
				// Math.Round rounds halves to even, so 122.5 gives 122 and 123.5 gives 124. Any
				// other value leaves tmpCond unchanged.
				switch (SelectTension) {
					case (int)RIB_Belt.SelectTension.NonTension:

						InitialTension = 0;
                        
						break;
					case (int)RIB_Belt.SelectTension.Without:
                     
                        tmpCond = Calc.SpanTensionCalcWithout(BeltRecommend_neg, tmpCond, InitialTension, Main.Input.Rotation);
						break;
					case (int)RIB_Belt.SelectTension.SpringTypeWihtAutoTension:
						InitialTension = 0;
                  
                        tmpCond = Calc.SpanTensionCalcWith(BeltRecommend_neg, tmpCond, SpringNo);
						break;
					case (int)RIB_Belt.SelectTension.SpringTypeWithFreeTension:
                     
                        tmpCond = Calc.SpanTensionCalcWith(tmpCond, SpringNo, Convert.ToInt32(Math.Round(InitialTension)));
						break;
				}

                //選定リブ数
                int Number2 = Convert.ToInt32(Math.Round(tmpCond.SelectNumber));
				if (Number2 < 3)
					Number2 = 3;


				System.Collections.Generic.Dictionary<int, Results> kvpResultLists = new System.Collections.Generic.Dictionary<int, Results>();
				//---たるみ量、たるみ荷重、周波数、静的軸荷重、動的軸荷重
				foreach (int intKey_loopVariable in tmpCond.ResultList.Keys) {
					int intKey = intKey_loopVariable;
					Results tmpResult = tmpCond.ResultList[intKey];

					//---たわみ量
					tmpResult.Deflection = Calc.CalcDeflection(InputLayoutList[intKey - 1].SpanLen);
                    // Shafts with zero transmitted power are left out of the safety factor. The
                    // smallest value across all conditions and shafts is kept; for example, values
                    // 1.8, 1.2 and 1.5 leave SafeFact at 1.2.
                    if (tmpResult.TransPower != 0)
                    {
                        
                        dblChkSF = Calc.CalcSafeFact(tmpResult.AKWBean.CorrAKW, dblNumber, tmpResult.TransPower);

						if (SafeFact == 0 | dblChkSF < SafeFact)
						{
							SafeFact = dblChkSF;
						}
                    }
					//---たわみ荷重、周波数
					switch (SelectTension) {
						case (int)RIB_Belt.SelectTension.NonTension:
						case (int)RIB_Belt.SelectTension.SpringTypeWihtAutoTension:

							double dblInitTension = BeltRecommend_neg.MaxInitTension;
							tmpResult.DeflectionLoadMin = Calc.CalcDeflectionLoadMin(dblInitTension, dblDeflectionLoad);
							tmpResult.DeflectionLoadNew = Calc.CalcDeflectionLoadNew(dblInitTension, dblDeflectionLoad);
							tmpResult.DeflectionLoadRe = Calc.CalcDeflectionLoadRe(dblInitTension, dblDeflectionLoad);
							tmpResult.FrequencyMin = Calc.CalcFrequencyMin(dblInitTension, InputLayoutList[intKey - 1].SpanLen, Weight);
							tmpResult.FrequencyNew = Calc.CalcFrequencyNew(dblInitTension, InputLayoutList[intKey - 1].SpanLen, Weight);
							tmpResult.FrequencyRe = Calc.CalcFrequencyRe(dblInitTension, InputLayoutList[intKey - 1].SpanLen, Weight);
							tmpResult.PullyLoadStatic = Calc.CalcStaticLoad(dblInitTension, Number2, InputLayoutList[intKey - 1].ContactAngle);

							break;
						case (int)RIB_Belt.SelectTension.Without:
						case (int)RIB_Belt.SelectTension.SpringTypeWithFreeTension:


							tmpResult.DeflectionLoadMin = Calc.CalcDeflectionLoadMin(InitialTension, dblDeflectionLoad);
							tmpResult.DeflectionLoadNew = Calc.CalcDeflectionLoadNew(InitialTension, dblDeflectionLoad);
							tmpResult.DeflectionLoadRe = Calc.CalcDeflectionLoadRe(InitialTension, dblDeflectionLoad);
							tmpResult.FrequencyMin = Calc.CalcFrequencyMin(InitialTension, InputLayoutList[intKey - 1].SpanLen, Weight);
							tmpResult.FrequencyNew = Calc.CalcFrequencyNew(InitialTension, InputLayoutList[intKey - 1].SpanLen, Weight);
							tmpResult.FrequencyRe = Calc.CalcFrequencyRe(InitialTension, InputLayoutList[intKey - 1].SpanLen, Weight);
							tmpResult.PullyLoadStatic = Calc.CalcStaticLoad(InitialTension, Number2, InputLayoutList[intKey - 1].ContactAngle);
							break;
					}

					//---動的軸荷重
					double TmpTention1 = 0;
                    // The dynamic load pairs this shaft's span tension with the previous shaft's,
                    // and key 1 wraps around to the last entry in enumeration order. With keys 1
                    // to 4, shaft 1 pairs with 4 and shaft 3 with 2. Key intKey - 1 must exist, or
                    // the dictionary lookup throws.
                    if (intKey == 1) {
                        TmpTention1 = tmpCond.ResultList.Last().Value.SpanTension;
                    } else {
                        TmpTention1 = tmpCond.ResultList[intKey - 1].SpanTension;
					}
                    tmpResult.PullyLoadDynamic = Calc.CalcDynamicLoad(tmpResult.SpanTension, TmpTention1, Number2, InputLayoutList[intKey - 1].ContactAngle);
					kvpResultLists.Add(intKey, tmpResult);
				}
				// The rebuilt dictionary replaces the condition's results, keeping the keys in
				// their enumeration order.
				tmpCond.ResultList = kvpResultLists;
				CondList.Add(tmpCond);

			}

			// Returns one entry per condition of the recommendation in use; if that list is empty,
			// the result is an empty list.
			return CondList;
		}

        /// <summary>
        /// ベルト呼び幅を取得します。
        /// </summary>
        /// <param name="BeltRecommend">Class BeltRecommend</param>
        /// <returns>String 呼び幅を返します。</returns>
        /// <remarks>RibBeltMainFormより呼び出される。</remarks>
		public virtual string GetBeltSize(BeltRecommend BeltRecommend)
		{
			// The rib count shown in the size is floored at 3, the same as in CalcResult.
			int number = BeltRecommend.SelMaxNum;
			if (BeltRecommend.SelMaxNum < 3)
				number = 3;
			// Rebuilds the standard belt list in Main.Adjust from this recommendation and matches
			// the calculated length against it. A StdBeltLength of 0 means there was no match, and
			// the resource message MSG_031 is returned instead of a size.
			Main.Adjust.crtStdBeltList(BeltRecommend);
			StdBeltNames stndBelt = Main.Adjust.MatchStdBeltLength(BeltRecommend.CalcLength, Main.Adjust.StdBeltList);
			if (stndBelt.StdBeltLength != 0) {
				string[] arrStdBeltName;
				// Form 2 puts the rib count in front of the full standard name. Every other form
				// keeps only the first space-separated token of the name and appends the count, so
				// a name "A B" with 6 ribs gives "A6".
				switch (BeltRecommend.FormID) {
					case 2:
						return number.ToString().ToString() + stndBelt.StdBeltName;
					default:
						arrStdBeltName = stndBelt.StdBeltName.Split(' ');
						return arrStdBeltName[0] + number.ToString();
				}
			}
			return ResourceMessage.MSG_031;
		}

        /// <summary>
        /// 入力されたベルトのの形に合致した画像をセットします。
        /// </summary>
        /// <param name="BeltRecommend">Class BeltRecommend</param>
        /// <remarks>RibBeltMainより呼び出される。</remarks>
		public virtual void SetBeltImage(BeltRecommend BeltRecommend)
		{
			dynamic xRibBelt = null;
			// Late-bound through dynamic, so GetBeltImage is resolved only at run time on a
			// RibBelt built from the current specs.
			xRibBelt = new RibBelt(Main.RibBelt.GetSpecs);
			// Uses whatever standard list Main.Adjust currently holds, which GetBeltSize fills
			// through crtStdBeltList; this method does not rebuild it.
			StdBeltNames stndBelt = Main.Adjust.MatchStdBeltLength(BeltRecommend.CalcLength, Main.Adjust.StdBeltList);
			if (stndBelt.StdBeltLength != 0) {
				// A match appends one more image name without clearing the list, so repeated calls
				// accumulate entries. No match empties the list.
				BeltFileName.Add(xRibBelt.GetBeltImage());
			} else {
				BeltFileName.Clear();
			}
		}

		/// <summary>
		/// 結果表示画面タブのメッセージを全項目クリアし、警告メッセージを設定します。
		/// </summary>
		/// <param name="conds">conds</param>
		/// <remarks>RibBeltMainFormより呼び出される。</remarks>
		public void ViewWarningMsg([System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.DefaultParameterValue(null)] ref System.Collections.Generic.List<Conds> conds, bool flag = false)
		{
			//結果表示画面タブメッセージ全項目クリア
			WarningMessage.Clear();
            // The conds parameter is optional and defaults to null; it is only read here, never
            // reassigned. User type "2" gets MSG_061 unless flag is true.
            if ("2".Equals(AppConfig.UserType) && !flag)
            {
                WarningMessage.Add(ResourceMessage.MSG_061);
            }
			
			//SEE基準外
			if (SafeFact < Main.Input.SF)
				WarningMessage.Add(ResourceMessage.MSG_087);

			//最小プーリ外径異常
			string WarningMsg = "";
			// Each check returns a message string, which Utils.AddList merges into the list. From
			// here on, some calls pass Main.Result.WarningMessage rather than this instance's
			// list, and the two are the same only when Main.Result is this object.
			WarningMsg = Main.Calc.WarningMinIdlerPulley(Main.Result.SpecID, Main.Result.FormID, Main.Adjust.LayoutList);
			WarningMessage = Utils.AddList(WarningMessage, WarningMsg);

			//本数異常
			WarningMsg = Main.Calc.WarningNumberBelt(Main.Recommend.GetRecommend(), Number);
			WarningMessage = Utils.AddList(Main.Result.WarningMessage, WarningMsg);

			//ベルト速度異常
			if (!Information.IsNothing(conds)) {
				WarningMsg = Main.Calc.WarningBeltSpeed(Main.Result.SpecID, Main.Result.FormID, conds);
				WarningMessage = Utils.AddList(Main.Result.WarningMessage, WarningMsg);
			}

			//たるみ代、その他推奨無し、推奨テンション異常

			if (SelectTension == (int)RIB_Belt.SelectTension.NonTension | SelectTension == (int)RIB_Belt.SelectTension.Without) {
				WarningMsg = Main.Calc.WarningLogicalTension(Main.Recommend.GetRecommend());
				WarningMessage = Utils.AddList(Main.Result.WarningMessage, WarningMsg);
			}

			//プーリ外径
			if ("1".Equals(AppConfig.UserType) & Main.Recommend.FlgMinPulley) {
				WarningMessage = Utils.AddList(Main.Result.WarningMessage, ResourceMessage.MSG_053);
			}
		}

		/// <summary>
		/// 全プロパティ初期化
		/// </summary>
		public override void ResetAll()
		{
			// Base state is reset before this class's own fields.
			base.ResetAll();

			_FormID = 0;
			_Number = 0;
			_FNumber = 0;
			_NeedNumber = 0;
		}

		/// <summary>
		/// ログ出力用メソッド
		/// </summary>
		public string FlashLog()
		{
			// Builds a multi-line dump of the identity, rib-count and tension fields, followed by
			// each belt image name between indented markers.
			StringBuilder sbLog = new StringBuilder();
			string strIndent = "     ";
			sbLog.Append("Class Result >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(Environment.NewLine);
			sbLog.Append("種類ID SpecID:").Append(SpecID.ToString()).Append(Environment.NewLine);
			sbLog.Append("形ID ProfileID:").Append(FormID.ToString()).Append(Environment.NewLine);
			sbLog.Append("本数指定 Number:").Append(Number.ToString()).Append(Environment.NewLine);
			sbLog.Append("本数指定 FNumber:").Append(FNumber.ToString()).Append(Environment.NewLine);

			sbLog.Append("張力条件 SelectTension:").Append(SelectTension.ToString()).Append(Environment.NewLine);
			sbLog.Append("初張力 InitialTension:").Append(InitialTension.ToString()).Append(Environment.NewLine);
			sbLog.Append("バネNo SpringNo:").Append(SpringNo.ToString()).Append(Environment.NewLine);
			sbLog.Append("ベルトイラスト BeltFileName:").Append(Environment.NewLine);
			// BeltFileName may be null, in which case only the heading line is written.
			if (BeltFileName != null)
			{
				foreach (string strFileName in BeltFileName)
				{
					sbLog.Append(strIndent).Append("----->>").Append(Environment.NewLine);
					sbLog.Append(strIndent).Append(strFileName).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("<<-----").Append(Environment.NewLine);
				}
			}
			sbLog.Append("Class Result <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(Environment.NewLine);

			return sbLog.ToString();
		}

		/// <summary>
		/// ログ出力用メソッド
		/// </summary>
		public string FlashLog_CondList(System.Collections.Generic.List<Conds> CondList)
		{
			// Writes each condition and then each shaft result inside nested "----->>" and
			// "<<-----" markers, adding one extra indent for the nested capacity data. A null
			// CondList would throw at the foreach.
			StringBuilder sbLog = new StringBuilder();
			string strIndent = "     ";

			sbLog.Append("CondList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(Environment.NewLine);
			sbLog.Append("結果一覧データ CondList:").Append(Environment.NewLine);
			foreach (Conds CondBean in CondList) {
				sbLog.Append("----->>").Append(Environment.NewLine);
				sbLog.Append("条件番号 Cond:").Append(CondBean.Cond.ToString()).Append(Environment.NewLine);
				sbLog.Append("ベルト速度 Velocity:").Append(CondBean.Velocity.ToString()).Append(Environment.NewLine);
				sbLog.Append("遠心張力 CentTension:").Append(CondBean.CentTension.ToString()).Append(Environment.NewLine);
				sbLog.Append("最大理論初張力 InitTension:").Append(CondBean.MaxInitTension.ToString()).Append(Environment.NewLine);
				sbLog.Append("計算リブ数 CalcNumber:").Append(CondBean.CalcNumber.ToString()).Append(Environment.NewLine);
				sbLog.Append("軸毎の結果一覧 ResultList:").Append(Environment.NewLine);

				foreach (int intKey in CondBean.ResultList.Keys) {
					Results ResultsBean = CondBean.ResultList[intKey];

					sbLog.Append(strIndent).Append("----->>").Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("軸番号 No:").Append(intKey.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("プーリ回転数 Rpm:").Append(ResultsBean.Rpm.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("伝動動力 TransPower:").Append(ResultsBean.TransPower.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("設計動力 DesignPower:").Append(ResultsBean.DesignPower.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("スパン張力 SpanTension:").Append(ResultsBean.SpanTension.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("必要リブ数 NeedNumber:").Append(ResultsBean.NeedNumber.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("選定リブ数 SelectNumber:").Append(ResultsBean.SelectNumber.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("たわみ量 Deflection:").Append(ResultsBean.Deflection.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("たわみ荷重(新品) DeflectionLoadNew:").Append(ResultsBean.DeflectionLoadNew.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("たわみ荷重(張直し) DeflectionLoadRe:").Append(ResultsBean.DeflectionLoadRe.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("たわみ荷重(最小) DeflectionLoadMin:").Append(ResultsBean.DeflectionLoadMin.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("周波数(新品) FrequencyNew:").Append(ResultsBean.FrequencyNew.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("周波数(張直し) FrequencyRe:").Append(ResultsBean.FrequencyRe.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("周波数(最小) FrequencyMin:").Append(ResultsBean.FrequencyMin.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("静的軸荷重 PullyLoadStatic:").Append(ResultsBean.PullyLoadStatic.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("動的軸荷重 PullyLoadDynamic:").Append(ResultsBean.PullyLoadDynamic.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("伝動容量Bean AKWBean:").Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("初張力 InitTension:").Append(ResultsBean.InitTension.ToString()).Append(Environment.NewLine);
					// Capacity details are written only when AKWBean is present, so results
					// without one skip those five lines.
					if (ResultsBean.AKWBean != null) {
						sbLog.Append(strIndent).Append(strIndent).Append("----->>").Append(Environment.NewLine);
						sbLog.Append(strIndent).Append(strIndent).Append("基準伝動容量 AKW:").Append(ResultsBean.AKWBean.AKW.ToString()).Append(Environment.NewLine);
						sbLog.Append(strIndent).Append(strIndent).Append("補正後伝動容量 CorrAKW:").Append(ResultsBean.AKWBean.CorrAKW.ToString()).Append(Environment.NewLine);
						sbLog.Append(strIndent).Append(strIndent).Append("接触角補正係数 ArcContactFact:").Append(ResultsBean.AKWBean.ArcContactFact.ToString()).Append(Environment.NewLine);
						sbLog.Append(strIndent).Append(strIndent).Append("回転比付加容量 Kr:").Append(ResultsBean.AKWBean.Kr.ToString()).Append(Environment.NewLine);
						sbLog.Append(strIndent).Append(strIndent).Append("長さ補正係数 LengthFact:").Append(ResultsBean.AKWBean.LengthFact.ToString()).Append(Environment.NewLine);
					}
					sbLog.Append(strIndent).Append("有効張力 ValidTension:").Append(ResultsBean.ValidTension.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("張力 Tension:").Append(ResultsBean.Tension.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("補正張力 CorrectionTension:").Append(ResultsBean.CorrectionTension.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("張力比 TensionRate:").Append(ResultsBean.TensionRate.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("許容張力比 PermitRate:").Append(ResultsBean.PermitRate.ToString()).Append(Environment.NewLine);
					sbLog.Append(strIndent).Append("<<-----").Append(Environment.NewLine);
				}
				sbLog.Append("<<-----").Append(Environment.NewLine);
			}
			sbLog.Append("CondList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(Environment.NewLine);
			return sbLog.ToString();
		}
		#endregion
	}
}
