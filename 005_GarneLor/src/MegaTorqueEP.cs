/*
 * Supplies MegaTorqueEP formulas for a TimingBelt: rated power from pulley size and speed,
 * required width from that power and a teeth-based length factor, names, width conversion,
 * tensions and catalog file names. Unlike the other belt classes here, the power formula uses the
 * input speed directly, with no dblGetRpm adjustment.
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
    public class MegaTorqueEP : TimingBelt
    {
        public MegaTorqueEP() : base(10)
        {
        }
        public override double dblGetsngMinAKW(double DS, double dblRpm, Profile Profile)
        {
            // With x = DS * dblRpm / 1000, returns x*K1 - (dblRpm/1000)*K2 - x³*K3 -
            // x*log10(x)*K4, using the profile's Kfact.More values. If DS or dblRpm is zero,
            // log10(0) is negative infinity and the result is NaN.
            double dblAKW = DS * dblRpm / 1000d * Profile.Kfact.More.K1 - dblRpm / 1000d * Profile.Kfact.More.K2 - Math.Pow(DS * dblRpm / 1000d, 3) * Profile.Kfact.More.K3 - DS * dblRpm / 1000 * Math.Log10(DS * dblRpm / 1000d) * Profile.Kfact.More.K4;

            return dblAKW;

        }

        public override double dblGetNEEDW(double KWD, double AKW, double KMI, double Teeth, Profile Profile)
        {
            double dblKL = dblGetKLFact(Teeth, Profile);
            // Width grows linearly with the power ratio: StdWidth 40, KWD 6, AKW 2, KMI 1 and a
            // length factor of 1 give 40/10 * 6/2 = 12.
            double dblW = Profile.StdWidth / 10d * (KWD / (AKW * KMI * dblKL));
            return dblW;

        }


        public double dblGetKLFact(double Teeth, Profile Profile)
        {

            double dblT = Convert.ToDouble(ClassLibrary.Utils.Truncate(new decimal(Teeth), 0));
            double dblKL;




            // Teeth are truncated first, so 114.9 counts as 114. Profile 1 has five bands and all
            // others have six; 120 teeth gives 1.0 for profile 1 and 0.95 otherwise.
            if (Profile.ProfileID == Conversions.ToDouble("1"))
            {


                if (dblT <= 76)
                {
                    dblKL = 0.8;
                }
                else if (dblT <= 114)
                {
                    dblKL = 0.9;

                }
                else if (dblT <= 153)
                {
                    dblKL = 1;

                }
                else if (dblT <= 220)
                {
                    dblKL = 1.1;

                }
                else
                {
                    dblKL = 1.2;

                }

            }

            else
            {

                if (dblT <= 85)
                {
                    dblKL = 0.8;
                }
                else if (dblT <= 115)
                {
                    dblKL = 0.9;

                }
                else if (dblT <= 136)
                {
                    dblKL = 0.95;

                }
                else if (dblT <= 175)
                {
                    dblKL = 1;

                }
                else if (dblT <= 225)
                {
                    dblKL = 1.05;

                }
                else
                {
                    dblKL = 1.1;

                }
                    
            }

            return dblKL;

        }

        public override string MakeStdBeltName(int ProfileID, string ProfileName, string LengthName, int Teeth)
        {
            string MakeSBN;


            // Puts the length before the profile name, the reverse of the other belt classes:
            // LengthName "L", ProfileName "P" and 71 teeth give "LPEP(71T)".
            MakeSBN = LengthName + ProfileName + "EP(" + Conversions.ToString(Teeth) + "T)";

            return MakeSBN;

        }

        public override string MakeSizeNameS(int ProfileID, string ProfileName, string LengthName, int Teeth, double Width)
        {

            // Rounds the width up to a whole number, so 24.2 with the names above gives "LP25EP".
            return LengthName + ProfileName + Math.Ceiling(new decimal(Width)).ToString() + "EP";

        }
        //--------------------------

        public override double GetWidthF(double Width, int ProfileID, double Widfk)
        {
            // Divides by StdWidth/10, the reverse of the scaling in dblGetNEEDW, then rounds to
            // two places with halves away from zero: Width 12 with StdWidth 40 gives 3.00.
            double dblWidth = Width * 10 / GetProfile(ProfileID).StdWidth;
            dblWidth = Math.Round(dblWidth, 2, MidpointRounding.AwayFromZero);
            return dblWidth;
        }

        public double GetInitMaxTesntion(double ValidTension)
        {
            double wT = 0;
            // Both initial tensions are half the given tension times a margin: 100 gives 65 here
            // and 60 from GetInitMinTesntion.
            wT = ValidTension / 2d * 1.3;
            return wT;
        }

        public double GetInitMinTesntion(double ValidTension)
        {
            double wT = 0;
            wT = ValidTension / 2d * 1.2;
            return wT;
        }

        public double NeedMinTention(int ProfileID, double Width)
        {
            double Mintntion = 0;

            // Profile 1 needs 5 per unit of width and all others need 12, so Width 20 gives 100 or
            // 240.
            if (ProfileID == 1)
            {
                Mintntion = Width * 5;
            }
            else
            {
                Mintntion = Width * 12;
            }

            return Mintntion;
        }

        public override System.Collections.ArrayList GetBeltFileName(int TypeID, int Availability)
        {
            ArrayList GetBFN = new ArrayList();

            // Only TypeID 0 with Availability 0 or 1 adds a name; every other combination returns
            // an empty list, never null.
            switch (TypeID)
            {
                case 0:
                    switch (Availability)
                    {
                        case 0:
                            GetBFN.Add("BELT_MTEP_G");
                            break;
                        case 1:
                            GetBFN.Add("BELT_MTEP_G");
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
