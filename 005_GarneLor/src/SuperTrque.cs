/*
 * Supplies rated power, names and table names for the belt family that passes 1 to the TimingBelt
 * constructor. Profiles 1–3 use a curve with a K2 / DS term and a logarithm of DS × rpm / 1000.
 * Profiles 4–5 use a shorter curve with only a square term, and other IDs get a rating of 0. Size
 * names are the shared MakeSizeName result, unchanged.
 */
using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;

namespace GarneLor
{
    public class SuperTrque : TimingBelt
    {
        public SuperTrque() : base(1) { }

        /// <summary>
        /// 달포5C 동력 틴벨트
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
            double dblAKW = default(double);
            var dblRpm = this.dblGetRpm(dblRpmIn, Profile);

            switch (Profile.ProfileID)
            {
                case 1:
                case 2:
                case 3:
                    // For profiles 1–3 with DS × rpm / 1000 = 100, for example, the bracket is K1
                    // − K2 / DS − 2·K3 − 10000·K4.
                    dblAKW = DS * (dblRpm / 1000.0) *
                    (Profile.Kfact.More.K1 -
                     Profile.Kfact.More.K2 / DS -
                     Profile.Kfact.More.K3 *
                     Math.Log10((DS * (dblRpm / 1000.0))) -
                     Profile.Kfact.More.K4 *
                     Math.Pow((DS * (dblRpm / 1000.0)), 2));
                    break;
                case 4:
                case 5:
                    // Profiles 4–5 use only K1 and K2, with K2 applied to the square of DS × rpm /
                    // 1000.
                    dblAKW = DS * (dblRpm / 1000.0) *
                    (Profile.Kfact.More.K1 -
                     Profile.Kfact.More.K2 * Math.Pow((DS * (dblRpm / 1000.0)), 2));
                    break;
            }

            // Scales the rating back linearly when the formula ran above the input rpm; for
            // example, 800 rpm requested and 1000 used gives a factor of 0.8.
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
            // No family suffix is added; for example, ProfileName + LengthName + "(100T)".
            BeltName = ProfileName + LengthName + "(" + Teeth + "T)";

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
            return this.MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width);
        }

        #endregion

        #region 부분품 수급

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            var FileName = new System.Collections.ArrayList();

            // For TypeID 0, Availability 0 lists both single tables, 1 the G table and 2 the U
            // table. TypeID 1 has no case for Availability 2, so it returns an empty list; other
            // TypeIDs also return empty.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_SPT_G_S");
                            FileName.Add("BELT_SPT_U_S");
                            break;
                        case 1:
                            FileName.Add("BELT_SPT_G_S");
                            break;
                        case 2:
                            FileName.Add("BELT_SPT_U_S");
                            break;
                    }
                    break;
                case 1:
                    switch (Availability)
                    {
                        case 0:
                            FileName.Add("BELT_SPT_G_D");
                            break;
                        case 1:
                            FileName.Add("BELT_SPT_G_D");
                            break;
                    }

                    break;
            }

            return FileName;

        }
        #endregion



    }
}
