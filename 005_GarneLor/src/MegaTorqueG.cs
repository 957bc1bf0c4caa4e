/*
 * Supplies the G belt family's rated power, initial tensions, names and table names as TimingBelt
 * overrides. dblGetsngMinAKW switches over four profiles. Profiles 1 and 2 share one curve, with
 * profile 1 raised by 1.3. Profiles 3 and 4 add a correction for pulleys with few teeth and work
 * through the belt velocity from dblVelocity. Tensions scale a profile constant by WidthF, and
 * also by KrpmFact for profiles 2–4.
 */
using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;
using GarneLor.Calculations;

namespace GarneLor
{
    public class MegaTorqueG : TimingBelt
    {
        public MegaTorqueG() : base(4) { }

        /// <summary>
        /// 메가토크G 동력 틴벨트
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
            // Stays 0 for profile IDs outside 1–4.
            double dblAKW = default(double);

            double EffectiveTeethError;
            double dblVelMPS;
            double dblVelKPS;
            int intTeeth = this.intCalcTeeth(DS, Profile.PitchP);
            var dblRpm = this.dblGetRpm(dblRpmIn, Profile);

            switch (Profile.ProfileID)
            {
                case 1:
                    // Cases 1 and 2 divide K2 by the diameter DS, while cases 3 and 4 divide it by
                    // rpm.
                    dblAKW = (DS * (dblRpm / 1000.0) * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * (dblRpm / 1000.0)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000.0)), 2))) * 1.3;
                    break;
                case 2:
                    dblAKW = (DS * (dblRpm / 1000.0) * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * (dblRpm / 1000.0)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000.0)), 2)));
                    break;
                case 3:
                    // Below 38 teeth the correction falls below 1 by 0.005 per tooth of shortfall,
                    // measured by config.pai × DS / PitchP; for example, a value of 30 gives 1 −
                    // 0.04 = 0.96.
                    if (intTeeth < 38)
                    {
                        EffectiveTeethError = 0.005 * (config.pai * DS / Profile.PitchP - 38) + 1;
                    }
                    else
                    {
                        EffectiveTeethError = 1;
                    }

                    dblVelKPS = dblRpm / 1500.0;
                    dblVelMPS = this.dblVelocity(DS, dblRpm);
                    // With the correction at 1, the penalty term vanishes and the velocity divides
                    // out, leaving the base curve × 1.9 / 1.7. Below 1, a penalty of 5 × rpm /
                    // 1500 × (1 − correction) is subtracted before multiplying by the velocity.
                    dblAKW = (DS * dblRpm / 1000.0 * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / dblRpm - Profile.Kfact.More.K3 * Math.Log10(DS * dblRpm / 1000.0) - Profile.Kfact.More.K4 * Math.Pow((DS * dblRpm / 1000.0), 2)) * 1.9 / 1.7 / dblVelMPS * EffectiveTeethError - 5 * dblVelKPS * (1 - EffectiveTeethError)) * dblVelMPS;
                    break;
                case 4:
                    // Profile 4 uses a 32-tooth threshold with 0.01 per tooth and an rpm / 500
                    // penalty scaled by 10. It also boosts K1 by 1.95 / 1.7 and K3 by 1.3, then
                    // divides by 0.29.
                    if (intTeeth < 32)
                    {
                        EffectiveTeethError = 0.01 * (config.pai * DS / Profile.PitchP - 32) + 1;
                    }
                    else
                    {
                        EffectiveTeethError = 1;
                    }
                    dblVelKPS = dblRpm / 500.0;
                    dblVelMPS = this.dblVelocity(DS, dblRpm);
                    dblAKW = (DS * (dblRpm / 1000.0) * (Profile.Kfact.More.K1 * 1.95 / 1.7 - Profile.Kfact.More.K2 / dblRpm - Profile.Kfact.More.K3 * 1.3 * Math.Log10(DS * (dblRpm / 1000.0)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000.0)), 2)) / 0.29 / dblVelMPS * EffectiveTeethError - 10 * dblVelKPS * (1 - EffectiveTeethError)) * dblVelMPS;
                    break;
            }

            // Scales the rating back linearly when dblGetRpm raised the rpm above the input; for
            // example, it halves the rating for 500 rpm requested and 1000 rpm used.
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
            // For example, 100 teeth give ProfileName + LengthName + "G(100T)".
            BeltName = ProfileName + LengthName + "G(" + Teeth + "T)";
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
            // The shared MakeSizeName result with G appended.
            return this.MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "G";
        }

        #endregion

        #region 동력전달능력계산시 장력 계산용

        /// <summary>
        /// 최초장력 (MAX)
        /// </summary>
        /// <param name="ProfileID"></param>
        /// <param name="Width"></param>
        /// <param name="WidthF"></param>
        /// <param name="KrpmFact"></param>
        /// <returns></returns>
        public override double GetInitMaxTesntion(int ProfileID, double Width, double WidthF, double KrpmFact)
        {
            double InitMaxTesntion = 0.0;
            Profile Profile = this.GetProfile(ProfileID);
            // Profile 1 ignores KrpmFact, profiles 2–4 multiply by it, and any other ID returns 0.
            switch (ProfileID)
            {
                case 1:
                    InitMaxTesntion = Profile.Ti.ToMax * WidthF;
                    break;
                case 2:
                case 3:
                case 4:
                    InitMaxTesntion = Profile.Ti.ToMax * WidthF * KrpmFact;
                    break;
            }
            return InitMaxTesntion;
        }

        /// <summary>
        /// 최초장력(min)
        /// </summary>
        /// <param name="ProfileID"></param>
        /// <param name="Width"></param>
        /// <param name="WidthF"></param>
        /// <param name="KrpmFact"></param>
        /// <returns></returns>
        public override double GetInitMinTesntion(int ProfileID, double Width, double WidthF, double KrpmFact)
        {
            double InitMinTesntion = 0.0;
            Profile Profile = this.GetProfile(ProfileID);
            // Mirrors the maximum-tension method, using Ti.ToMin.
            switch (ProfileID)
            {
                case 1:
                    InitMinTesntion = Profile.Ti.ToMin * WidthF;

                    break;
                case 2:
                case 3:
                case 4:
                    InitMinTesntion = Profile.Ti.ToMin * WidthF * KrpmFact;
                    break;
            }
            return InitMinTesntion;
        }
        #endregion

        #region 부분품 수급

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            System.Collections.ArrayList FileName = new System.Collections.ArrayList();

            // Only TypeID 0 with Availability 0 or 1 lists BELT_MTG_G; every other combination
            // returns an empty list.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_MTG_G");
                            break;
                        case 1:
                            FileName.Add("BELT_MTG_G");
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
