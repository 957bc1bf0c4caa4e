/*
 * Supplies the G2P belt family's rated power, names and table names over TimingBelt, and inherits
 * the tension methods. The rating applies one formula to every profile, with no switch on the ID.
 * It uses the same 32-tooth correction and velocity term as MegaTorqueG profile 4, then multiplies
 * by 1.5 and by 1.25. As elsewhere, the result is scaled back when dblGetRpm raised the rpm.
 */
using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;

namespace GarneLor
{
    public class MegaTorqueG2P : TimingBelt
    {
        public MegaTorqueG2P() : base(7) { }

        /// <summary>
        /// 메가토크G2 Premium 동력 틴벨트
        /// </summary>
        /// <remarks>
        /// 동력전달능력(k = MPSFactor) 계산시 사용하는 rpm
        /// 기준 rpm 미만의 경우 기준rpm 기준으로 계산함
        /// </remarks>
        /// <param name="DS">풀리직경</param>
        /// <param name="dblRpmIn">입력 Rpm</param>
        /// <param name="Profile">벨트 기준치 자료</param>
        /// <returns></returns>
        public override double dblGetsngMinAKW(double DS, double dblRpmIn, Profile Profile)
        {
            double dblAKW;
            double EffectiveTeethError;
            double dblVelocMPS;
            double dblVelocKPS;
            int intTeeth = this.intCalcTeeth(DS, Profile.PitchP);
            var dblRpm = this.dblGetRpm(dblRpmIn, Profile);

            // Under 32 teeth the correction falls by 0.01 per tooth of shortfall in config.pai ×
            // DS / PitchP; for example, 28 gives 0.96. At 32 teeth or more it is 1 and the penalty
            // term drops out.
            if (intTeeth < 32)
            {
                EffectiveTeethError = 0.01 * (config.pai * DS / Profile.PitchP - 32) + 1;
            }
            else
            {
                EffectiveTeethError = 1;
            }

            dblVelocKPS = dblRpm / 500.0;
            dblVelocMPS = this.dblVelocity(DS, dblRpm);
            // With the correction at 1, the velocity cancels and the result is the bracketed curve
            // divided by 0.29.
            dblAKW = (DS * (dblRpm / 1000.0) * (Profile.Kfact.More.K1 * 1.95 / 1.7 - Profile.Kfact.More.K2 / dblRpm - Profile.Kfact.More.K3 * 1.3 * Math.Log10(DS * (dblRpm / 1000.0)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000.0)), 2)) / 0.29 / dblVelocMPS * EffectiveTeethError - 10 * dblVelocKPS * (1 - EffectiveTeethError)) * dblVelocMPS;
            // The combined multiplier is 1.875, so 4.0 becomes 7.5.
            dblAKW = (dblAKW * 1.5 * 1.25);

            // The scale-back comes after the 1.875 boost, so both apply to the result.
            if (dblRpm > dblRpmIn)
            {
                dblAKW = dblAKW * dblRpmIn / dblRpm;
            }

            return dblAKW;
        }

        #region 벨트 이름 관련

        /// <summary>
        /// 선정결과 벨트명 생성
        /// </summary>
        /// <param name="ProfileID"></param>
        /// <param name="ProfileName"></param>
        /// <param name="LengthName"></param>
        /// <param name="Teeth"></param>
        /// <returns></returns>
        public override string MakeStdBeltName(int ProfileID, string ProfileName, string LengthName, int Teeth)
        {
            string BeltName;
            // For example, 100 teeth give ProfileName + LengthName + "G2P(100T)".
            BeltName = ProfileName + LengthName + "G2P(" + Teeth + "T)";

            return BeltName;
        }

        /// <summary>
        /// 선정결과 사이즈명 생성
        /// </summary>
        /// <param name="ProfileID"></param>
        /// <param name="ProfileName"></param>
        /// <param name="LengthName"></param>
        /// <param name="Teeth"></param>
        /// <param name="Width"></param>
        /// <returns></returns>
        public override string MakeSizeNameS(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {
            return this.MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "G2P";
        }
        #endregion

        #region 부분품 수급

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            System.Collections.ArrayList FileName = new System.Collections.ArrayList();

            // Only TypeID 0 with Availability 0 or 1 lists BELT_MTG2P_G; every other combination
            // returns an empty list.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_MTG2P_G");
                            break;
                        case 1:
                            FileName.Add("BELT_MTG2P_G");
                            break;
                        case 2:
                            break;
                    }
                    break;
                case 1:
                    switch (Availability)
                    {
                        case 0:
                            break;
                        case 1:
                            break;
                        case 2:
                            break;
                    }
                    break;
            }

            return FileName;

        }

        #endregion

    }
}
