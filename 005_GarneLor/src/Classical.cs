/*
 * Computes rated power, width factor, width ratio, initial tension, deflection load, display names
 * and table names for a belt family with profiles numbered 1 to 8, overriding TimingBelt members.
 * Most methods switch on the profile ID and pick a formula or rounding rule per group: the groups
 * 1, 2–6 and 7–8 recur, while the tension methods handle 5–6 separately. dblGetWidfk feeds the
 * ratio of required power to rated power into dblGetWidf several times, so it needs the rating
 * from dblGetsngMinAKW as input. Profile data come either from the Profile argument or from
 * GetProfile. GetBeltFileName reads the selected profile from Main.Result rather than from its
 * arguments.
 */
using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;
using GarneLor.Calculations;

namespace GarneLor
{
    public class Classical : TimingBelt
    {
        /// <summary>
        /// Each belt class here passes a different number to the TimingBelt constructor, from 1 to
        /// 7; this class passes 2.
        /// </summary>
        public Classical() : base(2) { }

        /// <summary>
        /// 오픈형 동력 틴벨트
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
            // Stays 0 for a profile ID outside 1–8, because no case assigns it.
            double dblAKW = default(double);
            // The tooth count scales the 7–8 formula linearly, while the 1–6 formula works from
            // the diameter DS.
            int intTeeth = this.intCalcTeeth(DS, Profile.PitchP);
            // dblRpm can be higher than dblRpmIn; the step after the switch corrects for that.
            var dblRpm = this.dblGetRpm(dblRpmIn, Profile);

            switch (Profile.ProfileID)
            {
                case 1:
                case 2:
                case 3:
                case 4:
                case 5:
                case 6:
                    // The rating grows with DS × rpm but is reduced by a term in the square of DS
                    // × rpm / 19100. Past some speed the bracket shrinks and can turn negative.
                    // The trailing 0.001 / 1000 sets the output scale.
                    dblAKW = Profile.Kfact.More.K1 * DS * dblRpm * (Profile.Kfact.More.K2 - Profile.Kfact.More.K3 * Math.Pow(DS * dblRpm / 19100.0, 2) / 9.8) * 0.001 / 1000.0;
                    break;
                case 7:
                case 8:
                    // Power is teeth × (rpm / 1000) × a cubic in rpm / 1000 with K1–K4 as
                    // coefficients. For example, at 2000 rpm the cubic is K1 + 2·K2 + 4·K3 + 8·K4,
                    // and it is multiplied by 2 × teeth.
                    dblAKW = intTeeth * (dblRpm / 1000.0) *
                    (Profile.Kfact.More.K1 +
                     Profile.Kfact.More.K2 * (dblRpm / 1000.0) +
                     Profile.Kfact.More.K3 * Math.Pow((dblRpm / 1000.0), 2) +
                     Profile.Kfact.More.K4 * Math.Pow((dblRpm / 1000.0), 3));
                    break;
            }

            // If the formula ran at a higher rpm than requested, the rating is scaled back
            // linearly. For example, a rating computed at 1000 rpm for an input of 600 rpm is
            // multiplied by 0.6.
            if (dblRpm > dblRpmIn)
            {
                dblAKW = dblAKW * dblRpmIn / dblRpm;
            }

            return dblAKW;
        }

