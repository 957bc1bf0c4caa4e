/*
 * Gives the GX belt family its own rating, width, tension, naming and table-name rules on top of
 * TimingBelt. Unlike the other belt classes here, it keeps the input rpm unchanged and sizes width
 * linearly. dblGetNEEDW divides required power by the product of rated power, KMI and a length
 * factor from dblGetKLFact. GetWidthF returns a plain width ratio with no exponent. Initial
 * tensions use a quadratic in the width for every profile, with separate coefficient sets inside
 * and outside the tabulated width range.
 */
using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;
using Microsoft.VisualBasic.CompilerServices;

namespace GarneLor
{
    public class GigaTorqueGX : TimingBelt
    {
        public GigaTorqueGX() : base(6) { }

        /// <summary>
        /// 동력프로파일의 계산용 rpm
        /// </summary>
        /// <remarks>
        /// 입력 rpm을 그대로 사용함
        /// </remarks>
        /// <param name="rpm">입력 rpm</param>
        /// <param name="Profile"></param>
        /// <returns></returns>
        public override double dblGetRpm(double rpm, Profile Profile)
        {
            // Replaces the base rule, so the rating formula here always sees the requested rpm.
            return rpm;
        }

        /// <summary>
        /// 기준 동력 결정을 위한 계산
        /// </summary>
        /// <param name="DS"></param>
        /// <param name="dblRpm"></param>
        /// <param name="Profile"></param>
        /// <returns></returns>
        public override double dblGetsngMinAKW(double DS, double dblRpm, Profile Profile)
        {
            double dblAKW;

            // At or above the profile's MinRpm, the More constants apply and the result is
            // multiplied by 1.1 and 0.7457. Below it, the Less constants apply with an added
            // Section term and only the 1.1 factor. No rpm scale-back follows, because dblGetRpm
            // returns its input.
            if ((dblRpm >= Profile.MinRpm))
            {
                // The K5 / rpm^0.86 term grows as rpm falls, while the log and square terms act on
                // DS × rpm / 1000.
                dblAKW = DS * dblRpm / 1000.0 * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * dblRpm / 1000.0) - Profile.Kfact.More.K4 * Math.Pow((DS * dblRpm / 1000.0), 2) + Profile.Kfact.More.K5 / Math.Pow(dblRpm, 0.86)) * 1.1 * 0.7457;
            }
            else
            {

                dblAKW = (Profile.Kfact.Less.Section + DS * dblRpm / 1000.0 * (Profile.Kfact.Less.K1 - Profile.Kfact.Less.K2 / DS - Profile.Kfact.Less.K3 * Math.Log10(DS * dblRpm / 1000.0) - Profile.Kfact.Less.K4 * Math.Pow((DS * dblRpm / 1000.0), 2) + Profile.Kfact.Less.K5 / Math.Pow(dblRpm, 0.86))) * 1.1;
            }

