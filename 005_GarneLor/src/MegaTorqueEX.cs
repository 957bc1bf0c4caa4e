/*
 * Supplies the MegaTorqueEX power formula, belt and size names and catalog file names for a
 * TimingBelt. The power is computed at the speed dblGetRpm returns for the profile, then scaled
 * down in proportion when that speed is above the input speed.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using ClassLibrary;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace GarneLor
{
    public class MegaTorqueEX: TimingBelt
    {

        public MegaTorqueEX():base(9)
        {


        }
        public override double dblGetsngMinAKW(double DS, double dblRpmIn, Profile Profile)
        {
            double dblAKW_min = default;
            double dblRpm;

            dblRpm = dblGetRpm(dblRpmIn, Profile);

            switch (Profile.ProfileID)
            {
                case 1:
                    //MTEX14mm

                    dblAKW_min = DS * dblRpm / 1000 * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * dblRpm / 1000) - Profile.Kfact.More.K4 * Math.Pow(DS * dblRpm / 1000d, 2));
                    break;

                case 2:
                    //MTEX20mm
                    dblAKW_min = DS * dblRpm / 1000 * (Profile.Kfact.More.K1 - Profile.Kfact.More.K2 / DS - Profile.Kfact.More.K3 * Math.Log10(DS * dblRpm / 1000) - Profile.Kfact.More.K4 * Math.Pow(DS * dblRpm / 1000d, 2));
                    break;
            }

            // Linear scaling: if dblGetRpm gave 1000 for an input of 500, a power of 4 becomes 2.
            // A returned speed at or below the input is left unscaled.
            if (dblRpm > dblRpmIn)
            {
                dblAKW_min = dblAKW_min * (dblRpmIn / dblRpm);
            }

            return dblAKW_min;
        }

        public override string MakeStdBeltName(int ProfileID, string ProfileName, string LengthName, int Teeth)
        {
            string MakeSBN;


            // The profile name comes before the length, then "EX(" and the teeth: "P", "L" and 71
            // give "PLEX(71T)".
            MakeSBN = ProfileName + LengthName + "EX(" + Conversions.ToString(Teeth) + "T)";
            return MakeSBN;

        }

        public override string MakeSizeNameS(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {
            return MakeSizeName(ProfileID, ProfileName, LengthName, Teeth, Width) + "EX";
        }

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            ArrayList GetBFN = new ArrayList();

            // Only TypeID 0 with Availability 0 or 1 yields a name; otherwise the list is empty.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            GetBFN.Add("BELT_MTEX_G");
                            break;
                        case 1:
                            GetBFN.Add("BELT_MTEX_G");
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