        /// <summary>
        /// 폭계수 계산 반환값이 double인 이유는 retry(재시도)에 대한 결과를 반대방향
        /// 계산으로 역추적하면서 가장 근사한 Width를 구하기 위해 소숫점 둘째 자리
        /// 까지 쓰기 때문
        /// </summary>
        /// <param name="KWD">소요 동력</param>
        /// <param name="AKW">동력 전달 능력</param>
        /// <param name="KMI">안전율</param>
        /// <param name="Profile">기준 치수</param>
        /// <returns></returns>
        public override double dblGetWidfk(double KWD, double AKW, double KMI, Profile Profile)
        {

            // Counts passes of the loop below; exactly six passes run, with Retry taking the
            // values 1 to 6.
            int Retry;
            // 폭계수(Kb1)
            double Widfk = default(double);
            // 필요 폭 계산기준 수 (Widthfk = Kb1)
            double NEEDW;
            double Factor;
            // 기준 폭
            double StdWidth;

            StdWidth = Profile.StdWidth;

            // 동력전달 계산식에 f(TorqueW)(곡선계수) Factor 적용하다 보니, 이진검색 루프를 적어도 2회 이상
            // 돌아야 일치된 Width 계산됨. 따라서 Retry=1 로는 Factor 적용안하고 Retry=2부터 Factor 적용토록 함
            Retry = 1;
            // Each pass computes NEEDW = (KWD / (AKW × KMI))^Factor × StdWidth / 10 and maps it
            // through dblGetWidf. For example, KWD 2, AKW × KMI 1 and StdWidth 100 give 2^1.14 ×
            // 10 ≈ 22.0 on the first pass. Only the result of the last pass is returned.
            do
            {

                if (Retry == 1)
                {
                    // The first pass uses a fixed exponent because no width factor exists yet.
                    Factor = 1.14;
                }
                else
                {
                    // Later passes use the reciprocal of the previous pass's result, so each pass
                    // refines the exponent from the last one; for example, a previous Widfk of
                    // 1.25 gives an exponent of 0.8.
                    Factor = 1 / Widfk;
                }

                // 벨트 폭 계산
                // dblAKW * dblKMI / dblKNWD = klFact * NEEDW / dblstdWidth
                // NEEDW = dblAKW * dblKMI / dblKNWD * dblstdWidth / klFact 

                NEEDW = Math.Pow((KWD / (AKW * KMI)), Factor) * (StdWidth / 10);
                // Width 팩터 역함수 F(x) 구하기
                Widfk = dblGetWidf(NEEDW, Profile.ProfileID);

                Retry += 1;
            } while (!(Retry > 6));

            return Widfk;
        }