            return dblAKW;
        }

        /// <summary>
        /// 전달동력 계산
        /// </summary>
        /// <param name="TransPower">PS단위의 전달동력</param>
        /// <param name="Input"></param>
        /// <returns></returns>
        public override double dblGetKWD(double TransPower, Input Input)
        {
            // "KWD = (TransPower * Input.CC) * Input.Srvf * SF2 / 0.746"
            double dblKWD = Conversions.ToDouble(dblCalcKWD(TransPower, Input.GxSF));

            return dblKWD;
        }
        
        #region 동력전달능력계산시 사용

        public override double dblGetNEEDW(double KWD, double AKW, double KMI, double Teeth, Profile Profile)
        {
            // The width basis is StdWidth / 10 × KWD / (AKW × KMI × klFact). For example, StdWidth
            // 100, KWD 3, AKW × KMI 1 and klFact 1.2 give 10 × 3 / 1.2 = 25. Because klFact is at
            // least 1, it can only lower the result.
            double klFact = this.dblGetKLFact(Teeth, Profile);

            //지정피치의 잇수는 반올림해서 언급이 없었음
            double NEEDW = (Profile.StdWidth / 10.0 * (KWD / (AKW * KMI * klFact)));

            return NEEDW;
        }

        public double dblGetKLFact(double Teeth, Profile Profile)
        {
            double rTeeth;
            Belt Current = default(Belt), Plus = default(Belt);
            double L = 0.0;

            Current.Name = null;
            Plus.Name = null;

            // Rounds half away from zero before comparing, so 99.5 becomes 100.
            rTeeth = Math.Round(Teeth, 0, MidpointRounding.AwayFromZero);

            // 기준 피치(= 피치 × 잇수 ÷ π(원주율)) + 잇수가 같은 치수가 존재하면 베이스기준길이(우리가 아는 피치길이)는 
            // 잇수가 큰 치수가 우선하여 선택되도록 구현함

            for (int i = 0; i <= Profile.BeltList.Count - 1; i++)
            {
                // Plus trails one entry behind Current, so when the first entry with more teeth
                // than rTeeth is found, Plus holds the entry just before it.
                Current = Profile.BeltList[i];

                if (Current.Teeth > rTeeth)
                {
                    // If the very first entry already has more teeth, L stays 0 and the fallback
                    // below uses that first entry.
                    if (i <= 0)
                    {
                        break;
                    }
                    // Belt names must parse as numbers; the parsed value is the length L used in
                    // the log formula.
                    L = double.Parse(Plus.Name);

                    break;
                }

                Plus = Current;
            }

            // Also reached when no entry exceeds rTeeth; Current then holds the last entry of the
            // list.
            if (L == 0.0)
            {
                L = double.Parse(Current.Name);
            }

            double klFact;
            // Profile 1 and all other profiles use different log curves in L. For example, for
            // profile 1, L = 2000 gives 0.3821 × ln 2000 − 1.6824 ≈ 1.22.
            if (Profile.ProfileID == Conversions.ToDouble("1"))
            {
                // 5C050
                klFact = (0.3821 * Math.Log(L) - 1.6824);
            }
            else
            {
                // 5C075
                klFact = (0.3863 * Math.Log(L) - 1.9944);
            }

            klFact = Math.Round(klFact, 2, MidpointRounding.AwayFromZero);

            // 최소 1 이하일수 없음
            if (klFact < 1.0)
            {
                // Short lengths give values below 1 and are raised to 1; for example, L = 1000
                // gives about 0.96 for profile 1.
                klFact = 1.0;
            }

            return klFact;
        }


        /// <summary>
        /// 폭계수 계산시 다른 타입과 다른 형태
        /// </summary>
        /// <param name="Width">Input.moreBeltWidth(s) StdWidth(폭계수 계산으로 선정이 확정된 폭) * 기타 과정전의 폭</param>
        /// <param name="ProfileID"></param>
        /// <param name="Widfk"></param>
        /// <returns></returns>
        public override double GetWidthF(double Width, int ProfileID, double Widfk)
        {
            // Returns Width × 10 over StdWidth with no exponent or rounding, ignoring Widfk; for
            // example, Width 5 and StdWidth 25 give 2.
            double WidthF = (Width * 10 / this.GetProfile(ProfileID).StdWidth);
            return WidthF;
        }

        #endregion

        #region 동력전달능력계산시 장력 계산용

        public override double GetInitMaxTesntion(int ProfileID, double Width, double WidthF, double KrpmFact)
        {
            double InitMaxTesntion = 0.0;
            double mxa;
            double mxb;
            double mxc;
            Profile Profile = GetProfile(ProfileID);

            // The range check uses the first and last entries of BeltWidth, with both ends
            // inclusive. Both coefficient sets feed the same quadratic below.
            if (Profile.BeltWidth[0] <= Width & Width <= Profile.BeltWidth[Profile.BeltWidth.Count - 1])
            {
                mxa = Profile.IniTensions.TiIn.mxa;
                mxb = Profile.IniTensions.TiIn.mxb;
                mxc = Profile.IniTensions.TiIn.mxc;

            }
            else
            {
                mxa = Profile.IniTensions.TiOut.mxa;
                mxb = Profile.IniTensions.TiOut.mxb;
                mxc = Profile.IniTensions.TiOut.mxc;
            }

            InitMaxTesntion = mxa * Math.Pow(Width, 2) + mxb * Width + mxc;

            return InitMaxTesntion;
        }


        public override double GetInitMinTesntion(int ProfileID, double Width, double WidthF, double KrpmFact)
        {
            double InitMinTesntion = 0.0;
            double mia;
            double mib;
            double mic;

            var Profile = GetProfile(ProfileID);

            // Uses the same in-range selection as the maximum tension, with the mi* coefficients.
            if (Profile.BeltWidth[0] <= Width & Width <= Profile.BeltWidth[Profile.BeltWidth.Count - 1])
            {
                mia = Profile.IniTensions.TiIn.mia;
                mib = Profile.IniTensions.TiIn.mib;
                mic = Profile.IniTensions.TiIn.mic;

            }
            else
            {
                mia = Profile.IniTensions.TiOut.mia;
                mib = Profile.IniTensions.TiOut.mib;
                mic = Profile.IniTensions.TiOut.mic;
            }

            InitMinTesntion = mia * Math.Pow(Width, 2) + mib * Width + mic;

            return InitMinTesntion;
        }
        #endregion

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
            // For example, ProfileName "P", LengthName "L" and 100 teeth give "PLGX(100T)".
            string BeltName = ProfileName + LengthName + "GX(" + Teeth + "T)";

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
            // Appends GX to the shared MakeSizeName result.
            return this.MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "GX";
        }
        #endregion

        #region 부분품 수급

        /// <summary>
        /// 타입(일반,소구경,광폭),유저상품구분에 따른 벨트 파일명 반환
        /// </summary>
        /// <param name="TypeID"></param>
        /// <param name="Availability"></param>
        /// <returns></returns>
        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            System.Collections.ArrayList FileName = new System.Collections.ArrayList();

            // Only TypeID 0 with Availability 0 or 1 yields a table name; every other combination
            // returns an empty list.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_GTGX_G");
                            break;
                        case 1:
                            FileName.Add("BELT_GTGX_G");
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
