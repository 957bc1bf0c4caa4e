/*
 * Supplies the G2 belt family's rated power, names and table names over TimingBelt, and inherits
 * the tension methods. Profile 1 rates power with the same small-pulley correction and velocity
 * term as MegaTorqueG profile 3, then multiplies by 1.5. Profiles 2 and 3 use the plain
 * log-and-square curve. A rating computed at a raised rpm is scaled back to the input rpm.
 */
using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;

namespace GarneLor
{
    public class MegaTorqueG2 : TimingBelt
    {
        public MegaTorqueG2() : base(5) { }

        /// <summary>
        /// 메가토크G2 Super Torque 동력 틴벨트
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
            // Stays 0 for profile IDs outside 1–3.
            double dblAKW = default(double);

            double EffectiveTeethError;
            double dblVelocMPS;
            double dblVelocKPS;
            int intTeeth = this.intCalcTeeth(DS, Profile.PitchP);
            var dblRpm = this.dblGetRpm(dblRpmIn, Profile);

            switch (Profile.ProfileID)
            {
                case 1:
                    // Fewer than 38 teeth lower the correction by 0.005 per tooth; for example,
                    // config.pai × DS / PitchP = 34 gives 0.98. At 1, the formula reduces to the
                    // base curve × 1.9 / 1.7.
                    if (intTeeth < 38)
                    {
                        EffectiveTeethError = 0.005 * (config.pai * DS / Profile.PitchP - 38) + 1;
                    }
                    else
                    {
                        EffectiveTeethError = 1;
                    }
                    dblVelocKPS = dblRpm / 1500.0;
                    dblVelocMPS = this.dblVelocity(DS, dblRpm);
                    dblAKW = (DS * dblRpm / 1000.0 * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / dblRpm - Profile.Kfact.More.K3 * Math.Log10(DS * dblRpm / 1000.0) - Profile.Kfact.More.K4 * Math.Pow((DS * dblRpm / 1000.0), 2)) * 1.9 / 1.7 / dblVelocMPS * EffectiveTeethError - 5 * dblVelocKPS * (1 - EffectiveTeethError)) * dblVelocMPS;
                    dblAKW *= 1.5;  // 장법 1.5배 향상방안 요구
                    break;
                case 2:
                case 3:
                    // Profiles 2 and 3 divide K2 by DS and use no velocity or teeth correction.
                    dblAKW = (DS * (dblRpm / 1000.0) * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * (dblRpm / 1000.0)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000.0)), 2)));
                    break;
            }

            // For example, a rating computed at 1200 rpm for an input of 900 rpm is multiplied by
            // 0.75.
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
            // For example, 100 teeth give ProfileName + LengthName + "G2(100T)".
            BeltName = ProfileName + LengthName + "G2(" + Teeth + "T)";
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
            return this.MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "G2";
        }
        #endregion

        #region 부분품 수급

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            System.Collections.ArrayList FileName = new System.Collections.ArrayList();

            // Only TypeID 0 with Availability 0 or 1 lists BELT_MTG2_G; other combinations return
            // an empty list.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_MTG2_G");
                            break;
                        case 1:
                            FileName.Add("BELT_MTG2_G");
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
