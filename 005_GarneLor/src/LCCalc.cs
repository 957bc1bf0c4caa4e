/*
 * Finds pulley positions that give a belt a target tooth count. CalcBelt loads the layouts into
 * the base class's CalcLength work object, runs length_cal and returns length, tooth count and one
 * tim value per pulley, or an empty result when length_cal sets lflag. LinearCal slides one pulley
 * along a fixed direction and RotationalCal swings one pulley around a centre point; both call
 * CalcBelt for each trial position and shrink and reverse their step until the tooth count
 * matches. Both read Main.LCInput.TypeID, and most failure paths return the moved layout with No
 * set to 0.
 */
using System;
using System.Collections.Generic;
using ClassLibrary;


namespace GarneLor
{

    public class LCCalc : Calc
    {
        #region "回転度合い"
        private static readonly decimal ROTATION_ANGLE = new decimal(2);
        #endregion
        #region "生成／破棄"
        public LCCalc() : base()
        {
        }
        #endregion
        #region "ベルト計算"
        /// <summary>
        /// layoutList is read from index 1 to count, so slot 0 is unused, and entry i goes into
        /// slot i+1 of the CalcLength arrays. Inside pulleys (InOut 0) get a positive R and outside
        /// ones a negative R.
        /// </summary>
        public BeltLength CalcBelt(int typeID, Profile profile, int count, Layout[] layoutList)
        {
            BeltLength rtn = new BeltLength();

            CalcLength wkLen = this.CalcLength;
            wkLen.TypeID = typeID;
            wkLen.PitchP = profile.PitchP;
            wkLen.PitchB = profile.PitchB;

            for (int i = 1; i <= count; i++)
            {
                wkLen.pt[i + 1] = layoutList[i].Teeth;

                if (layoutList[i].InOut == 0)
                {
                    wkLen.R[i + 1] = layoutList[i].Pitch;
                }
                else
                {
                    wkLen.R[i + 1] = (layoutList[i].Pitch * -1);
                }
                wkLen.X[i + 1] = (float)layoutList[i].Xcoord;
                wkLen.Y[i + 1] = (float)layoutList[i].Ycoord;
            }
            wkLen.pullyNoMax = count;
            
            wkLen = length_cal(wkLen); 

            // A nonzero lflag marks a failed length calculation; it is cleared so the shared
            // CalcLength starts clean on the next call, and a new, empty BeltLength is returned
            // instead of results.
            if (wkLen.lflag != 0)
            {
                wkLen.lflag = 0; //lflagを戻す
                return new BeltLength();
            }

            rtn.tim = new List<float>();
            for (int i = 1; i <= wkLen.pullyNoMax; i++)
            {
                rtn.tim.Add(wkLen.tim[i + 1]);
            }
            rtn.Length = (float)wkLen.length;
            rtn.Teeth = (float)wkLen.BeltHasu;
            
            return rtn;
        }
        #endregion
        #region "軸送り"

