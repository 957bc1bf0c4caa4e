/*
 * Computes rib-belt design figures: pitch and outside diameters from form data, shaft speeds and
 * belt velocity, belt length with span lengths and contact angles from a pulley layout, required
 * rib counts, tensions per load condition, vibration frequencies and loads, and warning texts.
 * Layout geometry goes through CallCalcBelt or CalcBelt into length_cal, which fills the shared
 * CalcLength arrays. CopyLayout, IsContactAngle, CalcTensionLine and FlashLog_Length later read
 * those arrays. CalcDesignStudy fills BeltRecommend's condition list and SelMaxNum, and
 * CalcDesignTension then reads them. The RibBelt setter must run before any method that reads
 * _RibBelt, or that call fails with a null reference.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using ClassLibrary;
using GarneLor;
using Microsoft.VisualBasic;

namespace RIB_Belt
{
    
    public class Calc : GarneLor.Calc
    {
        /// <summary>
        /// Wrapperクラス
        /// </summary>
        private RibBelt _RibBelt;
        /// <summary>
        /// 長さ計算の際に使用する引数
        /// </summary>
        public CalcLength CalcLength;

        /// <summary>
        /// ベルトの回転角度
        /// </summary>
        private const decimal ROTATION_ANGLE = 2M;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Calc()
        {
            //CalcLengthを初期化
            //Indexは1始まりのため、LayoutListから+1したIndex数分の配列を生成しておく
            CalcLength.R = new double[24];
            // The arrays have 24 elements, so the highest index is 23. length_cal writes index
            // pullyNoMax + 2, which limits a layout to at most 21 pulleys.
            CalcLength.X = new Single[24];
            CalcLength.Y = new Single[24];
            CalcLength.spanLength = new double[24];
            CalcLength.ang3 = new double[24];
            CalcLength.ContactAngle = new double[24];
            CalcLength.cent = new double[24];
        }

        /// <summary>
        /// Wrapperクラスの独自処理を行いたいのでWrapperクラスを取得してもらう
        /// </summary>
        public RibBelt RibBelt
        {
            set
            {
                // The wrapper is used through _RibBelt by CalcPitch, CalcOutSideDia, CentTension,
                // CalcInitTension, CalcDesignStudy and the warning methods, so it must be set
                // before any of them runs.
                this._RibBelt = value;
            }
        }

        /// <summary>
        /// ベルトのピッチ径の計算を行う
        /// </summary>
        /// <param name="PulleyDai">プーリー径</param>
        /// <param name="io">内外区分</param>
        /// <param name="SpecID">機種ID</param>
        /// <param name="FormID">リブ形状ID</param>
        /// <returns>ベルトのピッチ径</returns>
        public double CalcPitch(double PulleyDai, int io, int SpecID, int FormID)
        {
            //１ベルトの形状の情報を取得
            Form form = _RibBelt.get_GetForm(SpecID, FormID);

            // The offset is chosen by io: 0 takes form.Diff1, and every other value takes Diff2.
            // For example, a pulley diameter of 100 with a Diff1 of 2.5 gives a pitch diameter of
            // 102.5.
            double Add;
            //内外区分がインサイドの場合
            if ((io == 0))
            {
                Add = form.Diff1;
            }
            //内外区分がアウトサイドの場合
            else
            {
                Add = form.Diff2;
            }
            //ベルトのピッチ径を返す
            return (PulleyDai + Add);
        }

        /// <summary>
        /// ベルト外径の計算
        /// </summary>
        /// <param name="PulleyDia">プーリー径</param>
        /// <param name="io">内外区分</param>
        /// <param name="SpecID">機種ID</param>
        /// <param name="FormID">リブ形状ID</param>
        /// <returns>ベルト外径</returns>
        public double CalcOutSideDia(double PulleyDia, int io, int SpecID, int FormID)
        {
            //１ベルトの形状の情報を取得
            Form form = _RibBelt.get_GetForm(SpecID, FormID);

            //ベルト外径
            double OutSideDia;
            //内外区分がインサイドの場合
            if ((io == 0))
            {
                // With io 0 the pulley diameter is returned unchanged. CalcBelt also calls this
                // method for outside pulleys and negates the result to mark them.
                OutSideDia = PulleyDia;
            }
            //内外区分がアウトサイドの場合
            else
            {
                // Any io other than 0 adds form.Diff3. For example, 80 plus a Diff3 of 3 gives 83.
                OutSideDia = PulleyDia + form.Diff3;
            }
            //戻り値
            return OutSideDia;
        }

        /// <summary>
        /// Rpmの計算
        /// </summary>
        /// <param name="Rpm">Rpm</param>
        /// <param name="dai">M軸のプーリー径</param>
        /// <param name="diaDr">軸のプーリー径</param>
        /// <returns>計算結果</returns>
        public double CalcRpm(double Rpm
            , double dai
            , double diaDr
            )
        {
            // The speed is scaled by the pitch ratio. CalcDesignStudy passes this shaft's pitch as
            // dai and the first layout's pitch as diaDr, so 1000 rpm with pitches 100 (first) and
            // 50 (this shaft) gives 2000 rpm. A dai of 0 yields infinity, because this is double
            // division.
            return Rpm * (diaDr / dai);
        }

        /// <summary>
        /// 速度計算
        /// </summary>
        /// <param name="Pitch">ピッチ径</param>
        /// <param name="Rpm">RPM</param>
        /// <returns>計算結果</returns>
        public double CalcVelocity(double Pitch
            , double Rpm
            )
        {
            // For example, a pitch of 100 at 1200 rpm gives 100 * 1200 * config.pai / 60000, which
            // is 2 * config.pai.
            return Pitch * Rpm * config.pai / 60000;
        }

        /// <summary>
        /// 設計動力計算
        /// </summary>
        /// <param name="TransPower">伝達動力[kW]</param>
        /// <param name="SF">安全係数</param>
        /// <returns>計算結果</returns>
        public object CalcKWD(double TransPower
            , double SF
            )
        {
            //戻り値
            return TransPower * SF;
        }

        /// <summary>
        /// 長さ計算クラスを呼び出すメソッド
        /// </summary>
        /// <param name="LayoutList">レイアウトデータリスト</param>
        /// <param name="RibBeltBean"></param>
        /// <returns>BeltLengthBean</returns>
        public GarneLor.BeltLength CallCalcBelt(List<Layout> LayoutList, RibBeltBean RibBeltBean)
        {
            // The array is 1-based, and slot 0 stays empty. With 23 slots, a list longer than 22
            // entries would run past the end.
            Layout[] layoutAry = new Layout[23];

            int i = 1;
            for (; i <= LayoutList.Count; i++)
            {
                // List entry i - 1 goes to slot i, so the first layout sits in slot 1, where
                // CalcBelt starts reading.
                layoutAry[i] = LayoutList[i - 1];
            }

            //長さ計算クラスを呼び出す
            return Main.Calc.CalcBelt(LayoutList.Count, layoutAry, RibBeltBean);
        }

        /// <summary>
        /// レイアウトからベルト長さ、スパン長、接触角を計算する
        /// </summary>
        /// <param name="CalcLength"></param>
        /// <param name="bean"></param>
        /// <returns></returns>
        public CalcLength length_cal(CalcLength CalcLength, RibBeltBean bean)
        {
            // lflag 0 means success. It is set to 9999 when a span or contact angle cannot be
            // formed, and to 1111 when the wrap check fails. CalcBelt reads this flag and then
            // clears it.
            CalcLength.lflag = 0;

            // Pulleys are stored at indices 2 to pullyNoMax + 1. Index 1 receives a copy of the
            // last pulley, so the loop can look back from the first one.
            CalcLength.X[1] = CalcLength.X[CalcLength.pullyNoMax + 1];
            CalcLength.Y[1] = CalcLength.Y[CalcLength.pullyNoMax + 1];
            CalcLength.R[1] = CalcLength.R[CalcLength.pullyNoMax + 1];

            // Index pullyNoMax + 2 receives a copy of the first pulley, so the last span closes
            // the loop. For example, with three pulleys at 2, 3 and 4, index 1 mirrors 4 and index
            // 5 mirrors 2, giving the spans (2,3), (3,4) and (4,2).
            CalcLength.X[CalcLength.pullyNoMax + 2] = CalcLength.X[2];
            CalcLength.Y[CalcLength.pullyNoMax + 2] = CalcLength.Y[2];
            CalcLength.R[CalcLength.pullyNoMax + 2] = CalcLength.R[2];

            CalcLength.length = 0;

            double dT2, dT3;
            double angSpan, angDir;
            Single sngR1;
            int i;
            Single tang = 0;

            // Span i runs from pulley i + 1 to pulley i + 2.
            for (i = 1; i <= CalcLength.pullyNoMax; i++)
            {
                //==== 内外径中心線距離の算出
                dT2 = Convert.ToDouble(Convert.ToDecimal(CalcLength.X[i + 2]) - Convert.ToDecimal(CalcLength.X[i + 1]));
                // The coordinate differences are taken in decimal after Convert.ToDecimal of each
                // Single, then converted back to double. Convert.ToDecimal throws
                // OverflowException on NaN or infinite coordinates.
                dT3 = Convert.ToDouble(Convert.ToDecimal(CalcLength.Y[i + 2]) - Convert.ToDecimal(CalcLength.Y[i + 1]));
                CalcLength.cent[i] = Math.Sqrt(dT2 * dT2 + dT3 * dT3);

                // R holds signed diameters: positive for inside pulleys and negative for outside
                // ones. Half of this difference is therefore the radius difference for an open
                // span, or the radius sum for a crossed span. For example, 60 and -20 give -80, so
                // half of it is 40, which is 30 + 10.
                sngR1 = (Single)(CalcLength.R[i + 2] - CalcLength.R[i + 1]);

                //スパン長 *計算出来ない時はlflagに9999を設定して返す
                if (1 - Math.Pow(sngR1 / CalcLength.cent[i] / 2, 2) <= 0)
                {
                    // This branch is taken when the half diameter difference is at least the
                    // centre distance, so no tangent exists. It is also taken when the centre
                    // distance is 0 while the diameters differ, because the ratio then becomes
                    // infinite.
                    CalcLength.lflag = 9999;
                    return CalcLength;
                }

                // The tangent length is sqrt(cent² - (ΔD/2)²). For example, a cent of 100 with
                // diameters 20 and 60 gives sqrt(10000 - 400) ≈ 97.98.
                CalcLength.spanLength[i] = Math.Sqrt(CalcLength.cent[i] * CalcLength.cent[i] - sngR1 * sngR1 / 4);
                if (CalcLength.spanLength[i] == 0d)
                {
                    // A zero span arises when two pulleys coincide with equal diameters, since the
                    // check above then sees NaN and does not return. The tiny value keeps the Atan
                    // division below finite.
                    CalcLength.spanLength[i] = 0.00001;
                }

                //"接触角計算
                angSpan = Math.Atan(sngR1 / 2 / CalcLength.spanLength[i]);
                // With equal Y values, dT3 is 0, so the Atan(dT2 / dT3) form cannot be used. The
                // direction is set directly to ± config.pai / 2 by the sign of dT2.
                if ((CalcLength.Y[i + 2] == CalcLength.Y[i + 1]))
                {
                    angDir = Math.Sign(dT2) * config.pai / 2;
                    CalcLength.ang3[i] = config.pai / 2 + angSpan - angDir;
                }
                else
                {
                    // The direction angle is measured from the Y axis. When Y decreases,
                    // config.pai is added so the full circle is covered. For example, dT2 = 0 and
                    // dT3 = -5 give 0 + config.pai.
                    angDir = Math.Atan(dT2 / dT3);
                    if ((CalcLength.Y[i + 2] - CalcLength.Y[i + 1]) < 0)
                    {
                        angDir += config.pai;
                    }
                }
                // ang3 is the direction of the tangent line for span i. It is the centre-line
                // direction corrected by angSpan, the tilt that the diameter difference causes.
                CalcLength.ang3[i] = config.pai / 2 + angSpan - angDir;
                //"end of for loop i
            }
            // Slot 0 takes the last span's direction, so the first pulley's wrap at i = 1 can use
            // the span that arrives from the last pulley.
            CalcLength.ang3[0] = CalcLength.ang3[CalcLength.pullyNoMax];

            //"外周長計算
            for (i = 1; i <= CalcLength.pullyNoMax; i++)
            {
                // The wrap on pulley i + 1 is the turn from the incoming span i - 1 to the
                // outgoing span i. Math.Sign(R) reverses it for outside pulleys. A diameter of 0
                // gives a sign of 0, so the wrap is 0 and the method returns 9999 just below.
                CalcLength.ContactAngle[i] = Math.Sign(CalcLength.R[i + 1]) * (CalcLength.ang3[i - 1] - CalcLength.ang3[i]);
                if (CalcLength.ContactAngle[i] == 0d)
                {
                    CalcLength.lflag = 9999;
                    return CalcLength;
                }
                if (CalcLength.ContactAngle[i] < 0)
                {
                    // Only one shift of 2 * config.pai is applied. For example, a difference of
                    // -0.5 becomes 2 * config.pai - 0.5.
                    CalcLength.ContactAngle[i] = CalcLength.ContactAngle[i] + 2 * config.pai;
                }
                if (CalcLength.ContactAngle[i] > 2 * config.pai)
                {
                    CalcLength.ContactAngle[i] = CalcLength.ContactAngle[i] - 2 * config.pai;
                }

                // One 2π shift may not be enough, because the angle difference can exceed 2π in
                // size. A wrap on an outer pulley that is still negative is rejected.
                if (CalcLength.R[i + 1] >= 0 & CalcLength.ContactAngle[i] < 0)
                {
                    CalcLength.lflag = 1111;
                    return CalcLength;
                }
                // The arc length is the radius |R| / 2 times the wrap angle. For example, a
                // diameter of 100 wrapped by config.pai adds 50 * config.pai plus the span.
                CalcLength.length = CalcLength.length + CalcLength.spanLength[i] + Math.Abs(CalcLength.R[i + 1]) * CalcLength.ContactAngle[i] / 2;
                // Each wrap is converted to degrees and signed by the pulley side, so inside wraps
                // add and outside wraps subtract. A closed loop should total 360.
                tang = (float)(tang + ((180 * Math.Sign(CalcLength.R[i + 1])) * CalcLength.ContactAngle[i] / config.pai));
                sngR1 = (Single)(CalcLength.R[i + 2] - CalcLength.R[i + 1]);
            } //"end of for loop i
            //判定　Ｔ14*の時、この判定が入ると参照出来なくなる
            if ((tang > 362) | (tang < 358))
            {
                CalcLength.lflag = 1111;
                return CalcLength;
            }

            return CalcLength;
        }

        /// <summary>
        /// ベルト長さ計算クラス
        /// </summary>
        /// <param name="count"></param>
        /// <param name="LayoutList"></param>
        /// <param name="bean"></param>
        /// <returns>BeltLengthBean</returns>
        public GarneLor.BeltLength CalcBelt(int count, Layout[] LayoutList, RibBeltBean bean)
        {
            // This value is returned whenever length_cal reports an error, so callers see the
            // default GarneLor.BeltLength instead of a computed length. RotationalCal treats a
            // Length of 0 as this failure.
            GarneLor.BeltLength result = default(GarneLor.BeltLength);

            GarneLor.BeltLength beltLength = new GarneLor.BeltLength();

            // The arrays are reference objects, so filling calcLength.R, X and Y writes into the
            // same arrays the CalcLength field holds. length_cal and later readers such as
            // CopyLayout then see these values.
            CalcLength calcLength = CalcLength;

            int i;
            for (i = 1; i <= count; i++)
            {
                if (LayoutList[i].InOut == 0)
                {
                    // Inside pulleys keep their plain diameter as a positive R.
                    calcLength.R[i + 1] = LayoutList[i].PulleyDia;
                }
                else
                {
                    // Outside pulleys use the outside diameter from CalcOutSideDia, negated. The
                    // sign is what length_cal uses to tell the two sides apart.
                    calcLength.R[i + 1] = CalcOutSideDia(LayoutList[i].PulleyDia, LayoutList[i].InOut, bean.SpecID, bean.FormID) * -1;
                }
                calcLength.X[i + 1] = (Single)LayoutList[i].Xcoord;
                calcLength.Y[i + 1] = (Single)LayoutList[i].Ycoord;
            }
            // After the loop, i equals count + 1, so pullyNoMax becomes count. LayoutList must
            // fill slots 1 to count.
            calcLength.pullyNoMax = i - 1;

            // 長さ計算
            calcLength = length_cal(calcLength, bean);
            if (calcLength.lflag != 0)
            {
                // The flag is cleared so the next call starts clean. The error code itself is not
                // returned, and the default result is the only signal.
                calcLength.lflag = 0;
                return result;
            }

            // The length is narrowed to Single on return.
            beltLength.Length = (Single)calcLength.length;
            return beltLength;
        }

        /// <summary>
        /// 設計検討の結果をBeltRecommendにDtoする
        /// </summary>
        /// <param name="Input"></param>
        /// <param name="BeltRecommend"></param>
        /// <returns>BeltRecommendを含む以下の戻り値を返す</returns>
        ///戻り値1:選定ベルト数計算値最大値
        ///戻り値2:選定ベルト数計算最小値
        public BeltRecommend CalcDesignStudy(Input Input, BeltRecommend BeltRecommend)
        {
            //条件数
            List<Conds> CondList = new List<Conds>();
            //1条件の結果
            Conds Conds;
            //1軸の結果
            Results Results;
            //k値の算出
            double Kr;
            //最大速度(初期値)
            double Vmax = 0;
            //選定数の最大値計算値
            double Nmax = 0;
            //選定数の最小値計算値
            double Nmin = 0;
            //選定数計算値
            double Nb = 0;
            //ベルト条件データを生成
            RibBeltBean RibBeltBean = new RibBeltBean();
            //Wrapperクラス
            RibBelt RibBelt = new RibBelt(_RibBelt.GetSpecs);
            // A second RibBelt wrapper is built from the specs of _RibBelt. It is used for
            // KSRFact, the AKW, factor calls and CalcCorrAKW below.
            RibBeltBean.SpecID = BeltRecommend.SpecID;
            RibBeltBean.FormID = BeltRecommend.FormID;
            //レイアウトデータリスト
            List<Layout> LayoutList = BeltRecommend.LayoutList;

            //Kr取得
            Kr = RibBelt.KSRFact(LayoutList, Main.Inputc);

            //負荷条件数分の処理を行う
            foreach (GarneLor.Drive drive in Input.GetDriveList())
            {
                //1条件分の結果を規制する
                Conds = new Conds();
                //1条件の軸数分の処理結果を格納する
                Dictionary<int, Results> ResultList = new Dictionary<int, Results>();

                // Conditions are taken in GetDriveList order. The belt velocity uses the first
                // layout's pitch with drive.Rpm, so the drive speed belongs to the first layout
                // entry.
                Conds.Cond = drive.Cond;
                //最大速度の取得
                Conds.Velocity = Main.Calc.CalcVelocity(LayoutList[0].Pitch, drive.Rpm);

                // Vmax keeps the highest velocity over all conditions, starting from 0.
                if (Vmax < Conds.Velocity)
                {
                    Vmax = Conds.Velocity;
                }
                // Centrifugal tension is computed once per condition from that condition's
                // velocity, through Main.Calc.
                Conds.CentTension = Main.Calc.CentTension(RibBeltBean, Conds.Velocity);

                // 軸数分回す（軸数未定）
                foreach (Layout Layout in LayoutList)
                {
                    //１軸取得
                    Results = new Results();
                    //Rpm算出
                    Results.Rpm = Main.Calc.CalcRpm(drive.Rpm, Layout.Pitch, LayoutList[0].Pitch);
                    //伝達動力取得
                    Results.TransPower = Input.GetTransPower(Conds.Cond, Layout.No);
                    //設計動力算出
                    Results.DesignPower = Convert.ToDouble(Main.Calc.CalcKWD(Results.TransPower, Input.SF));
                    //補正基準動力算出
                    AKWBean AKWBean = new AKWBean();
                    AKWBean.MyBaseVal = RibBeltBean;
                    // AKW is looked up by the outside diameter, not the pitch diameter, together
                    // with the scaled rpm of this shaft.
                    double Od = Main.Calc.CalcOutSideDia(Layout.PulleyDia, Layout.InOut, RibBeltBean.SpecID, RibBeltBean.FormID);
                    AKWBean.AKW = RibBelt.CalcAKW(AKWBean, Od, Results.Rpm);
                    //巻き付き角補正係数
                    AKWBean.ArcContactFact = RibBelt.ContactAngleFact(Layout.ArcContact);
                    //Kr="use external function"
                    AKWBean.Kr = RibBelt.Kr(AKWBean, Results.Rpm, Kr);
                    //ベルトスパン長計算
                    AKWBean.LengthFact = RibBelt.LengthFact(AKWBean, BeltRecommend.CalcLength);
                    //設計補正基準動力算出
                    AKWBean.CorrAKW = RibBelt.CalcCorrAKW(AKWBean);
                    Results.AKWBean = AKWBean;

                    //選定リブ数算出
                    Results.NeedNumber = Main.Calc.CalcNumberOfRib(Results.DesignPower, AKWBean.CorrAKW);
                    // The selected rib count is the required count rounded up. For example, 3.2
                    // becomes 4.
                    Results.SelectNumber = Math.Ceiling(Results.NeedNumber);

                    // Nb keeps the largest required count across the shafts of this condition.
                    // ResultList.Add throws ArgumentException if two layouts share the same No.
                    if (Nb < Results.NeedNumber)
                    {
                        Nb = Results.NeedNumber;
                    }
                    //1条件の軸数分の結果格納
                    ResultList.Add(Layout.No, Results);
                }
                //条件毎の軸数分の結果格納
                Conds.CalcNumber = Nb;
                // The condition's selected count is its largest shaft requirement, rounded up.
                Conds.SelectNumber = Math.Ceiling(Conds.CalcNumber);

                if (Nmax < Nb)
                {
                    Nmax = Nb;
                }

                // Nmin starts at 0, so the comparison only matters once condition 1 has set it.
                // For example, conditions 1, 2 and 3 with Nb values 4.2, 3.1 and 5.0 give an Nmin
                // of 3.1. If no condition has Cond 1, Nmin stays 0.
                if (Conds.Cond == 1 || Nmin > Nb)
                {
                    Nmin = Nb;
                }

                // Nb lives outside the condition loop, so it must be reset here. Otherwise the
                // next condition's maximum would include this one's.
                Nb = 0;
                Conds.ResultList = ResultList;
                CondList.Add(Conds);
            }

            //有効数字処理
            BeltRecommend.CalcNum = Nmax;
            // For example, an Nmax of 4.2 gives a SelMaxNum of 5. With no drive conditions, Nmax,
            // Nmin and Vmax all remain 0.
            BeltRecommend.SelMaxNum = (int)Math.Round(Math.Ceiling(Nmax));
            BeltRecommend.CalcMinNum = Nmin;
            BeltRecommend.MaxVelocity = Vmax;
            BeltRecommend.CondList = CondList;

            return BeltRecommend;
        }

        /// <summary>
        /// 設計張力を計算するメソッド（条件数分繰り返す）
        /// </summary>
        /// <param name="Input"></param>
        /// <param name="BeltRecommend"></param>
        /// <returns>BeltRecommend</returns>
        public BeltRecommend CalcDesignTension(Input Input, BeltRecommend BeltRecommend)
        {
            //解析結果リスト
            List<Conds> CondList = new List<Conds>();
            //機種、形状情報
            RibBeltBean RibBeltBean = new RibBeltBean();
            RibBeltBean.SpecID = BeltRecommend.SpecID;
            RibBeltBean.FormID = BeltRecommend.FormID;

            List<Layout> LayoutList = BeltRecommend.LayoutList;
            // The condition list filled by CalcDesignStudy is required here. The velocity,
            // selected number and per-shaft results come from that earlier call.
            List<Conds> CondsList = BeltRecommend.CondList;

            //***条件数ループ
            foreach (Conds Item in CondsList)
            {
                Conds Condition = Item;
                //現在処理してる条件の解析結果
                Dictionary<int, Results> ResDict = Condition.ResultList;
                //有効張力計算に必要な数を研鑽する。
                int SelNum = (int)Math.Round(Condition.SelectNumber);
                // At least 3 is used for the tension formulas. For example, a SelectNumber of 2 is
                // raised to 3, while 5 stays 5.
                if (Condition.SelectNumber < 3)
                {
                    SelNum = 3;
                }

                foreach (Layout Layo in LayoutList)
                {
                    // Each layout's No must be a key from CalcDesignStudy, or the indexer throws
                    // KeyNotFoundException.
                    Results Result = Condition.ResultList[Layo.No];
                    //有効張力Ta
                    Result.ValidTension = Main.Calc.ValidTension(Result.TransPower, Condition.Velocity, SelNum, Input.SF);
                    //初期張力Ti算出
                    Result.InitTension = Main.Calc.CalcInitTension(RibBeltBean, Result.AKWBean, Result.DesignPower, Condition.Velocity, ((double)SelNum));
                    //一度削除して再度追加
                    ResDict.Remove(Layo.No);
                    // Removing and adding has the same effect as assigning ResDict[Layo.No] =
                    // Result. The updated Result is stored under the same key.
                    ResDict.Add(Layo.No, Result);
                }
                //張力算出
                ResDict = Main.Calc.CalcTention(BeltRecommend, ResDict, Input.Rotation);
                //最大正味初期張力算出
                Condition.MaxInitTension = Main.Calc.CalcMaxInitTension(ResDict);
                //上記の数値も格納する
                CondList.Add(Condition);
            }
            
            //全ベルトの最大張力
            BeltRecommend.MaxInitTension = Main.Calc.CalcAllMaxInitTension(BeltRecommend.SelMaxNum, CondList);
            //スパン張力算出
            double MTI;
            // The per-condition maximum is looked up by position Cond - 1. This relies on
            // conditions being numbered 1, 2, 3 and so on in list order.
            foreach (Conds cond in CondsList)
            {
                //条件ごとの最大初期張力の取得
                MTI = CondList[cond.Cond - 1].MaxInitTension;
                // The returned Conds is not stored. The span tensions still reach the caller,
                // because SpanTensionCalc writes them into cond.ResultList, the dictionary object
                // that the condition holds.
                Main.Calc.SpanTensionCalc(BeltRecommend, cond, MTI, Input.Rotation);
            }

            BeltRecommend.CondList = CondList;

            return BeltRecommend;
        }

        /// <summary>
        /// 有効張力計算
        /// </summary>
        /// <param name="Power"></param>
        /// <param name="Velo"></param>
        /// <param name="Number"></param>
        /// <param name="SF"></param>
        /// <returns>有効張力</returns>
        public virtual double ValidTension(double Power, double Velo, double Number, double SF)
        {
            return (Power * SF) / Velo * 1000 / Number;
        }

        /// <summary>
        /// 遠心張力計算
        /// </summary>
        /// <param name="bean"></param>
        /// <param name="Velo"></param>
        /// <returns>遠心張力T0</returns>
        public virtual double CentTension(RibBeltBean bean, double Velo)
        {
            double BW = _RibBelt.BeltWeight(bean);
            return BW * Math.Pow(Velo, 2);
        }

        /// <summary>
        /// 作用張力計算
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <param name="ResultList"></param>
        /// <param name="Rotation"></param>
        /// <returns>辞書</returns>
        public virtual Dictionary<int, Results> CalcTention(BeltRecommend BeltRecommend, Dictionary<int, Results> ResultList, int Rotation)
        {
            double CorrectionTension;

            List<Layout> LayoutList = BeltRecommend.LayoutList;
            //許容張力比を格納する
            foreach (Layout Layout in LayoutList)
            {
                Results Result = ResultList[Layout.No];
                // The permitted tension ratio for each shaft comes from its contact angle, before
                // any tension is computed.
                Result.PermitRate = CalcPermitRate(Layout.ContactAngle);
                // The changed Result is written back. If Results is a value type, edits to the
                // local copy would otherwise be lost.
                ResultList[Layout.No] = Result;
            }

            //***回転方向問わず作用張力算出（経路長を考慮できていない）
            if (Rotation == (int)E_Dir.Right)
            {
                // For right rotation, tensions build up in layout order from shaft 1. This relies
                // on Layout.No running 1 to n in list order, since each step reads key No - 1.
                foreach (Layout Layout in LayoutList)
                {
                    Results Result = ResultList[Layout.No];
                    if (Layout.No == 1)
                    {
                        // Shaft 1 starts from ValidTension / (PermitRate - 1). For example, 100 /
                        // (3 - 1) gives 50. A PermitRate of 1 makes this infinite.
                        Result.Tension = Result.ValidTension / (Result.PermitRate - 1);
                    }
                    else
                    {
                        // Each following shaft adds its own effective tension to the previous
                        // tension. TensionRate is the ratio to the previous shaft. For example, 50
                        // + (-30) = 20, which gives a rate of 0.4.
                        Result.Tension = ResultList[Layout.No - 1].Tension + Result.ValidTension;
                        Result.TensionRate = Result.Tension / ResultList[Layout.No - 1].Tension;
                    }
                    ResultList[Layout.No] = Result;
                }
            }
            else
            {
                // The list is reversed in place, and this is the list BeltRecommend holds, so it
                // must be reversed back at the end of this branch.
                LayoutList.Reverse();
                foreach (Layout Layout in LayoutList)
                {
                    Results Result = ResultList[Layout.No];
                    if (Layout.No == LayoutList.Count)
                    {
                        // For left rotation, the highest-numbered shaft starts the chain, but it
                        // uses shaft 1's ValidTension and PermitRate. The comparison with
                        // LayoutList.Count assumes Nos run from 1 to Count.
                        Result.Tension = ResultList[1].ValidTension / (ResultList[1].PermitRate - 1);
                    }
                    else
                    {
                        // Each shaft takes the following shaft's tension plus that shaft's
                        // effective tension.
                        Result.Tension = ResultList[Layout.No + 1].Tension + ResultList[Layout.No + 1].ValidTension;
                    }
                    ResultList[Layout.No] = Result;
                }

                foreach (Layout Layout in LayoutList)
                {
                    Results Result = ResultList[Layout.No];
                    if (Layout.No != 1)
                    {
                        // Here the rate is the previous shaft's tension over this shaft's, the
                        // reverse of the right-rotation case.
                        Result.TensionRate = ResultList[Layout.No - 1].Tension / Result.Tension;
                    }
                    ResultList[Layout.No] = Result;
                }
                // The second reversal restores the original order for CalcCorrection and the
                // caller.
                LayoutList.Reverse();
            }

            //プーリの取り付け向き*張力比*許容張力比が最小や最大の時、補正までやる
            //逆回しで補正までやる
            CorrectionTension = CalcCorrection(LayoutList, ref ResultList, Rotation);

            //補正値分足しこむ
            foreach (Layout Layout in LayoutList)
            {
                Results Result = ResultList[Layout.No];
                // A single correction value, the largest that CalcCorrection finds, is added to
                // every shaft's tension.
                Result.CorrectionTension = Result.Tension + CorrectionTension;
                ResultList[Layout.No] = Result;
            }

            return ResultList;
        }

        /// <summary>
        /// 許容張力比算出
        /// </summary>
        /// <param name="ContactAngle">接触角度</param>
        /// <returns>許容張力比</returns>
        public double CalcPermitRate(double ContactAngle)
        {
            // The ratio grows exponentially with the contact angle. For example, config.myu times
            // the angle equal to 1 gives e, about 2.718. An angle of 0 gives 1.
            return Math.Exp(config.myu * ContactAngle);
        }

        /// <summary>
        /// 補正値計算
        /// </summary>
        /// <param name="LayoutList">レイアウトリスト</param>
        /// <param name="ResultList">計算結果リスト</param>
        /// <param name="Rotation">回転方向</param>
        /// <returns>補正値</returns>
        public virtual double CalcCorrection(List<Layout> LayoutList, ref Dictionary<int, Results> ResultList, int Rotation)
        {
            // The maximum starts at 0, so negative corrections are never returned. If no shaft
            // exceeds its permitted ratio, the result is 0.
            double MaxCorrection = 0;
            double Temp = 0;

            //台設計起動方向◎　③正転方向：右　逆転方向：左
            if (Rotation == (int)E_Dir.Right)
            {
                foreach (Layout Layout in LayoutList)
                {
                    // Shaft 1 has no TensionRate set in the right-rotation pass, so it is skipped.
                    if (Layout.No != 1)
                    {
                        if (ResultList[Layout.No].TensionRate > ResultList[Layout.No].PermitRate)
                        {
                            Temp = CorrectionTension(ResultList, Layout.No, Rotation);
                            if (MaxCorrection < Temp) MaxCorrection = Temp;
                        }
                    }
                }
            }
            else
            {
                //左方向回転なら右方向を正とする
                LayoutList.Reverse();
                // After reversal, shafts are checked from the highest No downward. The loop stops
                // at shaft 1, which is reached last when Nos run 1 to n.
                foreach (Layout Layout in LayoutList)
                {
                    //1軸目は除く。
                    if (Layout.No == 1)
                    {
                        break;
                    }
                    //張力比が許容張力比を超えてたら。
                    if (ResultList[Layout.No].TensionRate > ResultList[Layout.No].PermitRate)
                    {
                        Temp = CorrectionTension(ResultList, Layout.No, Rotation);
                        if (MaxCorrection < Temp) MaxCorrection = Temp;
                    }
                }
                // The reversal is undone so the caller's list keeps its original order.
                LayoutList.Reverse();
            }
            return MaxCorrection;
        }

        /// <summary>
        /// 補正値計算
        /// </summary>
        /// <param name="ResultList"></param>
        /// <param name="No"></param>
        /// <param name="Rotation"></param>
        /// <returns>計算結果</returns>
        public double CorrectionTension(Dictionary<int, Results> ResultList, int No, int Rotation)
        {
            if (Rotation == (int)E_Dir.Right)
            {
                // The correction is the tension shaft No would need, ValidTension / (PermitRate -
                // 1), minus the previous shaft's tension. For example, 60 / (4 - 1) - 15 gives 5.
                return ResultList[No].ValidTension / (ResultList[No].PermitRate - 1) - ResultList[No - 1].Tension;
            }

            // For left rotation, the shaft's own tension is subtracted instead of the previous
            // one.
            return ResultList[No].ValidTension / (ResultList[No].PermitRate - 1) - ResultList[No].Tension;
        }

        /// <summary>
        /// スパン長合計算出
        /// </summary>
        /// <param name="LayoutList">レイアウトリスト</param>
        /// <returns>スパン長合</returns>
        public virtual double SumSpanLength(List<Layout> LayoutList)
        {
            // SpanLen values are summed in list order. An empty list gives 0.
            double SumSpanLength = 0;
            foreach (Layout Layout in LayoutList)
            {
                SumSpanLength += Layout.SpanLen;
            }
            return SumSpanLength;
        }

        /// <summary>
        /// スパン張力および初期張力の確保に使わせる、必要張力を算出するメソッド
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <param name="Conds"></param>
        /// <param name="InitTension"></param>
        /// <param name="Rotation"></param>
        /// <returns>Conds</returns>
        public virtual Conds SpanTensionCalc(BeltRecommend BeltRecommend, Conds Conds, double InitTension, int Rotation)
        {
            double StockTension = 0;
            List<Layout> LayoutList = BeltRecommend.LayoutList;

            //回転方向によってループの回し方を変える
            if (Rotation == (int)E_Dir.Right)
            {
                foreach (Layout Layout in LayoutList)
                {
                    //１軸取得
                    Results Result = Conds.ResultList[Layout.No];
                    if (Layout.No == 1)
                    {
                        // For 3 shafts with list spans s0, s1 and s2, the weighted sum is (s1 +
                        // s2) times the effective tension of list item 1, plus s2 times that of
                        // list item 2. Span s0 is never weighted.
                        double SumSpanLength = 0;
                        //スパン長の総和を求める、第nスパンから末スパンの総和を求める
                        for (int i = 1; i <= LayoutList.Count - 1; i++)
                        {
                            double PartSpanLength = 0;
                            for (int j = i; j <= LayoutList.Count - 1; j++)
                            {
                                PartSpanLength += LayoutList[j].SpanLen;
                            }
                            SumSpanLength += PartSpanLength * Conds.ResultList[LayoutList[i].No].ValidTension;
                        }
                        // Shaft 1's span tension is the initial tension minus the length-weighted
                        // mean of effective tensions and minus the centrifugal tension.
                        // BeltRecommend.SumSpanLength must be nonzero, or the result becomes
                        // infinite or NaN.
                        Result.SpanTension = InitTension - SumSpanLength / BeltRecommend.SumSpanLength - Conds.CentTension;
                    }
                    else
                    {
                        // Each later shaft adds its own effective tension to the previous shaft's
                        // span tension, which StockTension carries forward.
                        Result.SpanTension = (StockTension + Conds.ResultList[Layout.No].ValidTension);
                    }
                    StockTension = Result.SpanTension;
                    Conds.ResultList[Layout.No] = Result;
                }
            }
            else
            {
                LayoutList.Reverse();
                foreach (Layout Layout in LayoutList)
                {
                    //１軸取得
                    Results Result = Conds.ResultList[Layout.No];
                    // After reversal, the highest No comes first and starts the chain.
                    if (Layout.No == LayoutList.Count)
                    {
                        // With 3 shafts the reversed list is [3, 2, 1]. At i = 2, the spans of
                        // list items 2 and 1 (shafts 1 and 2) are weighted by shaft 3's effective
                        // tension. At i = 1, shaft 1's span is weighted by shaft 2's.
                        double SumSpanLength = 0;
                        //スパン長の総和を求める、第nスパンから1スパンの総和を求める
                        for (int i = LayoutList.Count - 1; i >= 1; i--)
                        {
                            double PartSpanLength = 0;
                            for (int j = LayoutList.Count - 1; j >= LayoutList.Count - i; j--)
                            {
                                PartSpanLength += LayoutList[j].SpanLen;
                            }
                            SumSpanLength += PartSpanLength * Conds.ResultList[i + 1].ValidTension;
                        }
                        Result.SpanTension = InitTension - SumSpanLength / BeltRecommend.SumSpanLength - Conds.CentTension;
                    }
                    else
                    {
                        // Going down the reversed list, each shaft adds the effective tension of
                        // the shaft numbered one above it.
                        Result.SpanTension = (StockTension + Conds.ResultList[Layout.No + 1].ValidTension);
                    }
                    StockTension = Result.SpanTension;
                    Conds.ResultList[Layout.No] = Result;
                }
                // The reversal is undone, so BeltRecommend.LayoutList returns to its original
                // order.
                LayoutList.Reverse();
            }

            return Conds;
        }

        /// <summary>
        /// 反力都合上他の張力も変化する場合用
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <param name="Conds"></param>
        /// <param name="InitTension"></param>
        /// <param name="Rotation"></param>
        /// <returns>Conds</returns>
        public virtual Conds SpanTensionCalcWithout(BeltRecommend BeltRecommend, Conds Conds, double InitTension, int Rotation)
        {
            // The call is passed on unchanged, so this method gives exactly the SpanTensionCalc
            // result.
            return SpanTensionCalc(BeltRecommend, Conds, InitTension, Rotation);
        }

        /// <summary>
        /// おそらく水平位置調整で使う
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <param name="Conds"></param>
        /// <param name="sNo"></param>
        /// <returns>Conds</returns>
        public virtual Conds SpanTensionCalcWith(BeltRecommend BeltRecommend, Conds Conds, int sNo)
        {
            // The maximum starts at 0, so if every condition has a negative corrected tension at
            // sNo, the offset is measured from 0.
            double MaxCorrTen = 0;

            //全条件の一番大きい補正済み張力を取得
            foreach (Conds Condition in BeltRecommend.CondList)
            {
                // Every condition in BeltRecommend.CondList must have an entry for sNo.
                Results Result = Condition.ResultList[sNo];
                double CorrTen = Result.CorrectionTension;
                if (MaxCorrTen < CorrTen)
                {
                    MaxCorrTen = CorrTen;
                }
            }

            //各軸毎のシステム張力を計算
            Dictionary<int, Results> NewRets = new Dictionary<int, Results>();
            foreach (int No in Conds.ResultList.Keys)
            {
                //補正後の作用張力  + (全条件の内最大の補正後のシステム張力 - 現在条件の補正後のシステム張力)
                Results Result = Conds.ResultList[No];
                // Each shaft is raised by the gap between the largest corrected tension at sNo and
                // this condition's value there. For example, values of 80 and 100 across
                // conditions lift every shaft of the 80 condition by 20.
                Result.SpanTension = Result.CorrectionTension + (MaxCorrTen - Conds.ResultList[sNo].CorrectionTension);
                NewRets.Add(No, Result);
            }

            // The results are collected into a new dictionary, which then replaces
            // Conds.ResultList.
            Conds.ResultList = NewRets;
            return Conds;
        }

        /// <summary>
        /// 張力合わせする場合のシステム張力の算出
        /// </summary>
        /// <param name="Conds"></param>
        /// <param name="sNo"></param>
        /// <param name="Tension"></param>
        /// <returns>Conds</returns>
        public virtual Conds SpanTensionCalcWith(Conds Conds, int sNo, int Tension)
        {
            Dictionary<int, Results> RetDict = new Dictionary<int, Results>();
            foreach (int No in Conds.ResultList.Keys)
            {
                Results Res = Conds.ResultList[No];
                // The offset makes shaft sNo land exactly on Tension, and the other shafts move by
                // the same amount. For example, with a corrected tension of 70 at sNo and a
                // Tension of 100, every shaft gains 30.
                Res.SpanTension = Res.CorrectionTension + (Tension - Conds.ResultList[sNo].CorrectionTension);
                RetDict[No] = Res;
            }

            Conds.ResultList = RetDict;
            return Conds;
        }

        /// <summary>
        /// 初期張力(必要初期張力)算出
        /// </summary>
        /// <param name="bean"></param>
        /// <param name="AKWBean"></param>
        /// <param name="DesPow"></param>
        /// <param name="Velo"></param>
        /// <param name="Num"></param>
        /// <returns>計算結果</returns>
        public virtual double CalcInitTension(RibBeltBean bean, AKWBean AKWBean, double DesPow, double Velo, double Num)
        {
            // As an example, an ArcContactFact of 1 gives 500 * 1.5 = 750. With a Pd of 8, a Velo
            // of 10 and a Num of 4, that is 750 * 0.2 = 150, plus BW * 100. An ArcContactFact of 0
            // divides by zero.
            double BW = _RibBelt.BeltWeight(bean);
            //2.5Pd/(rVbZ) Pd:設計動力(kW)、r:巻き付き角補正係数)(ノーマル0.77)、V:ベルト速度(m/s)、Z:ベルト掛本数
            return (500 * ((2.5 - AKWBean.ArcContactFact) / AKWBean.ArcContactFact) * (DesPow / (Velo * Num))) + (BW * Math.Pow(Velo, 2));
        }

        /// <summary>
        /// 最大正味初期張力算出
        /// </summary>
        /// <param name="ResultList"></param>
        /// <returns>正味初期最大張力</returns>
        /// <remarks>引数にResultList渡しているけどCondは処理していない</remarks>
        public virtual double CalcMaxInitTension(Dictionary<int, Results> ResultList)
        {
            // The maximum starts at 0, so an empty dictionary or all-negative tensions return 0.
            double Ti = 0;
            //軸分の処理
            foreach (int No in ResultList.Keys)
            {
                if (Ti < ResultList[No].InitTension)
                {
                    Ti = ResultList[No].InitTension;
                }
            }
            return Ti;
        }

        /// <summary>
        /// 最大正味初期張力の算出
        /// </summary>
        /// <param name="SelMaxNum"></param>
        /// <param name="CondList"></param>
        /// <returns>最大正味初期張力</returns>
        public virtual double CalcAllMaxInitTension(int SelMaxNum, List<Conds> CondList)
        {
            double AllMaxTension = 0;
            //選定sが３より小さかったら3にする
            if (SelMaxNum < 3)
            {
                // Like CalcDesignTension, counts below 3 are treated as 3 before comparing.
                SelMaxNum = 3;
            }

            foreach (Conds Item in CondList)
            {
                Conds Cond = Item;
                if (Cond.SelectNumber < 3)
                {
                    Cond.SelectNumber = 3;
                }
                // Only conditions whose selected number equals the overall selected maximum are
                // considered. For example, with a SelMaxNum of 5 and conditions selecting 5 and 4,
                // only the first counts. If none match, 0 is returned.
                if (SelMaxNum == Cond.SelectNumber)
                {
                    if (AllMaxTension < Cond.MaxInitTension)
                    {
                        AllMaxTension = Cond.MaxInitTension;
                    }
                }
            }
            return AllMaxTension;
        }

        /// <summary>
        /// 安全率算出
        /// </summary>
        /// <param name="CorrAKW"></param>
        /// <param name="SelNb"></param>
        /// <param name="TransPower"></param>
        /// <returns>計算結果</returns>
        public virtual double CalcSafeFact(double CorrAKW, double SelNb, double TransPower)
        {
            // For example, a CorrAKW of 2 with 4 ribs and a TransPower of 5 gives 1.6. A
            // TransPower of 0 gives infinity.
            return CorrAKW * SelNb / TransPower;
        }
        #region"微振動挙動"

        /// <summary>
        /// たわみ量の算出
        /// </summary>
        /// <param name="SpanLen">スパン長</param>
        /// <returns>計算結果</returns>
        /// <remarks>張力や、モーメント荷重は無視しスパン長からたわみを算出する</remarks>
        public virtual double CalcDeflection(double SpanLen)
        {
            // The deflection is 1.6 per 100 of span. For example, a span of 500 gives 8.
            return 1.6 * SpanLen / 100;
        }

        /// <summary>
        /// 通常稼働時のたわみ荷重の算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="Y">Ｙ成分</param>
        /// <returns>計算結果</returns>
        public virtual double CalcDeflectionLoadMin(double StaticTen, double Y)
        {
            double StaticLd = 0;
            // For example, a tension of 320 with a Y of 0 gives 20. The start and restart variants
            // below scale the tension by 1.5 and 1.3 before the same division by 16.
            StaticLd = (StaticTen + Y) / 16;
            return StaticLd;
        }

        /// <summary>
        /// 起動時のたわみ荷重算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="Y">Ｙ成分</param>
        /// <returns>計算結果</returns>
        public virtual double CalcDeflectionLoadNew(double StaticTen, double Y)
        {
            double StaticLd = 0;
            // The tension is scaled by 1.5 here. With the same 320 and a Y of 0, the result is 30.
            StaticLd = (StaticTen * 1.5 + Y) / 16;
            return StaticLd;
        }

        /// <summary>
        /// 再起動時のたわみ荷重の算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="Y">Ｙ成分</param>
        /// <returns>計算結果</returns>
        public virtual double CalcDeflectionLoadRe(double StaticTen, double Y)
        {
            double StaticLd = 0;
            // The tension is scaled by 1.3 here. With the same 320 and a Y of 0, the result is 26.
            StaticLd = (StaticTen * 1.3 + Y) / 16;
            return StaticLd;
        }

        /// <summary>
        /// 通常稼働時の１次固有振動数の算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="SpanLen">スパン長</param>
        /// <param name="BeltWeight">ベルト線密度</param>
        /// <returns>計算結果</returns>
        public virtual double CalcFrequencyMin(double StaticTen, double SpanLen, double BeltWeight)
        {
            // The span is divided by 1000 before forming 1 / (2L). For example, a span of 500, a
            // tension of 100 and a BeltWeight of 0.25 give 1 × sqrt(400) = 20.
            return 1 / (2 * SpanLen / 1000) * Math.Sqrt(StaticTen / BeltWeight);
        }

        /// <summary>
        /// 起動時の１次固有振動数の算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="SpanLen">スパン長</param>
        /// <param name="BeltWeight">ベルト線密度</param>
        /// <returns>計算結果</returns>
        public virtual double CalcFrequencyNew(double StaticTen, double SpanLen, double BeltWeight)
        {
            // The tension is scaled by 1.5 under the root, so the frequency rises by sqrt(1.5)
            // over CalcFrequencyMin.
            return 1 / (2 * SpanLen / 1000) * Math.Sqrt(StaticTen * 1.5 / BeltWeight);
        }

        /// <summary>
        /// 再起動時の１次固有振動数の算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="SpanLen">スパン長</param>
        /// <param name="BeltWeight">ベルト線密度</param>
        /// <returns>計算結果</returns>
        public virtual double CalcFrequencyRe(double StaticTen, double SpanLen, double BeltWeight)
        {
            // The tension is scaled by 1.3 under the root, so the frequency rises by sqrt(1.3)
            // over CalcFrequencyMin.
            return 1 / (2 * SpanLen / 1000) * Math.Sqrt(StaticTen * 1.3 / BeltWeight);
        }

        /// <summary>
        /// 静的荷重の算出
        /// </summary>
        /// <param name="StaticTen">初期張力</param>
        /// <param name="SelNb">選定数</param>
        /// <param name="ContactAngle">接触角度</param>
        /// <returns>計算結果</returns>
        public virtual double CalcStaticLoad(double StaticTen, double SelNb, double ContactAngle)
        {
            // For example, a tension of 100 with 4 ribs where sin(|θ| / 2) is 0.5 gives 100 * 1.5
            // * 4 * 2 * 0.5 = 600.
            return StaticTen * 1.5 * SelNb * 2 * Math.Sin(Math.Abs(ContactAngle) / 2);
        }

        /// <summary>
        /// 動的荷重の算出
        /// </summary>
        /// <param name="SpanTen">スパン張力</param>
        /// <param name="SpanTen2">１つ前のスパン張力</param>
        /// <param name="SelNb">選定数</param>
        /// <param name="ContactAngle">接触角度</param>
        /// <returns>計算結果</returns>
        public virtual double CalcDynamicLoad(double SpanTen, double SpanTen2, double SelNb, double ContactAngle)
        {
            // Both neighbouring span tensions are scaled by 1.5. For example, 100 and 60 with a
            // sine of 0.5 and 4 ribs give 240 * 0.5 * 4 = 480.
            return ((SpanTen * 1.5) + (SpanTen2 * 1.5)) * Math.Sin(Math.Abs(ContactAngle) / 2) * SelNb;
        }
        #endregion

        /// <summary>
        /// 必要数計算値を選定数に丸めるメソッド
        /// </summary>
        /// <param name="DesignPower"></param>
        /// <param name="CorrAKW"></param>
        /// <returns>計算結果</returns>
        public double CalcNumberOfRib(double DesignPower, double CorrAKW)
        {
            // The unrounded ratio is returned. CalcDesignStudy applies Math.Ceiling separately, so
            // 9 / 2.5 = 3.6 becomes 4 ribs there.
            return DesignPower / CorrAKW;
        }

        /// <summary>
        /// 直線でのずれ方向を極座標へ変換し、スパン長分移動させるメソッド
        /// </summary>
        /// <param name="Adjust"></param>
        /// <param name="bean"></param>
        /// <returns>計算結果</returns>
        public Layout LinearCal(Adjustments Adjust, RibBeltBean bean)
        {
            // The first step moves the pulley by the whole length shortfall along the chosen
            // direction. For example, a target of 1000 against a current 990 starts with a step of
            // 10.
            double dblSpanLen = Adjust.FTargetLength - Adjust.CalcLength;
            // The layouts go into slots starting at 1, the 1-based form that CalcBelt expects.
            Layout[] layoutAry = new Layout[23];
            double save = 0;
            double tmpLen = 0;
            Single tmpX = 0;
            Single tmpY = 0;
            int j = 1;
            GarneLor.BeltLength BeltLength = new GarneLor.BeltLength();

            GarneLor.LinearMove LinearMove = Adjust.LinearMove;

            //初期
            for (int i = 0; i <= Adjust.LayoutListW.Count - 1; i++)
            {
                layoutAry[i + 1] = Adjust.LayoutListW[i];
            }

            //移動対象の軸座標
            tmpX = (Single)layoutAry[LinearMove.No].Xcoord;
            tmpY = (Single)layoutAry[LinearMove.No].Ycoord;

            // Each pass moves the pulley by the current step along Direction, which is converted
            // to radians, and then recomputes the belt length through Main.Calc.CalcBelt.
            do
            {
                //単位ベクトルの移動
                layoutAry[LinearMove.No].Xcoord += dblSpanLen * Math.Cos(config.ToRadian(LinearMove.Direction));
                layoutAry[LinearMove.No].Ycoord += dblSpanLen * Math.Sin(config.ToRadian(LinearMove.Direction));

                //ベルト長を計算し直す
                BeltLength = Main.Calc.CalcBelt(Adjust.LayoutListW.Count, layoutAry, bean);

                //長さ条件が異常な時の制御 100m以上の値を入力ではじこむ
                if (100000 < BeltLength.Length)
                {
                    //問題のある座標を
                    layoutAry[LinearMove.No].No = 0;
                    // A No of 0 on the returned layout is the failure marker. It is used for
                    // runaway lengths, wrong-direction matches and exhausted searches.
                    return layoutAry[LinearMove.No];
                }

                //ベルト目標長と算出ベルト長の差
                tmpLen = (Single)Adjust.FTargetLength - BeltLength.Length;

                //入力したい長さと計算結果が一致したらreturnして探索終了
                if (Math.Abs(tmpLen) < 0.005)
                {
                    //移動方向が正しければ結果を返す
                    if ((Math.Cos(config.ToRadian(LinearMove.Direction)) * ((Single)layoutAry[LinearMove.No].Xcoord - tmpX) >= 0) & (Math.Sin(config.ToRadian(LinearMove.Direction)) * ((Single)layoutAry[LinearMove.No].Ycoord - tmpY) >= 0))
                    {
                        // A match is accepted only if the net move from the start has no component
                        // against the direction, checked separately on the X and Y axes.
                        return layoutAry[LinearMove.No];
                    }
                    layoutAry[LinearMove.No].No = 0;
                    return layoutAry[LinearMove.No];
                }

                // The step is halved and reversed when the error grows, or when it shrinks but
                // changes sign. On the first pass save is 0, so the else branch always halves and
                // reverses. For example, a step of 10 becomes -5, and then 2.5 after an overshoot.
                if (Math.Abs(tmpLen) <= Math.Abs(save))
                {
                    if (tmpLen * save < 0)
                    {
                        dblSpanLen /= -2;
                    }
                }
                else
                {
                    dblSpanLen /= -2;
                }

                save = tmpLen;
                // At most 100000 trial positions are tried before the search gives up.
                j++;

            } while(j <= 100000);

            //探索を100000回行っても見つからなかったら問題のある座標を返す
            layoutAry[LinearMove.No].No = 0;
            return layoutAry[LinearMove.No];
        }
            
        /// <summary>
        /// 回転でのずれ方向を極座標へ変換し、スパン長分移動させるメソッド
        /// </summary>
        /// <param name="Adjust"></param>
        /// <param name="bean"></param>
        /// <returns>計算結果</returns>
        public Layout RotationalCal(Adjustments Adjust, RibBeltBean bean)
        {
            double dir;  //Directionの値セット用
            double dirInit;  //初期の探索角度
            double rad;  //角度(ラジアン)
            double r, x, y; //移動半径、座標
            GarneLor.BeltLength BeltLength;
            double tmpLen;
            double save; //比較用保存値
            bool flagBig;
            double magL;
            Layout[] layoutAry = new Layout[23];
            bool flagSS = false;
            int cnt; //試行回数
            int loopCnt; //探索回数
            double maxMagL;
            bool flagSP;

            // The pulley is moved on a circle of radius r around (x, y). Its angle magL, in
            // degrees, starts at 0.
            GarneLor.RotationalMove RotationalMove = Adjust.RotationalMove;
            x = RotationalMove.X;
            y = RotationalMove.Y;
            int Rotation = RotationalMove.Rotation; //0:左回転　1:右回転
            r = RotationalMove.Length;
            flagSP = false;
            cnt = 0;

            maxMagL = 0;
            flagSS = false;
            save = double.MinValue;
            flagBig = false;

            magL = 0;

            //初期
            for (int i = 0; i <= Adjust.LayoutListW.Count - 1; i++)
            {
                layoutAry[i + 1] = Adjust.LayoutListW[i];
            }
            save = double.MinValue;
            flagBig = false;

            loopCnt = 0;

            // The first angle step is 2 degrees, with a positive sign for rotation 1 and a
            // negative sign for 0. Any other value returns slot 0 of layoutAry, which the copy
            // loop never fills.
            switch (Rotation)
            {
                case 1:
                    dir = 2;
                    break;
                case 0:
                    dir = -2;
                    break;
                default:
                    RotationalMove.No = 0; //　例外
                    return layoutAry[RotationalMove.No];
            }
            // The starting step is kept, so the search can restart with it after a turning point.
            dirInit = dir;

            do
            {
                cnt += 1; //カウンタ

                // The trial angle is converted to radians and placed on the circle before the
                // length is recomputed.
                rad = config.ToRadian(magL); //単位をラジアンに
                //移動対象の軸座標
                layoutAry[RotationalMove.No].Xcoord = x + (r * Math.Cos(rad));
                layoutAry[RotationalMove.No].Ycoord = y + (r * Math.Sin(rad));

                //ベルト長を計算し直す
                BeltLength = Main.Calc.CalcBelt(Adjust.LayoutListW.Count, layoutAry, bean);
                // A Length of 0 means CalcBelt could not form the belt at this angle. The other
                // branch then handles the search when it leaves the valid region.
                if (0 != BeltLength.Length)//返り値が0以外、最大角度より小さい
                {
                    // flagSS is set only when the very first trial already gives a valid belt.
                    if (1 == cnt)
                    {
                        //ベルト長条件が正常な時点で初めて変えられなくなる
                        flagSS = true;
                    }
                    if (100000 < BeltLength.Length)//長さ条件が異常な時の制御 100m以上の値を入力ではじこむ
                    {
                        break; //ブレイク
                    }
                    tmpLen = Adjust.FTargetLength - BeltLength.Length; //ベルト目標長と算出ベルト長の差
                    // Within 0.005 of the target, the angle is stored in radMagl. Negative angles
                    // are mapped to 360 degrees minus their size in radians, so for example -30°
                    // is stored as 330°.
                    if (Math.Abs(tmpLen) < 0.005)
                    {
                        //リターン位置設定
                        radMagl = Convert.ToDouble(Interaction.IIf((Math.Sign(rad) >= 0), rad, config.ToRadian(360) - Math.Abs(rad)));
                        return layoutAry[RotationalMove.No];
                    }

                    //保存tmpLenの判定
                    if (save > double.MinValue)
                    {
                        // save starts at double.MinValue, so the first valid trial only records
                        // its error. Later trials set flagBig while the error keeps shrinking.
                        if (Math.Abs(tmpLen) <= Math.Abs(save))
                        {
                            flagBig = true;
                        }
                        else
                        {
                            //flagBigであれば
                            if (flagBig)
                            {
                                //反転
                                dir = (dir / 2) * -1;
                                // The error grew after shrinking, so the step is halved and
                                // reversed. The step sequence for 2 degrees is then -1, 0.5, -0.25
                                // and so on. maxMagL records the first turning angle.
                                flagBig = false;
                                loopCnt = 0;
                                if (maxMagL == 0)
                                {
                                    maxMagL = magL;
                                }
                            }
                        }
                    }
                    save = tmpLen; //格納

                    // When the search starts in an invalid region, the first valid trial is
                    // treated as already approaching the target, so a later growth or failure
                    // reverses the step.
                    if (false == flagSS & false == flagSP)
                    {
                        flagSP = true;
                        flagBig = true;
                    }
                }
                else if (flagBig)
                {
                    // Leaving the valid region while approaching is handled like overshooting: the
                    // angle is recorded and the step is halved and reversed.
                    if (maxMagL == 0)
                    {
                        maxMagL = magL;
                    }
                    dir = (dir / 2) * -1;
                    flagBig = false;
                    loopCnt = 0;
                }
                // The angle is kept within one full turn. A step past 360 degrees while
                // approaching reverses it, and 360 is marked as the limit.
                if (flagBig & Math.Abs(magL + dir) > 360) //最大角度を超える
                {
                    dir = (dir / 2) * -1;
                    flagBig = false;
                    loopCnt = 0;
                    maxMagL = 360;
                }
                else if (Math.Abs(magL) > 360)
                {
                    maxMagL = 360;
                }

                //探索角度最小で※まだ終了出来ないとき
                if ((Math.Abs(dir) < 0.0000001) & (Math.Abs(maxMagL) != 0))// 計算強制終了　スパン長が小さい時に計算量増えるため
                {
                    // Once the step has shrunk below 1e-7, a turning angle below 360 restarts the
                    // search from that angle with the initial step, which clears maxMagL. A limit
                    // of 360 ends the search.
                    if (Math.Abs(maxMagL) != 360)
                    {
                        //処理を戻す
                        dir = dirInit;
                        magL = maxMagL;
                        maxMagL = 0;
                        loopCnt = 0;
                        flagBig = false;
                    } 
                    //それ以上探しに行ければ抜ける
                    if (Math.Abs(maxMagL) >= 360)
                    {
                        break; //ブレイク
                    }
                }
                //次へ
                magL += dir;
                // loopCnt resets at each reversal, so the loop ends after 5000 steps without a
                // reversal or once the step falls below 1e-10.
                loopCnt += 1;
            } while (loopCnt <= 5000 && !(Math.Abs(dir) < Math.Pow(10, -10.0)));
            
            //対象の座標を入力したベルト長に収束できない場合は問題のある座標を返す
            layoutAry[RotationalMove.No].No = 0;
            // Not reaching the target within the loop returns the moved layout marked with No 0.
            return layoutAry[RotationalMove.No];
        }

        /// <summary>
        /// 左クリックでの単位ベクトルを極座標へ変換
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="RotationalMove"></param>
        /// <param name="LayoutW"></param>
        /// <returns>計算結果</returns>
        public Layout RotationalClic(Single x, Single y, GarneLor.RotationalMove RotationalMove, Layout LayoutW)
        {
            GarneLor.Layout layout = new GarneLor.Layout();

            // The base calculation works on a fresh GarneLor.Layout. Only its X and Y are copied
            // into LayoutW, so the other fields of LayoutW keep their values.
            layout = base.RotationalClic(x, y, RotationalMove, layout);
            LayoutW.Xcoord = layout.Xcoord;
            LayoutW.Ycoord = layout.Ycoord;

            return LayoutW;
        }

        #region"粗張力線"
        /// <summary>
        /// 見かけの初期張力線のライン計算
        /// </summary>
        /// <param name="Adjust"></param>
        /// <returns>計算結果</returns>
        public GarneLor.CalcTension CalcTensionLine(Adjustments Adjust)
        {
            // Only RotationalMove and one empty layout per entry of Adjust.LayoutList are passed
            // on. The base calculation gets the layout count but no layout data.
            GarneLor.Adjustments adjust = new GarneLor.Adjustments();
            adjust.RotationalMove = Adjust.RotationalMove;
            adjust.LayoutList = new List<GarneLor.Layout>();
            foreach (Layout Layout in Adjust.LayoutList)
            {
                adjust.LayoutList.Add(new GarneLor.Layout());
            }

            // This class's CalcLength field hides the base member of the same name. The arrays
            // filled by length_cal are therefore handed to the base member by reference before the
            // base calculation runs.
            base.CalcLength.X = this.CalcLength.X;
            base.CalcLength.Y = this.CalcLength.Y;
            base.CalcLength.R = this.CalcLength.R;
            base.CalcLength.ang3 = this.CalcLength.ang3;
            base.CalcLength.ContactAngle = this.CalcLength.ContactAngle;
            return base.CalcTensionLine(adjust);
        }
        #endregion

        #region"波形ばね"
        /// <summary>
        /// 波形バネの原長と調整量の計算を行う
        /// </summary>
        /// <param name="Adjust"></param>
        /// <param name="x">左下のＸ座標</param>
        /// <param name="y">左下のＹ座標</param>
        /// <returns>計算結果</returns>
        public GarneLor.CalcSpring CalcSpring(Adjustments Adjust, Single x, Single y)
        {
            // Only RotationalMove and SpringMove are copied into the base Adjustments, and the
            // other members keep their defaults.
            GarneLor.Adjustments adjust = new GarneLor.Adjustments();
            adjust.RotationalMove = Adjust.RotationalMove;
            adjust.SpringMove = Adjust.SpringMove;

            return base.CalcSpring(adjust, x, y);
        }

        /// <summary>
        /// 波形バネの原長と調整量の計算を行う
        /// </summary>
        /// <param name="Adjust"></param>
        /// <returns>計算結果</returns>
        public GarneLor.CalcSpring CalcSpring(Adjustments Adjust)
        {
            // This overload copies the same two members and calls the base overload that takes no
            // coordinates.
            GarneLor.Adjustments adjust = new GarneLor.Adjustments();
            adjust.RotationalMove = Adjust.RotationalMove;
            adjust.SpringMove = Adjust.SpringMove;

            return base.CalcSpring(adjust);
        }
        #endregion

        #region"強制排除力"
        /// <summary>
        /// 受動軸排除力ライン計算
        /// </summary>
        /// <param name="Adjust"></param>
        /// <returns>計算結果</returns>
        public GarneLor.CalcForth CalcForth(Adjustments Adjust)
        {
            // RotationalMove and SpringMove are the only inputs copied into the base calculation.
            GarneLor.Adjustments adjust = new GarneLor.Adjustments();
            adjust.RotationalMove = Adjust.RotationalMove;
            adjust.SpringMove = Adjust.SpringMove;

            return base.CalcForth(adjust);
        }

        /// <summary>
        /// テンショナ アームの長さを計算するメソッド
        /// </summary>
        /// <param name="Adjust"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <returns>計算結果</returns>
        public double CalcArmLength(Adjustments Adjust, Single x, Single y)
        {
            // Only RotationalMove is copied into the base Adjustments, and x and y are passed
            // through unchanged.
            GarneLor.Adjustments adjust = new GarneLor.Adjustments();
            adjust.RotationalMove = Adjust.RotationalMove;

            return base.CalcArmLength(adjust, x, y);
        }
        #endregion

        #region protected

        /// <summary>
        /// Layoutをコピーする
        /// </summary>
        /// <param name="LayoutList"></param>
        /// <returns>複製したコレクション</returns>
        public List<Layout> CopyLayout(List<Layout> LayoutList)
        {
            List<Layout> list = new List<Layout>();
            for (int i = 1; i <= LayoutList.Count; i++)
            {
                Layout Layout = LayoutList[i - 1];
                Layout result = Layout;
                // Layout i takes index i of the arrays from the last length_cal. That index is its
                // contact angle, converted to degrees for ArcContact, and the span and centre
                // distance to the next pulley, with the last one wrapping to the first. It must
                // follow length_cal for the same layout.
                result.ArcContact = ClassLibrary.config.ToAngle(CalcLength.ContactAngle[i]);
                result.ContactAngle = CalcLength.ContactAngle[i];
                result.SpanLen = CalcLength.spanLength[i];
                result.CenterDistance = (Single)CalcLength.cent[i];
                list.Add(result);
            }
            return list;
        }
        #endregion

        #region"警告メソッド"

        /// <summary>
        /// 使用可能な下限のプーリ径より小さい場合のメッセージを返す
        /// </summary>
        /// <returns>警告文言</returns>
        public string WarningMinPulley()
        {
            return My.Resources.ResourceMessage.MSG_053;
        }

        /// <summary>
        /// 使用可能な下限のプーリ径より小さくないかを判定
        /// 小さかった場合、メッセージを返す
        /// </summary>
        /// <param name="SpecID"></param>
        /// <param name="FormID"></param>
        /// <param name="LayoutList"></param>
        /// <returns>警告文言</returns>
        /// <remarks>一つでも小さい値がある場合は、１つの警告の表示のみ</remarks>
        public string WarningMinPulley(int SpecID, int FormID, List<Layout> LayoutList)
        {
            string Warn = "";
            // Only one message is produced, however many pulleys are too small. An empty string
            // means none is below the minimum.
            if (IsMinPulley(SpecID, FormID, LayoutList))
            {
                Warn = WarningMinPulley();
            }
            return Warn;
        }

        /// <summary>
        /// アイドラプーリの下限の径より小さくないか判定メソッド
        /// </summary>
        /// <param name="SpecID"></param>
        /// <param name="FormID"></param>
        /// <param name="LayoutList"></param>
        /// <returns>警告文言</returns>
        /// <remarks>小さい場合はアイドラプーリを使用しているのか判定しない
        /// 配置のないレイアウトは考慮の必要なし。配置のない場合は、
        /// 角度、位置は０になるため検討外になるため</remarks>
        public string WarningMinIdlerPulley(int SpecID, int FormID, List<Layout> LayoutList)
        {
            string Warn = "";
            // The minimum comes from the form data for this spec and rib form. IsMinIdlerPulley
            // checks it only against outside pulleys.
            double MinIdlerPulley = _RibBelt.get_GetForm(SpecID, FormID).MinIdlerPulley;
            if (IsMinIdlerPulley(MinIdlerPulley, LayoutList))
            {
                Warn = My.Resources.ResourceMessage.MSG_055;
                if (config.UILength == "1")
                {
                    // UILength "1" shows the stored value. Otherwise it is converted with
                    // FromLength and rounded up to two decimals, so for example 12.341 becomes
                    // "12.35".
                    Warn = Warn.Replace("$1", MinIdlerPulley.ToString());
                }
                else
                {
                    Warn = Warn.Replace("$1", ((System.Math.Ceiling(config.FromLength(MinIdlerPulley) * 100)) / 100).ToString("0.00"));
                }
                Warn = Warn.Replace("$2", config.Unit1);
            }
            return Warn;
        }

        /// <summary>
        /// 選定リブ数が計算リブ数より小さいか判定
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <param name="Nb"></param>
        /// <returns>警告文言</returns>
        public string WarningNumberBelt(BeltRecommend BeltRecommend, double Nb)
        {
            string Warn = "";

            if (IsNumberBelt(BeltRecommend, Nb))
            {
                // The warning appears when Nb is below the rounded-up calculated count from
                // CalcDesignStudy.
                Warn = My.Resources.ResourceMessage.MSG_088;
            }

            return Warn;
        }

        /// <summary>
        /// ベルトスピードがベルト限界速度を超えていないか判定
        /// </summary>
        /// <param name="SpecID"></param>
        /// <param name="FormID"></param>
        /// <param name="conds"></param>
        /// <returns>警告文言</returns>
        /// <remarks>テーブルがあるか確認</remarks>
        public string WarningBeltSpeed(int SpecID, int FormID, List<Conds> conds)
        {
            double BeltSpeed = _RibBelt.get_GetForm(SpecID, FormID).BeltSpeedLimit;
            double MaxVelocity;
            string Warn = "";

            // Enumerable.Max throws InvalidOperationException on an empty condition list.
            MaxVelocity = conds.Max(s => s.Velocity);

            if (config.UILength == "1")
            {
                // Both speeds are rounded the same way before comparing, to 2 decimals here and to
                // whole numbers otherwise. For example, 30.003 against a limit of 30.004 both
                // become 30.00, so no warning is given.
                MaxVelocity = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromVelocity(MaxVelocity), 2, MidpointRounding.AwayFromZero));
                BeltSpeed = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromVelocity(BeltSpeed), 2, MidpointRounding.AwayFromZero));
            }
            else
            {
                MaxVelocity = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromVelocity(MaxVelocity), 0, MidpointRounding.AwayFromZero));
                BeltSpeed = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromVelocity(BeltSpeed), 0, MidpointRounding.AwayFromZero));
            }

            //ベルトの限界速度未満か判断
            if (BeltSpeed < MaxVelocity)
            {
                Warn = My.Resources.ResourceMessage.MSG_060;
                if (config.UILength == "1")
                {
                    Warn = Warn.Replace("$1", (BeltSpeed).ToString("0.00"));
                    Warn = Warn.Replace("$2", "m/s");
                }
                else
                {
                    Warn = Warn.Replace("$1", (BeltSpeed).ToString("0"));
                    Warn = Warn.Replace("$2", "fpm");
                }
            }

            return Warn;
        }

        /// <summary>
        /// 論理把握初期最大張力が限界値を超えていないか判定
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <returns>警告文言</returns>
        /// <remarks>値の取得方法に関しては変更無いためUI値で取得していいのか不明。要確認事項</remarks>
        public string WarningLogicalTension(BeltRecommend BeltRecommend)
        {
            double MyTensionLimit;
            double MyTension;
            string Warn = "";

            // The limit is the converted value of 100, rounded down. The tension is rounded to 1
            // decimal for unit "N" and to 2 otherwise.
            MyTensionLimit = Math.Floor(config.FromTension(100d));
            MyTension = BeltRecommend.MaxInitTension;

            if (config.Unit3 == "N")
            {
                MyTension = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromTension(MyTension), 1, MidpointRounding.AwayFromZero));
            }
            else
            {
                MyTension = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromTension(MyTension), 2, MidpointRounding.AwayFromZero));
            }

            // For example, with a limit of 100, a tension of 100.04 rounds to 100.0 and passes,
            // while 100.06 rounds to 100.1 and triggers the warning.
            if (MyTensionLimit < MyTension)
            {//値を制限
                Warn = My.Resources.ResourceMessage.MSG_089;
                Warn = Warn.Replace("$1", (Math.Floor(config.FromTension(100d))).ToString());
                Warn = Warn.Replace("$2", config.Unit3);
            }

            return Warn;
        }
        #endregion

        #region"privateメソッド"

        /// <summary>
        /// 結果表示用の速度値を算出するメソッド
        /// </summary>
        /// <param name="value"></param>
        /// <returns>丸めた数字</returns>
        private double ViewVelocity(double value)
        {
            double Velo;
            //見せる単位によって小数点以下切り捨てが異なる
            if (config.UILength == "1")
            {
                // The rounding matches WarningBeltSpeed: 2 decimals when UILength is "1", whole
                // numbers otherwise, with midpoints away from zero.
                Velo = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromVelocity(value), 2, MidpointRounding.AwayFromZero));
            }
            else
            {
                Velo = Convert.ToDouble(ClassLibrary.Utils.Round((decimal)config.FromVelocity(value), 0, MidpointRounding.AwayFromZero));
            }
            return Velo;
        }

        /// <summary>
        /// 使用可能な下限のプーリ径より小さくないか判定
        /// </summary>
        /// <param name="SpecID"></param>
        /// <param name="FormID"></param>
        /// <param name="LayoutList"></param>
        /// <returns>下限より小さくないか</returns>
        /// <remarks>警告文を生成したかったがせず。また今後共用の可能性あり。流用しやすい方向へ</remarks>
        public bool IsMinPulley(int SpecID, int FormID, List<Layout> LayoutList)
        {
            for (int i = 0; i <= LayoutList.Count - 1; i++)
            {
                // Every layout is checked, whether inside or outside. The minimum is looked up
                // again for each entry, and an empty list returns false.
                if (LayoutList[i].PulleyDia < _RibBelt.MinPulley(SpecID, FormID))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// アイドラプーリの下限の径より小さくないか判定
        /// </summary>
        /// <param name="MinIdlerPulley"></param>
        /// <param name="LayoutList"></param>
        /// <returns>アイドラプーリの下限の径より小さくないか</returns>
        public bool IsMinIdlerPulley(double MinIdlerPulley, List<Layout> LayoutList)
        {
            for (int i = 0; i <= LayoutList.Count - 1; i++)
            {
                // Only outside pulleys are compared, so inside pulleys below this diameter never
                // raise the idler warning.
                if (LayoutList[i].InOut == (int)E_InOut.Out)
                {
                    if (LayoutList[i].PulleyDia < MinIdlerPulley)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// ベルトの巻き付き角が角度より小さくないか
        /// </summary>
        /// <param name="LayoutList"></param>
        /// <param name="angle"></param>
        /// <returns>ベルト巻き付き角が角度より小さくないか</returns>
        public bool IsContactAngle(List<Layout> LayoutList, double angle)
        {
            for (int i = 1; i <= LayoutList.Count; i++)
            {
                // The angle comes from the last length_cal, at index i for list position i - 1.
                // For example, an outside wrap of 150° gives 30, which is below an angle of 40, so
                // the method returns true.
                if ((LayoutList[i - 1].InOut == (int)E_InOut.Out) && ((180 - config.ToAngle(CalcLength.ContactAngle[i])) < angle))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// 選定リブ数が計算リブ数より小さいか判定
        /// </summary>
        /// <param name="BeltRecommend"></param>
        /// <param name="Nb"></param>
        /// <returns>選定リブ数が計算リブ数より小さいか</returns>
        /// <remarks>設計動力計算で返される選定リブ数</remarks>
        public bool IsNumberBelt(BeltRecommend BeltRecommend, double Nb)
        {
            // For example, a CalcNum of 4.2 rounds up to 5, so an Nb of 4 returns true and 5
            // returns false.
            if (Nb < Math.Ceiling(BeltRecommend.CalcNum))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        #endregion
        /// <summary>
        /// Logファイル用の文言を生成する
        /// </summary>
        /// <returns>ログ</returns>
        public string FlashLog()
        {
            StringBuilder sb = new StringBuilder();

            sb.Append("Class Calc >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            // The length dump is followed by FlashLog_Arm's text, between fixed start and end
            // marker lines.
            sb.Append(FlashLog_Length());
            sb.Append(FlashLog_Arm());
            sb.Append("Class Calc <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            return sb.ToString();
        }

        /// <summary>
        /// Logファイル用の文言を生成する
        /// </summary>
        /// <returns>ログ</returns>
        public string FlashLog_Length()
        {
            string tabChar;
            StringBuilder sb = new StringBuilder();

            //タブ文字列作成
            tabChar = "     ";

            sb.Append("CalcLength >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("長さ計算:CalcLength").Append("\r\n");
            sb.Append("軸Noの最大値 pullyNoMax:").Append(this.CalcLength.pullyNoMax.ToString()).Append("\r\n");
            sb.Append("レイアウト条件分").Append("\r\n");
            // Every slot of R is dumped, 24 after construction, including slot 0 and the
            // wrap-around copies. The other arrays must be at least as long as R.
            for (int i = 0; i <= this.CalcLength.R.Count() - 1; i++)
            {
                sb.Append(tabChar).Append("----->>").Append("\r\n");
                sb.Append(tabChar).Append("外径 R(" + i + "):").Append(this.CalcLength.R[i]).Append("\r\n");
                sb.Append(tabChar).Append("X座標 X(" + i + "):").Append(this.CalcLength.X[i]).Append("\r\n");
                sb.Append(tabChar).Append("Y座標 Y(" + i + "):").Append(this.CalcLength.Y[i]).Append("\r\n");
                sb.Append(tabChar).Append("スパン長 spanLength(" + i + "):").Append(this.CalcLength.spanLength[i]).Append("\r\n");
                sb.Append(tabChar).Append("接触角度 ContactAngle(" + i + "):").Append(this.CalcLength.ContactAngle[i]).Append("\r\n");
                sb.Append(tabChar).Append("軸間距離 cent(" + i + "):").Append(this.CalcLength.cent[i]).Append("\r\n");
                sb.Append(tabChar).Append("描画用角度 ang3(" + i + "):").Append(this.CalcLength.ang3[i]).Append("\r\n");
            }
            sb.Append("CalcLength <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            return sb.ToString();
        }
    }
}
