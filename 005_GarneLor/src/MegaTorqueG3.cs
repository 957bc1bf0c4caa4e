/*
 * Supplies the MegaTorqueG3 power formula, belt and size names and catalog file names for a
 * TimingBelt. Profile 1 has its own formula with a correction for pulleys under 32 teeth. Profile
 * 2 uses the same form as the EX and GPlus belts, and any other ProfileID yields 0. The power is
 * scaled down when dblGetRpm returns a speed above the input.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using ClassLibrary;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using static ClassLibrary.Utils;
using System.Runtime.CompilerServices;
namespace GarneLor
{
    public class MegaTorqueG3 : TimingBelt
    {


        public MegaTorqueG3() : base(8)
        {
        }

        public override double dblGetsngMinAKW(double DS, double dblRpmIn, Profile Profile)
        {
            double dblAKW = default;
            double dblRpm;
            double dblK;
            double Velo;
            double dblWF;
            int Teeth;

            Teeth = intCalcTeeth(DS, Profile.PitchP);
            dblRpm = dblGetRpm(dblRpmIn, Profile);

            switch (Profile.ProfileID)
            {
                case 1:
                    //MTG3mm               

                    if (Teeth < 32)
                    {
                        // Below 32 teeth the factor drops by 0.01 for each unit that config.pai *
                        // DS / Profile.PitchP falls under 32, so a value of 28 gives 0.96.
                        dblK = 0.01 * ((config.pai * DS / Profile.PitchP) - 32d) + 1d;
                    }
                    else
                        dblK = 1.0;

                    dblWF = dblRpm / 500d;
                    Velo = dblVelocity(DS, dblRpm); //m/sec

                    // With dblK at 1, the second term vanishes and Velo cancels, leaving
                    // x*(K1*1.95/1.7 - K2/dblRpm - 1.3*K3*log10(x) - K4*x²)/0.29 with x =
                    // DS*dblRpm/1000. Below 1, the formula also subtracts 10*dblWF*(1-dblK)*Velo;
                    // at 1000 rpm and dblK 0.96 that is 0.8*Velo.
                    dblAKW = ((DS * (dblRpm / 1000d) * (Profile.Kfact.More.K1 * 1.95 / 1.7 - Profile.Kfact.More.K2 / dblRpm - Profile.Kfact.More.K3 * 1.3 * Math.Log10(DS * (dblRpm / 1000d)) - Profile.Kfact.More.K4 * Math.Pow((DS * (dblRpm / 1000)), 2d))) / 0.29 / Velo * dblK - 10d * dblWF * (1.0 - dblK)) * Velo;

                    // The three factors multiply to 2.34375.
                    dblAKW = dblAKW * 1.5 * 1.25 * 1.25;
                    break;

                // Profile 2 divides K2 by DS, where profile 1 divides it by dblRpm.
                case 2:

                    //MTG5mm        
                    dblAKW = DS * dblRpm / 1000 * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * dblRpm / 1000d) - Profile.Kfact.More.K4 * Math.Pow(DS * dblRpm / 1000, 2));
                    break;
            }

            if (dblRpm > dblRpmIn)
            {
                dblAKW = dblAKW * (dblRpmIn / dblRpm);
            }

            return dblAKW;
        }


        public override string MakeStdBeltName(int ProfileID, string ProfileName, string LengthName, int Teeth)
        {
            string MakeSBN;


            MakeSBN = ProfileName + LengthName + "G3(" + Conversions.ToString(Teeth) + "T)";
            return MakeSBN;

        }

        public override string MakeSizeNameS(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {
            return MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "G3";
        }

        public override System.Collections.ArrayList GetBeltFileName(int TypeID,int Availability)
        {
            ArrayList GetBFN = new ArrayList();

            // Only TypeID 0 with Availability 0 or 1 yields a name; all else returns an empty
            // list.
            switch (TypeID)
            {
                case 0:
                    switch (Availability) { 
                        case 0:
                            GetBFN.Add("BELT_MTG3_G");
                            break;
                        case 1:
                            GetBFN.Add("BELT_MTG3_G");                            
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
                    
                default:
                    break;
            }

            return GetBFN;
        }
    }
}