        /// <summary>
        /// Moves pulley objLinearMove.No of the working copy along Direction degrees, starting with
        /// a step equal to the tooth shortfall TargetTeeth minus CalcTeeth. The step is halved and
        /// reversed whenever the error grows or changes sign, for at most 100000 iterations.
        /// </summary>
        public Layout LinearCal(Adjustments adjust, List<Layout> layoutList, ref Profile profile)
        {
            BeltLength Lbelt;
            double dblDelta = adjust.TargetTeeth - adjust.CalcTeeth;
            double dblUp = 0;
            Layout[] wkLayoutList = new Layout[23];
            LinearMove objLinearMove;
            int idxPuly = 0;
            double dblUp_1 = 0;
            float fltSaveX;
            float fltSaveY;
            int L = 0;

            objLinearMove = adjust.LinearMove;

            for (int i = 0; i <= adjust.LayoutListW.Count - 1; i++)
            {
                wkLayoutList[i + 1] = adjust.LayoutListW[i];
            }

            // The start position, used at the end to reject a match that lies behind the start in
            // the chosen direction.
            fltSaveX = (float)wkLayoutList[objLinearMove.No].Xcoord;
            fltSaveY = (float)wkLayoutList[objLinearMove.No].Ycoord;

            L = 1;
            do
            {
                //座標更新
                wkLayoutList[objLinearMove.No].Xcoord = wkLayoutList[objLinearMove.No].Xcoord + dblDelta * (Math.Cos(objLinearMove.Direction / 180d * config.pai));
                wkLayoutList[objLinearMove.No].Ycoord = wkLayoutList[objLinearMove.No].Ycoord + dblDelta * (Math.Sin(objLinearMove.Direction / 180d * config.pai));

                //ベルト長さ算出
                Lbelt = CalcBelt(Main.LCInput.TypeID, profile, layoutList.Count, wkLayoutList);
                // A length over 100000 ends the search as failed.
                if (100000d < Lbelt.Length)
                {
                    wkLayoutList[objLinearMove.No].No = 0;
                    return wkLayoutList[objLinearMove.No];
                }

                dblUp = adjust.TargetTeeth - Lbelt.Teeth;

                if (Math.Abs(dblUp) < 0.00000001)
                {
                    // Accepts only when the net displacement on each axis has the same sign as the
                    // direction's cosine or sine, or is zero, so the pulley moved forward along
                    // Direction.
                    if (((Math.Cos(objLinearMove.Direction / 180d * config.pai) * ((float)(wkLayoutList[objLinearMove.No].Xcoord) - fltSaveX) >= 0d) & (Math.Sin(objLinearMove.Direction / 180d * config.pai) * ((float)(wkLayoutList[objLinearMove.No].Ycoord) - fltSaveY) >= 0d)))
                    {
                        return wkLayoutList[objLinearMove.No];
                    }
                    else
                    {
                        wkLayoutList[objLinearMove.No].No = 0;
                        return wkLayoutList[objLinearMove.No];
                    }
                }


                // On the first pass dblUp_1 is 0, so the step is always reversed and halved after
                // the first move: a starting step of 4 becomes -2.
                if (Math.Abs(dblUp) <= Math.Abs(dblUp_1))
                {
                    if (dblUp * dblUp_1 < 0)
                    {
                        dblDelta = -dblDelta / 2;
                    }
                }
                else
                {
                    dblDelta = -dblDelta / 2;
                }

                dblUp_1 = dblUp;
                idxPuly = idxPuly + 1;

                L = L + 1;
            }
            while (L <= 100000);

            wkLayoutList[objLinearMove.No].No = 0;
            return wkLayoutList[objLinearMove.No];
        }
        #endregion
        #region "軸回転"
        /// <summary>
        /// Places pulley RotationalMove.No on a circle of radius Length around (X, Y) at dblDelta
        /// degrees, starting at 0 and stepping 2 degrees for Rotation 1 or -2 for Rotation 0; any
        /// other Rotation ends at once with slot 0. The move comes from
        /// Main.LCAdjust.RotationalMove, while adjust supplies the layouts and TargetTeeth.
        /// </summary>
        public Layout RotationalCal(Adjustments adjust, List<Layout> layoutList, ref Profile profile)
        {
            double arc;
            double dblStepAngle;
            double fadd;
            double lngrem;
            double lngIdx;
            double dblTargetAngle;
            BeltLength Lbelt;
            double dblLeng;
            double dblChk;
            double dblChk_1;
            bool blnChk;
            double dblStepAngle2;
            bool blnChkB;
            Layout[] wkLayoutList;
            double dblDelta;
            bool blnFirst = false;
            int intConv = 0;
            double dblStepAngle_1 = 0;

            //転写する構造体の設定
            RotationalMove objRotationalMove = Main.LCAdjust.RotationalMove;
            int wk = objRotationalMove.Rotation;
            fadd = objRotationalMove.Length;
            lngrem = objRotationalMove.X;
            lngIdx = objRotationalMove.Y;
            blnChkB = false;
            dblTargetAngle = 0;
            blnFirst = false;
            dblDelta = 0;


            wkLayoutList = new Layout[23];

            for (int i = 0; i <= adjust.LayoutListW.Count - 1; i++)
            {
                wkLayoutList[i + 1] = adjust.LayoutListW[i];
            }

            //判定用 
            dblChk_1 = Double.MinValue;
            // dblChk_1, just set to Double.MinValue, means "no previous error yet"; any real error
            // compares greater.
            blnChk = false;
            intConv = 0;
            //回転させる方向で回転度合の決定 
            if (wk == 1)
            {
                dblStepAngle = 2;
            }
            else if (wk == 0)
            {
                dblStepAngle = -2;
            }
            else
            {
                objRotationalMove.No = 0;
                return wkLayoutList[objRotationalMove.No];
            }
            dblStepAngle2 = dblStepAngle;

            do
            {
                //座標更新
                dblTargetAngle = dblTargetAngle + 1;
                arc = config.ToRadian(dblDelta);
                wkLayoutList[objRotationalMove.No].Xcoord = lngrem + fadd * Math.Cos(arc);
                wkLayoutList[objRotationalMove.No].Ycoord = lngIdx + fadd * Math.Sin(arc);
                
                Lbelt = CalcBelt(Main.LCInput.TypeID, profile, layoutList.Count, wkLayoutList);

                // A Length of 0 means CalcBelt found no valid belt at this angle.
                if (Lbelt.Length != 0)
                {
                    if (dblTargetAngle == 1)
                    {
                        blnFirst = true;
                    }

                    if (100000 < Lbelt.Length)
                    {
                        break; 
                    }

                    dblLeng = adjust.TargetTeeth - Lbelt.Teeth;
                    dblChk = dblLeng;

                    if (Math.Abs(dblLeng) < 0.00000001)
                    {
                        // A negative arc is stored as config.ToRadian(360) minus its magnitude, so
                        // radMagl is never negative.
                        radMagl = (Math.Sign(arc) >= 0) ? arc : (config.ToRadian(360) - Math.Abs(arc));
                        return wkLayoutList[objRotationalMove.No];
                    }
                    if (dblChk_1 > Double.MinValue)
                    {
                        // blnChk records that the error is shrinking; once it grows again after
                        // shrinking, the minimum was passed, so the step is reversed and halved
                        // and the first such angle is kept in dblStepAngle_1.
                        if (Math.Abs(dblChk) <= Math.Abs(dblChk_1))
                        {
                            blnChk = true;
                        }
                        else if (blnChk == true)
                        {
                            dblStepAngle = -dblStepAngle / 2;
                            blnChk = false;
                            intConv = 0;
                            if (dblStepAngle_1 == 0)
                            {
                                dblStepAngle_1 = dblDelta;
                            }
                        }
                    }
                    dblChk_1 = dblChk;
                    // If the first angle gave no belt, the first valid angle arms blnChk so that
                    // the next growth in error, or the next invalid angle, causes a reversal.
                    if ((blnFirst == false & blnChkB == false))
                    {
                        blnChk = true;
                        blnChkB = true;
                    }
                }
                else
                {
                    // Stepping into an angle with no valid belt while the error was shrinking also
                    // reverses and halves the step.
                    if (blnChk == true)
                    {
                        
                        if (dblStepAngle_1 == 0)
                        {
                            dblStepAngle_1 = dblDelta;
                        }
                        dblStepAngle = -dblStepAngle / 2;
                        blnChk = false;
                        intConv = 0;
                    }
                }
                // A step that would carry the angle past 360 degrees either way is reversed
                // instead, and dblStepAngle_1 = 360 marks the full turn as used up.
                if (((blnChk == true) && Math.Abs(dblDelta + dblStepAngle) > 360))
                {
                    dblStepAngle = -dblStepAngle / 2;
                    blnChk = false;
                    intConv = 0;
                    dblStepAngle_1 = 360;
                }
                else if (Math.Abs(dblDelta) > 360)
                {
                    dblStepAngle_1 = 360;
                }

                //収束の判定 
                if (Math.Abs(dblStepAngle) < 0.0000001 && Math.Abs(dblStepAngle_1) != 0)
                {
                    // Reached once the step is below 1e-7 with a saved angle: the search restarts
                    // from that angle with the original 2-degree step, or gives up if the full
                    // turn was used up.
                    if (Math.Abs(dblStepAngle_1) != 360)
                    {
                        dblStepAngle = dblStepAngle2;
                        dblDelta = dblStepAngle_1;
                        dblStepAngle_1 = 0;
                        intConv = 0;
                        blnChk = false;
                    }

                    //補正角度が0になって360・−360に達してだめならどうしろと
                    if (Math.Abs(dblStepAngle_1) >= 360)
                    {
                        break; 
                    }
                }

                dblDelta = dblDelta + dblStepAngle;
                // intConv counts steps since the last reversal or restart; the loop ends after
                // more than 5000 of them or once the step drops below 1e-10.
                intConv = intConv + 1;
            }
            while (((intConv) <= 5000 && !(Math.Abs(dblStepAngle) < Math.Pow(10, -10))));


            wkLayoutList[objRotationalMove.No].No = 0;
            return wkLayoutList[objRotationalMove.No];

        }
        #endregion
    }
}
