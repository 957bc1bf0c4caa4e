using System;
using System.Windows.Forms;
using ClassLibrary;
using ClassLibrary.DT;

namespace GarneLor
{
    /// <summary>
    /// Series with base value 3. One capacity formula serves all of its profiles.
    /// </summary>
    public class MegaTorqueU : TimingBelt
    {
        public MegaTorqueU() : base(3) { }

        /// <summary>
        /// 메가토크U 동력 틴벨트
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

            var dblRpm = this.dblGetRpm(dblRpmIn, Profile);

            // There is no switch on ProfileID here. K2 is divided by rpm, not by DS as in some
            // other series.
            dblAKW = (DS * (dblRpm / 1000.0) * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / dblRpm - Profile.Kfact.More.K3 * Math.Log10(DS * (dblRpm / 1000.0)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000.0)), 2)));

            // Rescales to the real input speed when dblGetRpm raised it.
            if (dblRpm > dblRpmIn)
            {
                dblAKW = dblAKW * dblRpmIn / dblRpm;
            }

            return dblAKW;
        }

        #region 동력전달능력계산시 장력 계산용

        /// <summary>
        /// 메가토크U 최초장력 (MAX)
        /// </summary>
        /// <param name="AKW"></param>
        /// <param name="Velocity"></param>
        /// <param name="Width"></param>
        /// <returns></returns>
        public double GetInitMaxTesntion(double AKW, double Velocity, double Width)
        {
            return (AKW * 1000 / Velocity / 2) * Width;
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
            string BeltName;
            BeltName = ProfileName + LengthName + "U(" + Teeth + "T)";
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
            // The base size name with "U" appended, matching the "U(" in the belt name.
            return this.MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "U";
        }
        #endregion

        #region 부분품 수급

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            System.Collections.ArrayList FileName = new System.Collections.ArrayList();

            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            // Availability 1 adds nothing, and every TypeID 1 case returns an
                            // empty list.
                            FileName.Add("BELT_MTU_U");
                            break;
                        case 1:
                            break;
                        case 2:
                            FileName.Add("BELT_MTU_U");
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