        /// <summary>
        /// 폭계수 f(x)
        /// </summary>
        /// <param name="NEEDK"></param>
        /// <param name="ProfileID"></param>
        /// <returns></returns>
        public double dblGetWidf(double NEEDK, int ProfileID)
        {
            // Profile IDs outside 1–8 fall through every case and return 0.
            double Widf = default(double);

            switch (ProfileID)
            {
                case 1:
                    // Profile 1 uses a constant factor, so NEEDK has no effect on it.
                    Widf = 1.14;
                    break;
                case 2:
                case 3:
                case 4:
                case 5:
                case 6:
                    // Profiles 2–6 use piecewise polynomials in NEEDK with breakpoints at 12.7,
                    // 101.6, 203.2 and 279.4, and a fixed 1.12 above the last breakpoint. A value
                    // exactly on a breakpoint takes the lower piece.
                    if (NEEDK <= 12.7)
                    {
                        Widf = -0.000088 * Math.Pow(NEEDK, 3) + 0.00434 * Math.Pow(NEEDK, 2) - 0.078 * NEEDK + 1.72;
                    }
                    else if (NEEDK <= 101.6)
                    {
                        Widf = -0.00000000040781 * Math.Pow(NEEDK, 5) + 0.00000015485 * Math.Pow(NEEDK, 4) - 0.000022542 * Math.Pow(NEEDK, 3) + 0.001576 * Math.Pow(NEEDK, 2)
                               - 0.052733 * NEEDK + 1.7713;
                    }
                    else if (NEEDK <= 203.2)
                    {
                        Widf = -0.000000010171 * Math.Pow(NEEDK, 3) + 0.00000651 * Math.Pow(NEEDK, 2) - 0.0013832 * NEEDK + 1.2201;
                    }
                    else if (NEEDK <= 279.4)
                    {
                        Widf = -0.000000036614 * Math.Pow(NEEDK, 3) + 0.000025885 * Math.Pow(NEEDK, 2) - 0.0061732 * NEEDK + 1.6153;
                    }
                    else
                    {
                        Widf = 1.12;
                    }

                    // Round off to 4th decimal place
                    Widf = Math.Round(Widf, 4, MidpointRounding.AwayFromZero);
                    break;
                case 7:
                case 8:
                    // Profiles 7–8 use two quadratics split at 20, and a fixed 1.14 above 50. For
                    // example, NEEDK 10 gives 0.287 − 0.923 + 1.9 = 1.264, and NEEDK 50 gives
                    // about 1.0898, which rounds to 1.09.
                    if (NEEDK <= 20)
                    {
                        Widf = 0.00287 * Math.Pow(NEEDK, 2) - 0.0923 * NEEDK + 1.9;
                    }
                    else if (NEEDK <= 50)
                    {
                        Widf = 0.0001277 * Math.Pow(NEEDK, 2) - 0.01255 * NEEDK + 1.398;
                    }
                    else
                    {
                        Widf = 1.14;
                    }

                    //Round off to 3th decimal place
                    Widf = Math.Round(Widf, 3, MidpointRounding.AwayFromZero);
                    break;
            }

            return Widf;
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
            // Returns an empty string for profile IDs outside 1–8.
            string BeltName = "";

            switch (ProfileID)
            {
                case 1:
                case 2:
                case 3:
                case 4:
                case 5:
                case 6:
                    // Profiles 1–6 put the length name first; for example, LengthName "L",
                    // ProfileName "P" and 100 teeth give "LP(100T)".
                    BeltName = LengthName + ProfileName + "(" + Teeth + "T)";
                    break;
                case 7:
                case 8:
                    // Profiles 7–8 ignore LengthName and show the tooth count twice, for example
                    // "P--100(100T)".
                    BeltName = ProfileName + "--" + Teeth + "(" + Teeth + "T)";
                    break;
            }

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
            // Returns an empty string for profile IDs outside 1–8.
            string SizeName = "";

            switch (ProfileID)
            {
                case 1:
                    // Profile 1 starts with the tooth count and appends the width, rounded by
                    // Utils.Round to one decimal and formatted as "0.0".
                    SizeName = Teeth + ProfileName + Utils.Round((decimal)Width, 1, MidpointRounding.AwayFromZero).ToString("0.0");
                    break;
                case 2:
                case 3:
                case 4:
                case 5:
                case 6:
                    // Profiles 2–6 convert the width with config.ToInch, multiply by 100, round to
                    // a whole number and pad to at least three digits, so 50 becomes "050".
                    SizeName = LengthName + ProfileName + String.Format("{0:000}", Utils.Round((decimal)(config.ToInch(Width) * 100), 0, MidpointRounding.AwayFromZero));
                    break;
                case 7:
                case 8:
                    // Profiles 7–8 print the width rounded to a whole number with at least two
                    // digits, then a hyphen and the tooth count.
                    SizeName = ProfileName + "-" + String.Format("{0:00}", Utils.Round((decimal)Width, 0, MidpointRounding.AwayFromZero)) + "-" + Teeth;
                    break;
            }

            return SizeName;
        }

        #endregion

        #region 동력전달능력계산시 사용

