/*
 * Supplies the SuperTorqueGPlus power formula, belt and size names and catalog file names for a
 * TimingBelt. The power uses one formula for every profile. It is computed at the speed from
 * dblGetRpm and scaled down in proportion when that speed exceeds the input.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using ClassLibrary;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

using static ClassLibrary.Utils;
namespace GarneLor
{
    public class SuperTorqueGPlus : TimingBelt
    {

        public SuperTorqueGPlus() : base(11)
        {
        }
        public override double dblGetsngMinAKW(double DS, double dblRpmIn, Profile Profile)
        {
            double dblAKW;
            double dblRpm;

            // The result below is x*(K1 - K2/DS - K3*log10(x) - K4*x²) with x = DS*dblRpm/1000,
            // the same form as MegaTorqueEX but with no ProfileID switch.
            dblRpm = dblGetRpm(dblRpmIn, Profile);


                    //GPlus															
                    dblAKW = DS * (dblRpm / 1000d) * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3*Math.Log10(DS * (dblRpm/1000d)) - Profile.Kfact.More.K4*Math.Pow(DS * (dblRpm / 1000d),2));
            
            // For example, a power of 3 at a returned 1200 rpm for an input of 600 becomes 1.5.
            if (dblRpm > dblRpmIn)
            {
                dblAKW = dblAKW * (dblRpmIn / dblRpm);
            }

            return dblAKW;

        }
        public override string MakeStdBeltName(int ProfileID, string ProfileName, string LengthName, int Teeth)
        {
            string MakeSBN;


            // Adds no series suffix: "P", "L" and 71 teeth give "PL(71T)".
            MakeSBN = ProfileName + LengthName + "(" + Conversions.ToString(Teeth) + "T)";
            return MakeSBN;

        }

        public override string MakeSizeNameS(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {
            // Unlike the MegaTorque classes, this returns the base size name with no suffix.
            return MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width);
        }

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            ArrayList GetBFN = new ArrayList();
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            GetBFN.Add("BELT_GPLUS_G_S");
                            break;
                        case 1:
                            GetBFN.Add("BELT_GPLUS_G_S");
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
