/*
 * Computes the pitch length and tooth count of a timing belt wrapped around a closed loop of
 * pulleys. It then searches for a position of one adjustable pulley, moved along a line or swung
 * about a pivot, that brings the belt to a target tooth count, and derives tension and spring
 * loads on a pivoting arm. CalcBelt loads a layout into the CalcLength arrays and calls
 * length_cal, and LinearCal and RotationalCal call CalcBelt repeatedly while stepping the pulley.
 * The per-pulley arrays that length_cal leaves behind are read afterwards by CopyLayout,
 * CheckContactAngle, CalcTensionLine and CalcForth. The arm angle radMagl, set by RotationalCal,
 * RotationalClic or CalcArmLength, feeds CalcSpring and SpringCheck, and CalcForth combines the
 * radTagl and radSagl that CalcTensionLine and CalcSpring store.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using ClassLibrary;

using Microsoft.VisualBasic;

using GarneLor.My.Resources;

namespace GarneLor
{
    /// <summary>
    /// Pulley data uses 1-based layout numbers: layout i (1..pullyNoMax) sits at slot i+1 of X, Y,
    /// R, pt and tim, while spanLength, cent and ang3 at index i describe the span leaving that
    /// pulley and ContactAngle[i] its wrap.
    /// </summary>
    public class Calc
    {
        //------------------------------------------------------------------------------
        // Dealチャンネルログ出力用
        //------------------------------------------------------------------------------
        private const Boolean OUTPUT_FLASH_LOG = false;


        /// <summary>
        /// Stored in radians; RotationalClic and CalcArmLength can leave it negative (between minus
        /// a quarter turn and zero), RotationalCal's success path stores it non-negative, and
        /// SpringCheck adds a full turn when it is negative.
        /// </summary>
        public double radMagl;   // アームの角度
        /// <summary>
        /// Set only by CalcTensionLine as an arccosine from the law of cosines at the pulley
        /// centre; CalcForth uses its sine.
        /// </summary>
        public double radTagl;   // アームと張力荷重の角度
        /// <summary>
        /// Set by either CalcSpring overload (fixed to a right angle in the one-argument form);
        /// CalcForth divides by its sine.
        /// </summary>
        public double radSagl;   // アームとスプリング線の角度


        /// <summary>
        /// Working geometry filled by length_cal and read by the result, check and load methods;
        /// its arrays are sized in the constructor.
        /// </summary>
        public CalcLength CalcLength;

        private const decimal ROTATION_ANGLE = 2m;

        //------------------------------------------------------------------------------
        // 初期化
        //------------------------------------------------------------------------------

        public Calc()
        {
            // Every array gets 24 slots because length_cal touches indices up to pullyNoMax + 2,
            // so slot 23 is the last usable one and at most 21 pulleys fit: with 21 pulleys, X[23]
            // receives the wrap-around copy of X[2].
            this.CalcLength.pt = new double[24];
            this.CalcLength.tim = new float[24];
            this.CalcLength.R = new double[24];
            this.CalcLength.X = new float[24];
            this.CalcLength.Y = new float[24];
            this.CalcLength.spanLength = new double[24];
            this.CalcLength.ang3 = new double[24];
            this.CalcLength.ContactAngle = new double[24];
            this.CalcLength.cent = new double[24];
        }

        //------------------------------------------------------------------------------
        // ベルト長計算
        //------------------------------------------------------------------------------
        public CalcLength length_cal(CalcLength CalcLength)
        {
            // Returns the CalcLength it was given, with lflag 0 on success or 9999 or 1111 when
            // the geometry cannot be wrapped; on a flagged return length, BeltHasu and the arrays
            // may be only partly updated, so callers check lflag first.
            try
            {
                CalcLength.lflag = 0;
                // Pads the ring at both ends so span i can always use slots i+1 and i+2: with 3
                // pulleys in slots 2..4, slot 1 mirrors slot 4 and slot 5 mirrors slot 2, so span
                // 3 runs from pulley 4 back to pulley 2.
                CalcLength.X[1] = CalcLength.X[CalcLength.pullyNoMax + 1];
                CalcLength.Y[1] = CalcLength.Y[CalcLength.pullyNoMax + 1];
                CalcLength.R[1] = CalcLength.R[CalcLength.pullyNoMax + 1];
                CalcLength.X[CalcLength.pullyNoMax + 2] = CalcLength.X[2];
                CalcLength.Y[CalcLength.pullyNoMax + 2] = CalcLength.Y[2];
                CalcLength.R[CalcLength.pullyNoMax + 2] = CalcLength.R[2];

                CalcLength.length = 0;
                //------------------------------------------------------------------------------
                double dblXsa;
                double dblTan;
                float dblDia;
                int i;
                float dblTheta180 = 0;
                double dblSp;

                dblSp = 0;
                CalcLength.BeltHasu = 0;


                // First pass: for each span i, from the pulley in slot i+1 to the one in slot i+2,
                // compute the centre distance, the tangent length and the leaving angle ang3[i].
                for (i = 1; i <= CalcLength.pullyNoMax; i++)
                {
                    CalcLength.cent[i] = Math.Sqrt((CalcLength.X[i + 2] - CalcLength.X[i + 1]) * (CalcLength.X[i + 2] - CalcLength.X[i + 1]) + (CalcLength.Y[i + 2] - CalcLength.Y[i + 1]) * (CalcLength.Y[i + 2] - CalcLength.Y[i + 1]));
                    // Because a backside pulley stores R negated, a front-to-back pair turns this
                    // difference into a sum of magnitudes, and the same formulas then give the
                    // crossing tangent.
                    dblDia = (float)(CalcLength.R[i + 2] - CalcLength.R[i + 1]);

                    // Add 20110228
                    // 軸間距離がプーリー外径の差と等しくなる場合、計算式の平方根部がバイナリ系エラー
                    if (1 - Math.Pow(dblDia / CalcLength.cent[i] / 2, 2) <= 0)
                    {
                        // Reached when half of |dblDia| is at least the centre distance, e.g. cent
                        // 10 with R values 20 apart gives 1 - 1 = 0, and the square root below
                        // would then be of zero or a negative number.
                        CalcLength.lflag = 9999;

                        return CalcLength;
                    }

                    // Tangent length by Pythagoras: cent 100 and dblDia 60 give sqrt(10000 - 900),
                    // about 95.39.
                    CalcLength.spanLength[i] = Math.Sqrt(CalcLength.cent[i] * CalcLength.cent[i] - dblDia * dblDia / 4);
                    if (CalcLength.spanLength[i] == 0)
                    {
                        // Replaces an exact zero so the next line divides by a small positive
                        // number instead of zero.
                        CalcLength.spanLength[i] = 0.00001D;
                    }
                    // dblXsa is the tilt of the tangent away from the centre line caused by the
                    // difference in R; it is zero when both R values are equal.
                    dblXsa = Math.Atan(dblDia / 2 / CalcLength.spanLength[i]);

                    // dblTan is the direction of the centre line measured via Atan(dx/dy); equal Y
                    // values would divide by zero, so that case takes plus or minus config.pai/2
                    // by the sign of dx.
                    if (CalcLength.Y[i + 2] == CalcLength.Y[i + 1])
                    {
                        dblTan = Math.Sign(CalcLength.X[i + 2] - CalcLength.X[i + 1]) * config.pai / 2;
                        CalcLength.ang3[i] = config.pai / 2 + dblXsa - dblTan;
                    }
                    else
                    {
                        dblTan = Math.Atan((CalcLength.X[i + 2] - CalcLength.X[i + 1]) / (CalcLength.Y[i + 2] - CalcLength.Y[i + 1]));
                        // Atan covers only a half turn, so a centre line heading toward smaller Y
                        // gets config.pai added to point the opposite way.
                        if (CalcLength.Y[i + 2] - CalcLength.Y[i + 1] < 0)
                        {
                            dblTan = dblTan + config.pai;
                        }
                    }
                    // ang3[i] combines the quarter turn, the tilt and the centre-line direction;
                    // CalcTensionLine later reads ang3[rot-1] and ang3[rot] as the entering and
                    // leaving directions at pulley rot.
                    CalcLength.ang3[i] = config.pai / 2 + dblXsa - dblTan;
                    dblSp = dblSp + CalcLength.spanLength[i];

                }

                // Copying the last span's angle into slot 0 lets the next pass use ang3[i-1] for
                // the span entering the first pulley.
                CalcLength.ang3[0] = CalcLength.ang3[CalcLength.pullyNoMax];

                // Second pass: the wrap on the pulley in slot i+1 is the turn from its entering
                // span ang3[i-1] to its leaving span ang3[i], and the sign of R reverses that turn
                // for backside pulleys.
                for (i = 1; i <= CalcLength.pullyNoMax; i++)
                {
                    CalcLength.ContactAngle[i] = Math.Sign(CalcLength.R[i + 1]) * (CalcLength.ang3[(i - 1)] - CalcLength.ang3[i]);
                    // A wrap of exactly zero is flagged 9999 instead of being counted as a pulley
                    // the belt only touches.
                    if (CalcLength.ContactAngle[i] == 0)
                    {
                        CalcLength.lflag = 9999;

                        return CalcLength;
                    }
                    // Shifts the wrap by one full turn when it falls below zero or above a full
                    // turn, e.g. -1 becomes 2*config.pai - 1.
                    if (CalcLength.ContactAngle[i] < 0)
                    {
                        CalcLength.ContactAngle[i] = CalcLength.ContactAngle[i] + 2 * config.pai;
                    }
                    if (CalcLength.ContactAngle[i] > 2 * config.pai)
                    {
                        CalcLength.ContactAngle[i] = CalcLength.ContactAngle[i] - 2 * config.pai;
                    }
                    if (CalcLength.R[i + 1] >= 0 & CalcLength.ContactAngle[i] < 0)
                    {
                        CalcLength.lflag = 1111;
                        return CalcLength;
                    }
                    // Adds the tangent of span i plus the arc on this pulley, using half of |R| as
                    // the arc radius: R 100 with a wrap of 3 adds 150 beyond the span.
                    CalcLength.length = CalcLength.length + CalcLength.spanLength[i] + Math.Abs(CalcLength.R[i + 1]) * CalcLength.ContactAngle[i] / 2;
                    // Sums the signed wraps in degrees; a backside pulley subtracts its wrap, so a
                    // loop that closes properly nets one turn.
                    dblTheta180 = (float)(dblTheta180 + 180 * System.Math.Sign(CalcLength.R[i + 1]) * CalcLength.ContactAngle[i] / config.pai);
                    dblDia = (float)(CalcLength.R[i + 2] - CalcLength.R[i + 1]);
                    // Tooth count is span length over belt pitch PitchB plus arc length over
                    // pulley pitch PitchP, e.g. span 95.39 with PitchB 5 and arc 150 with PitchP 5
                    // add about 19.08 + 30 = 49.08.
                    CalcLength.BeltHasu = CalcLength.BeltHasu + Math.Sqrt(System.Math.Pow(CalcLength.cent[i], 2) - System.Math.Pow(dblDia, 2) / 4) / CalcLength.PitchB + Math.Abs(CalcLength.R[i + 1]) / 2 * CalcLength.ContactAngle[i] / CalcLength.PitchP;
                }
                // A total outside 358 to 362 degrees means the wraps do not add up to one loop
                // around the pulleys, so the result is flagged 1111.
                if (dblTheta180 > 362 | dblTheta180 < 358)
                {
                    CalcLength.lflag = 1111;

                    return CalcLength;
                }
                // Third pass: pt becomes the tooth count implied by R (R times config.pai over
                // PitchP) and tim the teeth in mesh over the wrap; these overwrite the Teeth
                // values CalcBelt loaded into pt.
                for (i = 1; i <= CalcLength.pullyNoMax; i++)
                {
                    checked { CalcLength.pt[i + 1] = CalcLength.R[i + 1] * config.pai / CalcLength.PitchP; }
                    checked { CalcLength.tim[i + 1] = (float)(CalcLength.R[i + 1] / 2 * CalcLength.ContactAngle[i] / CalcLength.PitchP); }
                    // For TypeID 0 a backside pulley gets no tooth count and a tiny nonzero mesh
                    // count instead of the negative values the formulas would give.
                    if (CalcLength.TypeID == 0 & CalcLength.R[i + 1] < 0)
                    {
                        CalcLength.pt[i + 1] = 0;
                        CalcLength.tim[i + 1] = (float)(0.0000000001D);
                    }
                }

                return CalcLength;
            }
            finally
            {
            }
        }

        //------------------------------------------------------------------------------
        // ベルト長計算実行
        //------------------------------------------------------------------------------
        public BeltLength CalcBelt(int TypeID, Profile profile, int count, Layout[] LayoutList)
        {
            // Loads LayoutList[1..count] into Main.Calc.CalcLength and runs length_cal;
            // LayoutList[0] is never read, matching how LinearCal and RotationalCal fill their
            // arrays from slot 1.
            try
            {
                BeltLength CalcRtn = new BeltLength();
                BeltLength CalcRtnErr = new BeltLength();
                var pl = Main.Calc.CalcLength;
                int i;

                pl.TypeID   = TypeID;          //  1 : ダブル, 0: シングル

                pl.PitchP   = profile.PitchP;
                pl.PitchB   = profile.PitchB;                        
                
                // Layout i goes to slot i+1, leaving slot 1 and slot count+2 for the wrap-around
                // copies length_cal makes.
                for (i = 1; i <= count; i++)
                {
                    pl.pt[i + 1] = LayoutList[i].Teeth;
                    // InOut 0 keeps Pitch as a positive R; any other InOut stores it negated,
                    // which is how length_cal recognises a backside pulley.
                    if (LayoutList[i].InOut == 0)
                    {
                        pl.R[i + 1] = LayoutList[i].Pitch;
                    }
                    else
                    {
                        pl.R[i + 1] = LayoutList[i].Pitch * -1;
                    }
                    pl.X[i + 1] = (float)LayoutList[i].Xcoord;
                    pl.Y[i + 1] = (float)LayoutList[i].Ycoord;

                }

                // The loop leaves i at count+1, so pullyNoMax equals count.
                pl.pullyNoMax = i - 1;

                //ベルト長計算
                pl = Main.Calc.length_cal(pl);

                // On any length_cal flag the flag is cleared and a freshly constructed BeltLength
                // is returned; RotationalCal treats a Length of 0 as this failure.
                if (pl.lflag != 0)
                {
                    pl.lflag = 0;
                    return CalcRtnErr;
                }              

                // One mesh count per layout, in layout order.
                CalcRtn.tim = new List<float>();
                for (i = 1; i <= pl.pullyNoMax; i++)
                {
                    CalcRtn.tim.Add(pl.tim[i + 1]);
                }

                // Teeth carries the fractional count BeltHasu, which LinearCal and RotationalCal
                // compare with TargetTeeth.
                CalcRtn.Teeth = (float)pl.BeltHasu;
                CalcRtn.Length = (float)pl.length;
                return CalcRtn;
            }
            finally
            {

            }
        }

        //------------------------------------------------------------------------------
        // 直線移動計算
        //------------------------------------------------------------------------------
        public Layout LinearCal(Adjustments Adjust, List<Layout> LayoutList, ref Profile Profile)
        {
            // The first step equals the tooth shortfall, applied as a distance along the move
            // direction: TargetTeeth 100 and CalcTeeth 98 give a first move of 2.
            double dblDelta = Adjust.TargetTeeth - Adjust.CalcTeeth;
            double dblCheckenc = 0;
            Layout[] pls;
            BeltLength CalcRtn;
            LinearMove wl;
            int k;

            double dblDaBefor = 0;

            k = 0;
            wl = Adjust.LinearMove;
            // Slots 1..count receive the working layouts, matching CalcBelt's 1-based indexing; 23
            // slots hold at most 22 layouts.
            pls = new Layout[23];

            //初期値コピー
            for (k = 0; k <= (Adjust.LayoutListW.Count - 1); k++)
            {
                pls[(k + 1)] = Adjust.LayoutListW[k];
            }

            // The starting position is kept so the converged result can be checked against the
            // move direction.
            float x1 = (float)pls[wl.No].Xcoord;
            float y1 = (float)pls[wl.No].Ycoord;

            int ri = 1;
            // Each pass moves pulley wl.No by dblDelta along Direction, converted from degrees
            // through config.pai/180, and recomputes the belt.
            do
            {
                pls[wl.No].Xcoord = pls[wl.No].Xcoord + dblDelta * System.Math.Cos(wl.Direction / 180D * config.pai);
                pls[wl.No].Ycoord = pls[wl.No].Ycoord + dblDelta * System.Math.Sin(wl.Direction / 180D * config.pai);
                CalcRtn = Main.Calc.CalcBelt(Main.Input.TypeID, Profile, LayoutList.Count, pls);
                // A length over 100000 is treated as a failed layout; the pulley comes back with
                // No set to 0, the failure marker every exit of this method uses.
                if (100000 < CalcRtn.Length)
                {
                    pls[wl.No].No = 0;
                    return pls[wl.No];
                }

                dblCheckenc = Adjust.TargetTeeth - CalcRtn.Teeth;
                // Converged once the residual tooth count is under 1e-8.
                if (Math.Abs(dblCheckenc) < 0.00000001)
                {
                    // The result is accepted only if the net displacement has no component against
                    // Direction on either axis; a solution reached by moving backwards is returned
                    // with No 0.
                    if (System.Math.Cos(wl.Direction / 180d * config.pai) * ((float)pls[wl.No].Xcoord - x1) >= 0 & System.Math.Sin(wl.Direction / 180d * config.pai) * ((float)pls[wl.No].Ycoord - y1) >= 0)
                    {
                        return pls[wl.No];
                    }

                    pls[wl.No].No = 0;
                    return pls[wl.No];
                }

                // The step is kept while the residual shrinks without changing sign, and reversed
                // and halved when it changes sign or grows. Since dblDaBefor starts at 0, the
                // first pass always reverses: a first move of +2 is followed by a move of -1.
                if (Math.Abs(dblCheckenc) <= Math.Abs(dblDaBefor))
                {
                    if (dblCheckenc * dblDaBefor < 0)
                    {
                        dblDelta = -dblDelta / 2;
                    }
                }
                else
                {
                    dblDelta = -dblDelta / 2;
                }

                dblDaBefor = dblCheckenc;

                k++;
                ri++;
            } while (ri <= 100000);

            // 100000 passes without converging also return No 0.
            pls[wl.No].No = 0;

            return pls[wl.No];
        }

        //------------------------------------------------------------------------------
        // 回転移動計算
        //------------------------------------------------------------------------------
        public Layout RotationalCal(Adjustments Adjust, List<Layout> LayoutList, ref Profile Profile)
        {
            // rot_ch is the angle step in degrees and aOld the current swing angle, starting at 0.
            double rot_ch; //回転角度の調整値
            double aOld = 0; //前回計算時の回転角度、最近値チェック用
            BeltLength CalcRtn;
            // Rotation settings come from Main.Adjust, while the layouts and TargetTeeth come from
            // the Adjust argument.
            RotationalMove wc = Main.Adjust.RotationalMove;

            // nLeag holds the angle where the first reversal happened, or 360 once the swing has
            // run past a full turn; 0 means not yet set.
            double nLeag = 0; //計算した結果のレンジ記録

            // 回転方向
            int r = wc.Rotation;
            // ピッチライン接円径
            double l = wc.Length;

            // 回転中心
            double x = wc.X;
            double y = wc.Y;

            // 計算値前回値保持
            bool bBeforCalc = false;
            // bFirstSw lets the forced arming of bSw, used when the first position failed, happen
            // only once.
            bool bFirstSw = false;
            double eps = 0;
            // aMaxCheck holds the previous residual; double.MinValue marks that none has been
            // recorded yet.
            double aMaxCheck = double.MinValue;


            //保持用配列用意
            Layout[] pls;
            pls = new Layout[23];


            //初期値コピー
            for (int i = 0; i <= (Adjust.LayoutListW.Count - 1); i++)
            {
                // Slots 1..count receive the working layouts, matching CalcBelt's 1-based
                // indexing.
                pls[i + 1] = Adjust.LayoutListW[i];
            }

            // 符号反転記録
            bool bSw = false;

            int loopcount = 0;

            // 回転方向
            switch (r)
            {
                // 時計回り
                case 1:
                    // Rotation 1 steps +2 degrees per pass and 0 steps -2; any other value ends
                    // the search before any position is tried.
                    rot_ch = 2;
                    break;
                case 0:
                    // 反時計回り
                    rot_ch = -2;
                    break;
                default:
                    wc.No = 0;
                    return pls[wc.No];
            }
            // rot_chw keeps the initial step so a restart from nLeag resumes at full size.
            double rot_chw = rot_ch;

            // wi counts passes since the last reversal; the loop gives up after 5000 of them.
            int wi = 0;

            double rad;

            // 試行ベルト長計算
            do
            {
                loopcount++;

                // 回転角度から軸位置を算出
                rad = config.ToRadian(aOld);
                // Places the moving pulley on the circle of radius l about (x, y) at angle aOld.
                pls[wc.No].Xcoord = x + l * System.Math.Cos(rad);
                pls[wc.No].Ycoord = y + l * System.Math.Sin(rad);


                //ベルト長計算
                CalcRtn = Main.Calc.CalcBelt(Main.Input.TypeID, Profile, LayoutList.Count, pls);


                //計算チェック
                if (CalcRtn.Length == 0)
                {
                    //符号切り替え、角度切り替え
                    if (bSw)
                    {
                        // A failed layout after the residual had been shrinking is handled like an
                        // overshoot: the step is reversed and halved and the angle remembered.
                        if (nLeag == 0)
                        {
                            nLeag = aOld;
                        }
                        rot_ch = rot_ch / 2 * -1;
                        bSw = false;
                        wi = 0;
                    }
                }
                else
                {
                    // bBeforCalc records that the very first position gave a valid belt.
                    if (loopcount == 1)
                    {
                        bBeforCalc = true;
                    }

                    //子プーリの回転不可になったのでブレイク
                    if (100000 < CalcRtn.Length)
                    {
                        // Breaking out falls through to the failure return with No 0.
                        break;
                    }


                    eps = Adjust.TargetTeeth - CalcRtn.Teeth;

                    // On convergence rad is stored in radMagl as a non-negative angle, so a rad of
                    // -0.5 becomes ToRadian(360) - 0.5.
                    if (Math.Abs(eps) < 0.00000001)
                    {
                        this.radMagl = (Math.Sign(rad) >= 0 ? 
                            rad : (config.ToRadian(360) - Math.Abs(rad)));
                        return pls[wc.No];
                    }

                    // 前回計算値をチェックして符号反転
                    if (aMaxCheck > double.MinValue)
                    {
                        // bSw is set while the residual is no larger than the previous one; once
                        // it grows after that, the step is reversed and halved. Halving from 2
                        // degrees takes 25 reversals to fall below 1e-7.
                        if ((Math.Abs(eps) <= Math.Abs(aMaxCheck)))
                        {
                            bSw = true;
                        }
                        else if (bSw)
                        {
                            rot_ch = rot_ch / 2 * -1;
                            bSw = false;
                            wi = 0;
                            if (nLeag == 0)
                            {
                                nLeag = aOld;
                            }
                        }
                    }
                    aMaxCheck = eps;

                    // If the first position failed, the first valid residual arms bSw at once, so
                    // the next growth or failure reverses the step.
                    if (!bBeforCalc & !bFirstSw)
                    {
                        bSw = true;
                        bFirstSw = true;
                    }
                }

                // A step that would carry an armed search past 360 degrees either way is reversed
                // and halved, and nLeag is set to 360, which later ends the search.
                if (bSw && Math.Abs(aOld + rot_ch) > 360)
                {
                    rot_ch = rot_ch / 2 * -1;
                    bSw = false;
                    wi = 0;
                    nLeag = 360;
                }
                else if (Math.Abs(aOld) > 360)
                {
                    // 範囲外
                    nLeag = 360;
                }

                // 120自動化のためのキリの良いところで抜ける
                if (Math.Abs(rot_ch) < 0.0000001 & Math.Abs(nLeag) != 0)
                {
                    // Once the step is below 1e-7 without a hit, a recorded reversal angle
                    // restarts the search from there with the original step to look for another
                    // solution, while a recorded 360 breaks out instead.
                    if (Math.Abs(nLeag) != 360)
                    {
                        rot_ch = rot_chw;
                        aOld = nLeag;
                        nLeag = 0;
                        wi = 0;
                        bSw = false;
                    }
                    if (Math.Abs(nLeag) >= 360)
                    {
                        break;
                    }
                }


                //前回の角度記録
                aOld = aOld + rot_ch;
                wi++;
            } while (wi <= 5000 && !(Math.Abs(rot_ch) < System.Math.Pow((double)10, (double)-10)));


            //計算できなかったとき
            pls[wc.No].No = 0;
            // Leaving the loop by a break, after 5000 passes or with a step under 1e-10 returns
            // the pulley with No 0.
            return pls[wc.No];

        }

        // 角度計算
        public Layout RotationalClic(float x, float y, RotationalMove RotationalMove, Layout LayoutW)
        {

            // ピッチライン接円径
            float Length = (float)RotationalMove.Length;

            // Snaps LayoutW onto the circle of radius RotationalMove.Length about
            // (RotationalMove.X, RotationalMove.Y) in the direction of (x, y), and stores that
            // direction in radMagl.
            float radMagl = 0;
            float dblplsZur = 0;

            // 最後の計算位置
            float xsa = (float)RotationalMove.X;
            float ysa = (float)RotationalMove.Y;


            // 回転角度
            if ((x - xsa) == 0)
            {

                // A point straight above the centre gives a quarter turn; a point straight below,
                // or the centre itself, gives three quarters, which avoids the division by zero.
                if (ysa < y)
                {
                    LayoutW.Ycoord = (float)(ysa + Length);
                    this.radMagl = 90D * config.pai / 180D;

                }
                else
                {
                    LayoutW.Ycoord = (float)(ysa - Length);
                    this.radMagl = 270D * config.pai / 180D;
                }

                LayoutW.Xcoord = (float)xsa;

            }
            else
            {
                // Atan of the slope spans only a half turn, so points left of the centre get
                // config.pai added: (-1, -1) relative gives Atan(1) plus config.pai, and (-1, 1)
                // gives Atan(-1) plus config.pai, while (1, -1) stays negative.
                dblplsZur = (y - ysa) / (x - xsa);
                radMagl = (float)System.Math.Atan(dblplsZur);

                if (dblplsZur > 0 & (y - ysa < 0))
                {
                    radMagl = (float)(config.pai + radMagl);
                }
                if (dblplsZur < 0 & y - ysa > 0)
                {
                    radMagl = (float)(config.pai + radMagl);
                }
                // A point directly left at the same height has slope 0 and would otherwise keep
                // angle 0.
                if (dblplsZur == 0 & y - ysa == 0 & x < xsa)
                {
                    radMagl = (float)(config.pai);
                }

                LayoutW.Xcoord = xsa + Length * System.Math.Cos(radMagl);
                LayoutW.Ycoord = ysa + Length * System.Math.Sin(radMagl);
                this.radMagl = radMagl;

            }

            return LayoutW;
        }

        //------------------------------------------------------------------------------
        // 張力線角度計算 (バネ)
        //------------------------------------------------------------------------------
        public CalcTension CalcTensionLine(Adjustments Adjust)
        {
            // 回転角度
            int rot = Adjust.RotationalMove.No;
            // Finds the direction of the belt load on pulley rot from its entering and leaving
            // spans, marks (qx, qy) at distance Length from that pulley's centre along it, and
            // sets radTagl to the angle at the pulley centre between the line to the pivot (xsa,
            // ysa) and that direction. It reads the CalcLength arrays from the last length_cal,
            // slot rot+1 for the pulley and ang3[rot-1], ang3[rot] for its spans.
            float xsa = (float)Adjust.RotationalMove.X;
            float ysa = (float)Adjust.RotationalMove.Y;
            // ピッチライン接円径
            double Length = Adjust.RotationalMove.Length;
            CalcTension cr;
            //軸位置
            double angzax;
            double angzay;

            //中間x
            double angzaw = CalcLength.X[rot + 1];
            //中間y
            double angzaz = CalcLength.Y[rot + 1];
            //中間x1
            angzax = angzaw - CalcLength.R[rot + 1] / 2 * System.Math.Sin(CalcLength.ang3[(rot - 1)]);
            //中間y1
            double angzaz1 = angzaz - CalcLength.R[rot + 1] / 2 * System.Math.Cos(CalcLength.ang3[(rot - 1)]);
            //中間x2
            angzay = angzaw - CalcLength.R[rot + 1] / 2 * System.Math.Sin(CalcLength.ang3[rot]);
            //中間y2
            double angzea1 = angzaz - CalcLength.R[rot + 1] / 2 * System.Math.Cos(CalcLength.ang3[rot]);

            //線分1
            float angmax1;
            // (angzax, angzaz1) and (angzay, angzea1) lie half of R from the centre in the two
            // span directions; angmax1 and angmax2 are the slopes from the centre to them, with a
            // zero run divided by 1e-8 instead so the slope stays finite.
            if ((angzax - angzaw) != 0)
            {
                angmax1 = (float)((angzaz1 - angzaz) / (angzax - angzaw));
            }
            else
            {
                angmax1 = (float)((angzaz1 - angzaz) / 0.00000001);
            }
            //線分2
            float angmax2;
            if ((angzay - angzaw) != 0)
            {
                angmax2 = (float)((angzea1 - angzaz) / (angzay - angzaw));
            }
            else
            {
                angmax2 = (float)((angzea1 - angzaz) / 0.00000001);
            }

            //中心線
            float anzax;
            float anzax2;
            float anzay;
            float anzay2;

            float angextX1 = 0, angextY1;
            bool flg = true;

            // For a wrap short of config.pai by more than 0.002, the lines through the two points
            // perpendicular to those slopes are intersected by solving -x/m1 + x1/m1 + y1 = -x/m2
            // + x2/m2 + y2 for x, and the intersection is reflected through the pulley centre.
            if (CalcLength.ContactAngle[rot] < config.pai - 0.002 & angmax1 != angmax2)
            {
                anzax = (float)((angzaz1 - angzea1 + (angzax / angmax1 - angzay / angmax2)) / (1 / angmax1 - 1 / angmax2));
                anzay = (float)(-1 / angmax1 * (anzax - angzax) + angzaz1);
                anzax2 = (float)(angzaw - (anzax - angzaw));
                anzay2 = (float)(angzaz - (anzay - angzaz));
            }
            else if (CalcLength.ContactAngle[rot] > config.pai + 0.002 & angmax1 != angmax2)
            {
                // For a wrap beyond config.pai by more than 0.002 the intersection is used as it
                // is, without reflection.
                anzax2 = (float)((angzaz1 - angzea1 + (angzax / angmax1 - angzay / angmax2)) / (1 / angmax1 - 1 / angmax2));
                anzay2 = (float)(-1 / angmax1 * (anzax2 - angzax) + angzaz1);
            }
            else
            {
                //カバー用　ここから
                float defX = this.CalcLength.X[rot];
                // When the wrap is within 0.002 of config.pai or the slopes match, the lines are
                // nearly parallel, so a reference level angextX1 is used instead: the largest Y
                // plus half |R| over slots 2 to LayoutList.Count + 1, raised to ysa if that is
                // larger.
                double maxR = Math.Abs(CalcLength.R[2]);
                angextX1 = (float)(this.CalcLength.Y[2] + (maxR / 2));
                // 最大半径
                for (int j = 3; j <= Adjust.LayoutList.Count + 1; j++)
                {
                    maxR = Math.Abs(CalcLength.R[j]);
                    if ((this.CalcLength.Y[j] + (maxR / 2)) > angextX1)
                    {
                        angextX1 = (float)(this.CalcLength.Y[j] + (maxR / 2));
                    }
                }
                float defSax = (float)ysa;
                if (defSax > angextX1)
                {
                    angextX1 = defSax;
                }

                angextY1 = this.CalcLength.Y[rot] - angextX1;
                angextY1 = -angextY1;
                anzax2 = (float)(defX - CalcLength.R[rot] / 2 * System.Math.Sin(CalcLength.ang3[(rot - 1)]));
                anzay2 = (float)(angextY1 - CalcLength.R[rot] / 2 * System.Math.Cos(CalcLength.ang3[(rot - 1)]));
                anzax2 = (float)(anzax2 - (angzax - angzaw));
                anzay2 = (float)(anzay2 - (angzaz1 - angzaz));
                // flg false makes the A2 step below measure from angextX1 rather than from the
                // pulley centre.
                flg = false;
                //カバー用　ここまで
            }

            // A1 and A2 give the direction from the pulley centre to (anzax2, anzay2), with the Y
            // difference taken as centre minus point.
            double A1 = anzax2 - angzaw;
            double A2 = angzaz - anzay2;
            double aritrad;

            if (!flg)
            {
                anzay2 = angextX1 - anzay2;
                A2 = anzay2 - angzaz;
            }


            aritrad = System.Math.Sqrt(System.Math.Pow(A1, 2) + System.Math.Pow(A2, 2));



            //軸2中心と張力荷重のなす角
            double madrad;
            // Atan spans only a half turn, so a negative A1 adds config.pai; an A1 of exactly 0
            // gives an infinite ratio whose Atan is a quarter turn of matching sign.
            madrad = System.Math.Atan(A2 / A1);
            if (A1 < 0)
            {
                madrad = config.pai + madrad;
            }

            //軸2中心と力点中心の距離
            Double mala;
            // mala is the pivot-to-pulley distance, malb the pulley-to-(qx, qy) distance and maua
            // the pivot-to-(qx, qy) distance, so the law of cosines below gives the cosine of the
            // angle at the pulley centre.
            mala = System.Math.Sqrt(System.Math.Pow(xsa - angzaw, 2) + System.Math.Pow(ysa - angzaz, 2));

            double mst;
            // 軸2中心
            anzax2 = (float)(CalcLength.X[rot + 1] + Length * System.Math.Cos(madrad));
            anzay2 = (float)(CalcLength.Y[rot + 1] + Length * System.Math.Sin(madrad));
            Double malb;
            malb = System.Math.Sqrt(System.Math.Pow(angzaw - anzax2, 2) + System.Math.Pow(angzaz - anzay2, 2));

            Double maua;
            maua = System.Math.Sqrt(System.Math.Pow(xsa - anzax2, 2) + System.Math.Pow(ysa - anzay2, 2));
            double madcos;
            madcos = (System.Math.Pow(mala, 2) + System.Math.Pow(malb, 2) - System.Math.Pow(maua, 2)) / (2 * mala * malb);

            // Atan(-c / Sqrt(1 - c*c)) + 2*Atan(1) is the arccosine of c, 2*Atan(1) being a
            // quarter turn: c 0.5 gives -30 degrees plus 90, that is 60. A c of exactly 1 or -1
            // still works through an infinite ratio, but a c pushed past 1 by rounding gives NaN.
            radTagl = System.Math.Atan(-madcos / System.Math.Sqrt(-madcos * madcos + 1)) + 2 * System.Math.Atan(1);
            mst = (System.Math.Atan(-madcos / System.Math.Sqrt(-madcos * madcos + 1)) + 2 * System.Math.Atan(1)) * 180 / config.pai;


            // degTension is the same angle in degrees.
            cr.degTension = mst;
            cr.qx = anzax2;
            cr.qy = anzay2;
            return cr;
        }

        //------------------------------------------------------------------------------
        // スプリング線角度計算
        //------------------------------------------------------------------------------
        public CalcSpring CalcSpring(Adjustments Adjust, float x, float y)
        {
            // 回転角度
            int rot = Adjust.RotationalMove.No;
            // The attach point lies at SpringMove.Length from the pivot along radMagl and the
            // spring's far end at (x, y); the law of cosines on pivot, attach point and far end
            // gives radSagl, the angle at the attach point between the arm and the spring, in the
            // same arccosine form as CalcTensionLine.
            float xsa = (float)Adjust.RotationalMove.X;
            float ysa = (float)Adjust.RotationalMove.Y;
            float tx = Adjust.SpringMove.Tensionx;
            float ty = Adjust.SpringMove.Tensiony;

            // ピッチライン接円径
            double Length = Adjust.RotationalMove.Length;
            double Lengthz = Adjust.SpringMove.Length;
            CalcSpring sprRtn;
            // 軸中心
            float angzax = (float)(xsa + Lengthz * System.Math.Cos(radMagl));
            float angzay = (float)(ysa + Lengthz * System.Math.Sin(radMagl));
            Double mada;
            mada = System.Math.Sqrt(System.Math.Pow((double)(xsa - angzax), 2) + System.Math.Pow((double)(ysa - angzay), 2));
            double malb;
            malb = System.Math.Sqrt(System.Math.Pow((double)(x - angzax), 2) + System.Math.Pow((double)(y - angzay), 2));

            Double maua;
            maua = System.Math.Sqrt(System.Math.Pow((double)(xsa - x), 2) + System.Math.Pow((double)(ysa - y), 2));
            double madcos;
            madcos = (System.Math.Pow(mada, 2) + System.Math.Pow(malb, 2) - System.Math.Pow(maua, 2)) / (2 * mada * malb);
            radSagl = System.Math.Atan(-madcos / System.Math.Sqrt(-madcos * madcos + 1)) + 2 * System.Math.Atan(1);
            Double mst;
            mst = (System.Math.Atan(-madcos / System.Math.Sqrt(-madcos * madcos + 1)) + 2 * System.Math.Atan(1)) * 180 / config.pai;
            // When SpringCheck puts the far end and the tension point (Tensionx, Tensiony) on the
            // same side of the arm, 180 is added to the reported degree; radSagl itself is left
            // unchanged.
            if (SpringCheck(xsa, ysa, x, y, tx, ty) > 0)
            {
                mst = mst + 180;
            }


            // sx0, sy0 is the attach point and sx1, sy1 the given far end.
            sprRtn.sx1 = x;
            sprRtn.sy1 = y;
            sprRtn.sx0 = angzax;
            sprRtn.sy0 = angzay;
            sprRtn.degSpring = mst;

            return sprRtn;
        }

        //------------------------------------------------------------------------------
        // スプリング線角度計算(バネ)
        //------------------------------------------------------------------------------
        public CalcSpring CalcSpring(Adjustments Adjust)
        {
            // 回転角度
            int rot = Adjust.RotationalMove.No;
            // Builds a spring line at a right angle to the arm from the attach point at
            // SpringMove.Length along radMagl, 1000 times that length long, so radSagl is a
            // quarter turn and the degree is a fixed 90.
            float xsa = (float)Adjust.RotationalMove.X;
            float ysa = (float)Adjust.RotationalMove.Y;
            // ピッチライン接円径
            double Length = Adjust.RotationalMove.Length;
            CalcSpring sprRtn = new CalcSpring();
            // 軸中心
            float angzax;
            float angzay;
            Double lent = Adjust.SpringMove.Length;

            angzax = (float)(xsa + lent * System.Math.Cos(radMagl));
            angzay = (float)(ysa + lent * System.Math.Sin(radMagl));

            //直角に立てるとき
            radSagl = 90D * config.pai / 180D;
            Double mst = 90;
            sprRtn.sx1 = (float)(angzax + lent * (float)1000 * System.Math.Cos(radMagl + radSagl));
            sprRtn.sy1 = (float)(angzay + lent * (float)1000 * System.Math.Sin(radMagl + radSagl));
            float tx = sprRtn.sx1;
            float ty = sprRtn.sy1;
            float tensionx = Adjust.SpringMove.Tensionx;
            float tensiony = Adjust.SpringMove.Tensiony;
            // Length is reused to hold the SpringCheck result; a positive value, meaning the trial
            // end is on the same side of the arm as the tension point, moves the end to the other
            // side.
            Length = SpringCheck(xsa, ysa, tx, ty, tensionx, tensiony);

            if (Length > 0)
            {
                sprRtn.sx1 = (float)(angzax - (float)1000 * lent * System.Math.Cos(radMagl + radSagl));
                sprRtn.sy1 = (float)(angzay - (float)1000 * lent * System.Math.Sin(radMagl + radSagl));
            }


            sprRtn.sx0 = angzax;
            sprRtn.sy0 = angzay;
            sprRtn.degSpring = mst;

            return sprRtn;
        }

        //------------------------------------------------------------------------------
        // 荷重の計算
        //------------------------------------------------------------------------------
        public CalcForth CalcForth(Adjustments Adjust)
        {
            // TensionForth is the resultant of two span tensions pw meeting over the wrap
            // ContactAngle[z], 2*pw*sin(angle/2); SpringForth balances moments about the pivot,
            // TensionForth*cl*sin(radTagl) = SpringForth*s0l*sin(radSagl). TensionForth 100, cl
            // 50, sin(radTagl) 1, s0l 100 and sin(radSagl) 0.5 give SpringForth 100. It relies on
            // CalcTensionLine and a CalcSpring overload having set both angles.
            CalcForth cR = new CalcForth();
            // パワー
            double pw = Adjust.SpringMove.Tension;
            // 回転角度
            int z = Adjust.RotationalMove.No;
            // ピッチライン接円径
            double cl = Adjust.RotationalMove.Length;
            // 力点距離
            double s0l = Adjust.SpringMove.Length;
            // 張力荷重計算
            cR.TensionForth = 2 * pw * System.Math.Sin(CalcLength.ContactAngle[z] / 2);
            // スプリング荷重計算
            cR.SpringForth = (cR.TensionForth * cl * System.Math.Sin(radTagl)) / (s0l * System.Math.Sin(radSagl));

            return cR;

        }

        //------------------------------------------------------------------------------
        // バネ位置の判定
        //------------------------------------------------------------------------------
        public double SpringCheck(float armx, float army, float x, float y, float qx, float qy)
        {
            // Returns a value whose sign tells whether (x, y) and (qx, qy) lie on the same side of
            // the line through the pivot (armx, army) at angle radMagl: positive for the same
            // side, negative for opposite sides.
            double suu = 0;
            double q;

            //中心間距離
            double length1 = Math.Sqrt(System.Math.Pow(armx - x, 2) + System.Math.Pow(army - y, 2));
            q = Math.Sqrt(System.Math.Pow(armx - qx, 2) + System.Math.Pow(army - qy, 2));

            double red1;

            double redr2;
            // A negative arm angle is moved up a full turn so red1 is taken from an angle between
            // 0 and a full turn.
            if (radMagl < 0)
            {
                redr2 = 2 * ClassLibrary.config.pai + radMagl;
            }
            else { redr2 = radMagl; }

            //反時計回りへ変化させて数値を反時計回りとして扱う
            red1 = ClassLibrary.config.pai / 2 - redr2;

            double AA, Ayaw;
            //アーム中央
            AA = Math.Atan((y - army) / (x - armx));
            //回転中心とバネ取り付け部中央点の角度
            Ayaw = Math.Atan((qy - army) / (qx - armx));

            // These branches move AA into the 0 to full-turn range by quadrant: a point at (-1,
            // -1) from the pivot gives Atan(1) plus config.pai, and one at (1, -1) gives Atan(-1)
            // plus two config.pai. Ayaw is treated the same way below.
            if ((AA > 0) && ((y - army) < 0))
            {
                AA = ClassLibrary.config.pai + AA;
            }

            if (AA < 0)
            {
                if ((y - army) > 0)
                {
                    AA = ClassLibrary.config.pai + AA;
                }
                else
                {
                    AA = 2 * ClassLibrary.config.pai + AA;
                }
            }

            if ((Ayaw > 0) && ((qy - army) < 0))
            {
                Ayaw = ClassLibrary.config.pai + Ayaw;
            }

            if (Ayaw < 0)
            {
                if ((qy - army) > 0)
                {
                    Ayaw = ClassLibrary.config.pai + Ayaw;
                }
                else
                {
                    Ayaw = 2 * ClassLibrary.config.pai + Ayaw;
                }
            }

            // With red1 = config.pai/2 minus the arm angle, cos(angle + red1) equals minus the
            // sine of the point's angle measured from the arm, so the product of the two signed
            // offsets, each scaled by its distance, is positive only when both points are on the
            // same side.
            suu = length1 * Math.Cos(AA + red1) * (q * Math.Cos(Ayaw + red1));

            return suu;

        }


        //------------------------------------------------------------------------------
        // アーム長取得
        //------------------------------------------------------------------------------
        // 回転中心から軸の距離を計算
        public double CalcArmLength(Adjustments Adjust, float x, float y)
        {
            // Returns the distance from the pivot to (x, y) and also stores the pivot-to-point
            // direction in radMagl, using the same quadrant rules as RotationalClic.
            float xsa = (float)Adjust.RotationalMove.X;
            float ysa = (float)Adjust.RotationalMove.Y;
            // 回転角度
            float radMagl = 0;
            float Len = 0;
            double dSL = 0; //長さ

            // 回転角度
            if ((x - xsa) == 0)
            {
                if (ysa < y)
                {
                    this.radMagl = 90D * config.pai / 180D;
                }
                else
                {
                    this.radMagl = 270D * config.pai / 180D;
                }
            }
            else
            {
                Len = (y - ysa) / (x - xsa);
                radMagl = (float)System.Math.Atan(Len);
                if ((Len > 0 & (y - ysa) < 0))
                {
                    radMagl = (float)(config.pai + radMagl);
                }
                if ((Len < 0 & (y - ysa) > 0))
                {
                    radMagl = (float)(config.pai + radMagl);
                }

                if ((Len == 0 & (y - ysa) == 0 & x < xsa))
                {
                    radMagl = (float)(config.pai);
                }
                this.radMagl = radMagl;
            }



            // Convert.ToDecimal keeps at most seven significant digits of a float, so the
            // differences are taken on those rounded values before converting back for the square
            // root.
            decimal decx = Convert.ToDecimal(x) - Convert.ToDecimal(xsa);
            decimal decy = Convert.ToDecimal(y) - Convert.ToDecimal(ysa);
            dSL = Math.Sqrt(System.Math.Pow(Convert.ToDouble(decx), 2) + System.Math.Pow(Convert.ToDouble(decy), 2));

            return dSL;
        }

        // ===============================================
        // レイアウト情報のコピー
        // 引数   LayoutList  コピー元
        //
        // 戻り値 レイアウトのリスト　コピー先
        // ===============================================

        public List<Layout> CopyLayout(List<Layout> LayoutList)
        {
            // Builds the result list in layout order: list item i-1 takes its wrap from
            // ContactAngle[i], its mesh count from tim[i+1], and its span and centre distance from
            // index i, the span leaving that pulley.
            List<Layout> PlsCopy = new List<Layout>();

            for (int i = 1; i <= LayoutList.Count; i++)
            {
                Layout plsold = (Layout)LayoutList[i - 1];
                Layout pls = plsold;
                // 180/config.pai converts the wrap to degrees, so a stored wrap equal to
                // config.pai gives 180.
                pls.ArcContact = this.CalcLength.ContactAngle[i] * 180 / config.pai;
                pls.Meshing = this.CalcLength.tim[i+1];
                pls.SpanLen = this.CalcLength.spanLength[i];
                pls.CenterDistance = (float)this.CalcLength.cent[i];

                PlsCopy.Add(pls);

            }


            return PlsCopy;

        }

        //------------------------------------------------------------------------------
        // 設計画面   警告メッセージ出力
        //------------------------------------------------------------------------------
        public string CheckBelt(Input Inputc)
        {
            // Returns an empty string when neither check finds anything; otherwise the
            // small-diameter message, then a line break and the contact-angle message, and that
            // line break is added even when the contact message is the only one. TypeID is read
            // from Main.Input, not from Inputc.
            string strRtn = "";
            string strRtnTemp;

            // 小径失効チェック
            strRtnTemp = CheckMiniPitch(Main.Input.TypeID, Inputc.SpecID, Inputc.ProfileID, Inputc.GetLayoutList());
            if (strRtnTemp.Length > 0)
            {
                strRtn = strRtnTemp;
            }

            // 接触角度チェック(シングルの場合のみチェック)
            if (Main.Input.TypeID == 0)
            {
                strRtnTemp = CheckContactAngle(Inputc.SpecID, Inputc.ProfileID, Inputc.GetLayoutList());
                if (strRtnTemp.Length > 0)
                {
                    strRtn = strRtn + "\r\n" + strRtnTemp;
                }
            }

            return strRtn;

        }

        //------------------------------------------------------------------------------
        // 背面プーリの最小径チェック
        //------------------------------------------------------------------------------
        public string CheckMiniPitch(int TypeID, int SpecID, int ProfileID, List<Layout> LayoutList)
        {
            // Returns the message for the first backside pulley (InOut 1) below the minimum size,
            // or an empty string; later offenders are not reported.
            string errmsg = "";
            double mindia;
            double mindia2;
            double pitchP;
            TimingBelt belt;

            // For TypeID 0 the limit is compared with each pulley's OutSide; otherwise with its
            // Pitch.
            if (TypeID == 0)
            {
                // One spec held in Main takes fixed limits per ProfileID; the other specs derive
                // the limit from the profile.
                if (SpecID == Main.MegaTorqueEP.SpecID)
                {
                    //MegaTorqueEPの場合
                    if (ProfileID == 1)
                    {
                        mindia2 = 85;
                    }
                    else
                    {
                        mindia2 = 190;
                    }
                }
                else
                {
                    belt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
                    mindia = belt.GetProfile(ProfileID).MinDia;
                    pitchP = belt.GetProfile(ProfileID).PitchP;
                    // MinDia*PitchP/config.pai inverts length_cal's pt = R*config.pai/PitchP, so
                    // MinDia is scaled like a tooth count; this branch adds a factor of 1.2 that
                    // the other branch does not.
                    mindia2 = mindia * 1.2 * pitchP / config.pai;
                }

                for (int i = 0; i <= LayoutList.Count - 1; i++)
                {
                    if (LayoutList[i].InOut == 1 && mindia2 > LayoutList[i].OutSide)
                    {
                        errmsg = ResourceMessage.MSG_033;
                        // $1 is the limit after FromLength, rounded up to two decimals: 12.341
                        // becomes 1235/100 = 12.35; $2 is the unit label.
                        errmsg = errmsg.Replace("$1", (Math.Ceiling(ClassLibrary.config.FromLength(mindia2) * 100) / 100).ToString("0.00"));
                        errmsg = errmsg.Replace("$2", ClassLibrary.config.Unit1);
                        return errmsg;
                    }
                }
            }
            else
            {
                TimingBelt DoubleBelt;

                DoubleBelt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
                mindia2 = DoubleBelt.GetProfile(ProfileID).MinDia;
                pitchP = DoubleBelt.GetProfile(ProfileID).PitchP;
                mindia = mindia2 * pitchP / config.pai;

                for (int i = 0; i <= LayoutList.Count - 1; i++)
                {
                    if (LayoutList[i].InOut == 1 && mindia > LayoutList[i].Pitch)
                    {
                        errmsg = ResourceMessage.MSG_033;
                        errmsg = errmsg.Replace("$1", (Math.Ceiling(ClassLibrary.config.FromLength(mindia) * 100) / 100).ToString("0.00"));
                        errmsg = errmsg.Replace("$2", ClassLibrary.config.Unit1);
                        return errmsg;
                    }
                }
            }

            return errmsg;
        }


        //------------------------------------------------------------------------------
        // シングルのみ接触角のチェック
        // 引数   SpecID 
        //        ProfileID
        //        LayoutList ::レイアウトのリスト
        //
        // 戻り値 警告メッセージ
        //------------------------------------------------------------------------------
        public string CheckContactAngle(int SpecID, int ProfileID, List<Layout> LayoutList)
        {
            // Each backside pulley whose wrap in degrees, subtracted from 180, falls below
            // ErrAngle sets the message, and the loop continues. With ErrAngle 140 a wrap of 50
            // degrees gives 130 and warns, while 40 gives 140 and does not.
            string errmsg = "";

            double ErrAngle = 0;
            // SpecID 6, or SpecID 8 with ProfileID 1, uses 160 and so warns on any backside wrap
            // over 20 degrees; all others warn over 40.
            if (SpecID == 6)
            {
                ErrAngle = 160;
            }else if (SpecID == 8 && ProfileID == 1)
            {
                ErrAngle = 160;
            }
            else
            {
                ErrAngle = 140;
            }

            for(int i = 1; i <= LayoutList.Count; i++)
            {
                if(LayoutList[i-1].InOut == 1 &&
                    (180 - this.CalcLength.ContactAngle[i] * 180 / config.pai < ErrAngle ))
                {
                    errmsg = ResourceMessage.MSG_034;
                    errmsg = errmsg.Replace("$1",
                        Microsoft.VisualBasic.CompilerServices.Conversions.ToString(ErrAngle));
                    //中止しない
                }
            }

            return errmsg;
        }

        //------------------------------------------------------------------------------
        // ベルト速度チェック処理
        //------------------------------------------------------------------------------
        public string CheckBeltSpeed(int SpecID, int ProfileID, List<Conds> conds)
        {
            // Returns a warning when the highest Velocity in conds exceeds the profile's
            // BeltSpeedLimit; a limit of 0 or less skips the check and returns an empty string.
            double beltSpeedLimit;
            string errmsg = "";

            var belt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
            var profile = belt.GetProfile(ProfileID);
            
            if (profile.BeltSpeedLimit > 0)
            {
                //仕様最大値取得
                var max = (double)conds.Max(s => s.Velocity);

                // Both values go through FromVelocity and the same rounding before comparing: with
                // UILength "1" to two decimals and labelled m/s, so 10.004 against a limit of
                // 10.00 both become 10.00 and give no warning; otherwise to whole numbers and
                // labelled fpm.
                if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ClassLibrary.config.UILength, "1", false) == 0)
                {
                    max = (double)ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromVelocity(max), 2, MidpointRounding.AwayFromZero);
                    beltSpeedLimit = (double)ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromVelocity(profile.BeltSpeedLimit), 2, MidpointRounding.AwayFromZero);
                }
                else
                {
                    max = (double)ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromVelocity(max), 0, MidpointRounding.AwayFromZero);
                    beltSpeedLimit = (double)ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromVelocity(profile.BeltSpeedLimit), 0, MidpointRounding.AwayFromZero);
                }

                //仕様最大値が定義した最大値を超えている場合
                if (max > beltSpeedLimit)
                {
                    errmsg = ResourceMessage.MSG_114;
                    if (Microsoft.VisualBasic.CompilerServices.Operators.CompareString(ClassLibrary.config.UILength, "1", false) == 0)
                    {
                        errmsg = errmsg.Replace("$1", beltSpeedLimit.ToString("0.00")).Replace("$2", "m/s");

                    }
                    else
                    {
                        errmsg = errmsg.Replace("$1", beltSpeedLimit.ToString("0")).Replace("$2", "fpm");
                    }
                }
            }
            
            return errmsg;
        }

        //**********************************************************************
        //* Dealチャンネルのログ出力
        //**********************************************************************
        public string FlashLog()
        {
            // Joins the CalcLength dump and the arm-angle dump between start and end markers, each
            // line ended with CRLF.
            string strTab;
            StringBuilder strlogdat;
            strlogdat = new StringBuilder();
            strTab = "     ";


            //メインロジック
            StringBuilder sb = strlogdat;
            sb.Append("Class Calc >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append(FlashLog_Length());
            sb.Append(FlashLog_Arm());
            sb.Append("Class Calc <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            sb = null;
            return strlogdat.ToString();
        }

        //-------------------------------------
        // 長さ計算の内容の出力
        //-------------------------------------
        public string FlashLog_Length()
        {
            // Dumps the scalar fields and, for every slot from 0 to R.Count()-1, each per-pulley
            // array, so the other arrays must be at least as long as R, as the constructor's equal
            // sizes of 24 make them.
            string strTab;
            StringBuilder strlogdat;
            strlogdat = new StringBuilder();
            strTab = "     ";

            //長さ計算関連
            StringBuilder sb = strlogdat;
            sb.Append("CalcLength >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("長さ計算:CalcLength").Append("\r\n");
            CalcLength clCalcLength = this.CalcLength;
            sb.Append("軸Noの最大値 pullyNoMax:").Append(clCalcLength.pullyNoMax.ToString()).Append("\r\n");
            sb.Append("タイプ(0:シングル 1:ダブル) TypeID:").Append(clCalcLength.TypeID.ToString()).Append("\r\n");

            sb.Append("レイアウト条件分").Append("\r\n");
            int si;

            for (si = 0; si <= (clCalcLength.R.Count() - 1); si++)
            {
                sb.Append(strTab).Append("----->>").Append("\r\n");
                sb.Append(strTab).Append("外径 R(" + si.ToString() + "):").Append(clCalcLength.R[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("X座標 X(" + si.ToString() + "):").Append(clCalcLength.X[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("Y座標 Y(" + si.ToString() + "):").Append(clCalcLength.Y[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("スパン長 spanLength(" + si.ToString() + "):").Append(clCalcLength.spanLength[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("接触角度 ContactAngle(" + si.ToString() + "):").Append(clCalcLength.ContactAngle[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("軸間距離 cent(" + si.ToString() + "):").Append(clCalcLength.cent[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("描画用角度 ang3(" + si.ToString() + "):").Append(clCalcLength.ang3[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("プーリ歯数 pt(" + si.ToString() + "):").Append(clCalcLength.pt[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("プーリ噛み合い歯数 tim(" + si.ToString() + "):").Append(clCalcLength.tim[si].ToString()).Append("\r\n");
                sb.Append(strTab).Append("<<-----").Append("\r\n");
            }

            sb.Append("プーリ歯ピッチ PitchP:").Append(clCalcLength.PitchP.ToString()).Append("\r\n");
            sb.Append("ベルト歯ピッチ PitchB:").Append(clCalcLength.PitchB.ToString()).Append("\r\n");
            sb.Append("ベルト長 length:").Append(clCalcLength.length.ToString()).Append("\r\n");
            sb.Append("ベルト歯数 BeltHasu:").Append(clCalcLength.BeltHasu.ToString()).Append("\r\n");
            sb.Append("長さ計算チェック lflag:").Append(clCalcLength.lflag.ToString()).Append("\r\n");
            sb.Append("CalcLength <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            sb = null;

            return strlogdat.ToString();
        }

        //-------------------------------------
        // アームの角度の内容の出力
        //-------------------------------------
        public string FlashLog_Arm()
        {
            // Prints the three angle fields in radians as last stored, whichever method set them.
            string strTab;
            StringBuilder strlogdat;
            strlogdat = new StringBuilder();
            strTab = "     ";

            //角度計算
            StringBuilder sb = strlogdat;
            sb.Append("CalcArm >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("アームの角度 radMagl:").Append(radMagl.ToString()).Append("\r\n");
            sb.Append("アームと張力荷重の角度 radTagl:").Append(radTagl.ToString()).Append("\r\n");
            sb.Append("アームとスプリング線の角度 radSagl:").Append(radSagl.ToString()).Append("\r\n");
            sb.Append("CalcArm <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            sb = null;


            return strlogdat.ToString();
        }

        //-------------------------------------
        // 荷重計算(引続き計算)の内容の出力
        //-------------------------------------
        public string FlashLog_CalcForth(CalcForth CalcRtn)
        {
            // Formats the CalcForth result passed in; nothing here reads the instance's state.
            string strTab;
            StringBuilder strlogdat;
            strlogdat = new StringBuilder();
            strTab = "     ";


            //接触角度
            StringBuilder sb = strlogdat;
            sb.Append("CalcForth >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("張力荷重 TensionForth:").Append(CalcRtn.TensionForth.ToString()).Append("\r\n");
            sb.Append("バネ荷重 SpringForth:").Append(CalcRtn.SpringForth.ToString()).Append("\r\n");
            sb.Append("CalcForth <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            sb = null;


            return strlogdat.ToString();
        }

        //-------------------------------------
        // 張力荷重計算の内容の出力
        //-------------------------------------
        public string FlashLog_CalcTension(CalcTension CalcRtn)
        {
            // Formats a CalcTension result as CalcTensionLine fills it: the angle in degrees and
            // the point (qx, qy).
            string strTab;
            StringBuilder strlogdat;
            strlogdat = new StringBuilder();
            strTab = "     ";

            //接触角度
            StringBuilder sb = strlogdat;
            sb.Append("CalcTension >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("張力荷重角度 degTension:").Append(CalcRtn.degTension.ToString()).Append("\r\n");
            sb.Append("張力荷重線X座標 qx:").Append(CalcRtn.qx.ToString()).Append("\r\n");
            sb.Append("張力荷重線Y座標 qy:").Append(CalcRtn.qy.ToString()).Append("\r\n");
            sb.Append("CalcTension <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            sb = null;


            return strlogdat.ToString();
        }

        //-------------------------------------
        // スプリング線計算の内容の出力
        //-------------------------------------
        public string FlashLog_CalcSpring(CalcSpring CalcRtn)
        {
            // Formats a CalcSpring result as the line from (sx0, sy0) to (sx1, sy1) with its
            // degree.
            string strTab;
            StringBuilder strlogdat;
            strlogdat = new StringBuilder();
            strTab = "     ";


            //接触角度
            StringBuilder sb = strlogdat;
            sb.Append("CalcSpring >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("スプリング荷重角度 degSpring:").Append(CalcRtn.degSpring.ToString()).Append("\r\n");
            sb.Append("スプリング荷重線X座標(開始) sx0:").Append(CalcRtn.sx0.ToString()).Append("\r\n");
            sb.Append("スプリング荷重線Y座標(開始) sy0:").Append(CalcRtn.sy0.ToString()).Append("\r\n");
            sb.Append("スプリング荷重線X座標(終点) sx1:").Append(CalcRtn.sx1.ToString()).Append("\r\n");
            sb.Append("スプリング荷重線Y座標(終点) sy1:").Append(CalcRtn.sy1.ToString()).Append("\r\n");
            sb.Append("CalcSpring <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            sb = null;


            return strlogdat.ToString();
        }
    }
}