        /// <summary>
        /// 벨트 폭 계산
        /// </summary>
        /// <param name="Width"></param>
        /// <param name="ProfileID"></param>
        /// <param name="Widfk"></param>
        /// <returns></returns>
        public override double GetWidthF(double Width, int ProfileID, double Widfk)
        {
            // Raises the ratio of Width × 10 to the profile's StdWidth to the power Widfk. For
            // example, Width 5, StdWidth 25 and Widfk 1.1 give 2^1.1 ≈ 2.1435. Only the rounding
            // below depends on the profile, and IDs outside 1–8 return the value unrounded.
            double WidthF = Math.Pow(((Width * 10) / this.GetProfile(ProfileID).StdWidth), Widfk);

            switch (ProfileID)
            {
                case 1:
                    WidthF = Math.Round(WidthF, 2, MidpointRounding.AwayFromZero);
                    break;
                case 2:
                case 3:
                case 4:
                case 5:
                case 6:
                    // Widths found in the GetRoundClassical(1) list are rounded to two decimals
                    // and all others to four. The scan starts at index 1, so the entry at index 0
                    // never matches, and the comparison uses exact double equality.
                    var list = Main.TGFact.GetRoundClassical(1);
                    for (int i = 1; i <= list.Count-1; i++)
                    {
                        if(list[i] == Width)
                        {
                            WidthF = Math.Round(WidthF, 2, MidpointRounding.AwayFromZero);
                            return WidthF;
                        } 
                    }
                    WidthF = Math.Round(WidthF, 4, MidpointRounding.AwayFromZero);
                    break;
                case 7:
                case 8:
                    // For profiles 7–8, a width of exactly 5.0 is rounded to two decimals before
                    // the list is checked.
                    if (Width == 5.0)
                    {
                        WidthF = Math.Round(WidthF, 2, MidpointRounding.AwayFromZero);
                        return WidthF;
                    }
                    // Widths found in GetRoundClassical(2), again scanned from index 1, are
                    // rounded to one decimal; widths not found are rounded to four.
                    var list1 = Main.TGFact.GetRoundClassical(2);
                    for (int i = 1; i <= list1.Count - 1; i++)
                    {
                        if (list1[i] == Width)
                        {
                            WidthF = Math.Round(WidthF, 1, MidpointRounding.AwayFromZero);
                            return WidthF;
                        } 
                    }
                    WidthF = Math.Round(WidthF, 4, MidpointRounding.AwayFromZero);
                    break;
            }

            return WidthF;
        }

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
            var Profile = GetProfile(ProfileID);

            switch (ProfileID)
            {
                case 1:
                    // Profile 1 scales a fixed tension by WidthF and does not look at Width or the
                    // width table.
                    InitMaxTesntion = Profile.Ti.ToMax * WidthF;
                    break;
                case 5:
                case 6:
                    // Inside the width table's range a quadratic in Width applies; outside it, a
                    // straight line applies. For profiles 5–6 the upper bound is read one entry
                    // earlier than for the other profiles.
                    if (Profile.BeltWidth[0] <= Width & Width <= Profile.BeltWidth[Profile.BeltWidth.Count - 2])
                    {   // Last value is table name 
                        InitMaxTesntion = Profile.IniTensions.TiIn.mxa * Math.Pow(Width, 2) + Profile.IniTensions.TiIn.mxb * Width + Profile.IniTensions.TiIn.mxc;
                    }
                    else
                    {
                        InitMaxTesntion = Profile.IniTensions.TiOut.mxa * Width + Profile.IniTensions.TiOut.mxb;
                    }
                    break;
                case 2:
                case 4:
                // Every other ID, including 3, 7 and 8, takes this branch, with the last table
                // entry as the upper bound.
                default:
                    if (Profile.BeltWidth[0] <= Width & Width <= Profile.BeltWidth[Profile.BeltWidth.Count - 1])
                    {
                        InitMaxTesntion = Profile.IniTensions.TiIn.mxa * Math.Pow(Width, 2) + Profile.IniTensions.TiIn.mxb * Width + Profile.IniTensions.TiIn.mxc;
                    }
                    else
                    {
                        InitMaxTesntion = Profile.IniTensions.TiOut.mxa * Width + Profile.IniTensions.TiOut.mxb;
                    }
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
            Profile Profile = GetProfile(ProfileID);

            // Mirrors the maximum-tension method, using Ti.ToMin and the mi* coefficients.
            switch (ProfileID)
            {
                case 1:
                    InitMinTesntion = Profile.Ti.ToMin * WidthF;
                    break;
                case 5:
                case 6:
                    if (Profile.BeltWidth[0] <= Width & Width <= Profile.BeltWidth[Profile.BeltWidth.Count - 2])
                    {  // Last value is table name 
                        InitMinTesntion = Profile.IniTensions.TiIn.mia * Math.Pow(Width, 2) + Profile.IniTensions.TiIn.mib * Width + Profile.IniTensions.TiIn.mic;
                    }
                    else
                    {
                        InitMinTesntion = Profile.IniTensions.TiOut.mia * Width + Profile.IniTensions.TiOut.mib;
                    }
                    break;
                case 2:
                case 4:
                default:
                    if (Profile.BeltWidth[0] <= Width & Width <= Profile.BeltWidth[Profile.BeltWidth.Count - 1])
                    {
                        InitMinTesntion = Profile.IniTensions.TiIn.mia * Math.Pow(Width, 2) + Profile.IniTensions.TiIn.mib * Width + Profile.IniTensions.TiIn.mic;
                    }
                    else
                    {
                        InitMinTesntion = Profile.IniTensions.TiOut.mia * Width + Profile.IniTensions.TiOut.mib;
                    }
                    break;
            }

            return InitMinTesntion;
        }

        /// <summary>
        /// 정지 모멘트 하중
        /// </summary>
        /// <param name="ProfileID"></param>
        /// <param name="Width"></param>
        /// <param name="InitTension"></param>
        /// <param name="SpanLength"></param>
        /// <param name="BeltLength"></param>
        /// <returns></returns>
        public override double GetDeflectionLoad(int ProfileID, double Width, double InitTension, double SpanLength, double BeltLength)
        {
            double DeflectionLoad = 0.0;
            var Profile = GetProfile(ProfileID);
            double LDtemp;

            // No initial tension gives no deflection load, whatever the span.
            if ((InitTension == 0.0))
            {
                DeflectionLoad = 0.0;
            }
            else
            {
                // A term linear in the width, built from the profile's Ya and Yb.
                double Value = Width * Profile.ValueY.Ya + Profile.ValueY.Yb;
                // When that term is 0, only profile 1 still reports a load, from the tension
                // alone; every other profile returns 0.
                if (Value == 0.0)
                {
                    if (ProfileID == 1)
                    {
                        DeflectionLoad = InitTension / 16;
                    }
                    else
                    {
                        DeflectionLoad = 0.0;
                    }
                }
                else
                {
                    LDtemp = Value;
                    // The load is (tension + span / belt length × Value) / 16. For example,
                    // tension 160, span 200, belt length 1000 and Value 50 give (160 + 10) / 16 =
                    // 10.625.
                    DeflectionLoad = (InitTension + SpanLength / BeltLength * LDtemp) / 16;
                }
            }

            return DeflectionLoad;
        }
        #endregion

        #region 부분품 수급
        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            var FileName = new System.Collections.ArrayList();

            switch (TypeID)
            {
                case 0:
                    // TypeID 0 reads the profile from Main.Result rather than from a parameter, so
                    // the names depend on the result Main holds when this is called.
                    int ProfileID = Main.Result.ProfileID;
                    // Availability 0 lists both table names, 1 lists only the first and 2 lists
                    // only the second; any other value leaves the list empty.
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_CLS_G_S");
                            if (ProfileID == 1)
                            {
                                // Profile 1 uses its own table name in place of BELT_CLS_U_S.
                                FileName.Add("BELT_CLS_MXL_U_S");
                            }
                            else
                            {
                                FileName.Add("BELT_CLS_U_S");
                            }
                            break;
                        case 1:
                            FileName.Add("BELT_CLS_G_S");
                            break;
                        case 2:
                            if (ProfileID == 1)
                            {
                                FileName.Add("BELT_CLS_MXL_U_S");
                            }
                            else
                            {
                                FileName.Add("BELT_CLS_U_S");
                            }
                            break;
                    }
                    break;
                case 1:
                    // TypeID 1 offers the same three choices without a profile check; any other
                    // TypeID returns an empty list.
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_CLS_G_D");
                            FileName.Add("BELT_CLS_U_D");
                            break;
                        case 1:
                            FileName.Add("BELT_CLS_G_D");
                            break;
                        case 2:
                            FileName.Add("BELT_CLS_U_D");
                            break;
                    }
                    break;
            }

            return FileName;
        }
        #endregion

    }
}
