/*
 * Checks that the master XML files in the build output's Mst folder load into the static objects
 * on Main, and that broken files are reported through message boxes. Most tests rebuild that state
 * with Master.Open. The error tests edit one master file in place, construct an object that reads
 * it, and write the original text back in finally so later tests see intact data.
 */
using System;
using System.IO;
using ClassLibrary;
using Xunit;

namespace GarneLor.Tests
{
    public class MasterDataTests
    {
        /// <summary>
        /// Points at the Mst folder beside the assembly that holds Main, so tests read and edit the
        /// copies the program loads at run time.
        /// </summary>
        private static string MstPath(string name) =>
            Path.Combine(Path.GetDirectoryName(typeof(Main).Assembly.Location), "Mst", name);

        [Theory]
        [InlineData("1")]
        [InlineData("2")]
        [InlineData("3")]
        [InlineData("4")]
        public void EveryAreaLoadsAllSeriesAndTheChoices(string area)
        {
            // The catcher stays active for the whole load, so an empty Texts at the end shows that
            // no message box appeared for this area.
            using (var box = new MessageCatcher())
            {
                Master.Open(area);
                // Eleven matches the eleven series that Master.Open adds to BeltList.
                Assert.Equal(11, Main.BeltList.GetCount());
                foreach (TimingBelt belt in Main.BeltList.GetBelt())
                {
                    Assert.NotEqual("", belt.SpecName);
                    Assert.True(belt.GetProfileCount() > 0);
                }
                Assert.True(Main.TGFact.Flg);
                BeltSelectC select = new BeltSelectC();
                Assert.Equal(13, select.TypeSelect(0).Count);
                Assert.Equal(3, select.TypeSelect(1).Count);
                Assert.Empty(box.Texts);
            }
        }

        [Fact]
        public void JapaneseUiChoosesTheJapaneseSpecNames()
        {
            Master.Open();
            // The culture is restored in finally so a failed assertion cannot leave ja-JP set for
            // the tests that run afterwards.
            var culture = System.Threading.Thread.CurrentThread.CurrentUICulture;
            try
            {
                System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo("ja-JP");
                Assert.Equal("スーパートルク", new BeltSelectC().TypeSelect(0)[0].Spec_Name);
            }
            finally { System.Threading.Thread.CurrentThread.CurrentUICulture = culture; }
            Assert.Equal("ST", new BeltSelectC().TypeSelect(0)[0].Spec_Name);
        }

        [Fact]
        public void FixedProfileWithoutFittingWidthReportsThePulley()
        {
            Master.Open();
            Input input = Master.TwoPulleyInput(1, 1);
            // Drives are cleared and rebuilt because TwoPulleyInput already added one; the power
            // entries are appended after the two it added.
            input.ClearDrive();
            input.AddDrive(new Drive { Cond = 1, Rpm = 1450 });
            input.AddTransPower(60, 1);
            input.AddTransPower(0, 1);
            // With spec 1 and profile 1 fixed, the call must throw, and its ErrMsg must name the
            // pulley.
            var e = Assert.Throws<NoAvailableBeltFixedException>(() => Main.Recommend.MakeRecommend(input));
            Assert.Contains("Pulley 1", (string)e.ErrMsg);
        }

        [Fact]
        public void ServiceFactorTotalAddsApplicationRatioAndIdlers()
        {
            Master.Open();
            ServiceFactor sf = new ServiceFactor { Application = 2, RunningTime = 3, DrivingUnit = 2, SpeedRatio = 4 };
            sf.SetNumberOfIdlers(new NumberOfIdlers { Idx = 2, Num = 1 });
            // Except row 2, 16 h and over: 1.54; speed increase +0.2; ratio 4: 0.3; idler 2: 0.2
            Assert.Equal(2.2, Main.TGFact.GetSFExcept(sf));
            // GX row 2: 1.42 + 0.2 + 0.3 + 0.2
            Assert.Equal(2.1, Main.TGFact.GetSFGx(sf));
            sf.SpeedRatio = 0;
            Assert.Equal(0.0, Main.TGFact.GetSFExcept(sf));
        }

        [Fact]
        public void KmiReadsTheMeshingTable()
        {
            Master.Open();
            Assert.Equal(1.0, Main.TGFact.GetKmi(30.4));
            Assert.Equal(0.6, Main.TGFact.GetKmi(4.9));
            Assert.Equal(0.2, Main.TGFact.GetKmi(0.5));
        }

        [Theory]
        [InlineData(null, null, "could not be loaded")]
        [InlineData("<PitchP>5</PitchP>", "", "PitchP was not found")]
        [InlineData("<Td TypeS=\"1.9\"/>", "<Td TypeS=\"1,9mm\"/>", "TypeS has an invalid value")]
        [InlineData("NameEn=\"ST\"", "NameEn=\"ＳＴ\"", "NameEn has an invalid value")]
        public void BrokenMasterFileShowsItsMessage(string find, string replace, string expected)
        {
            string path = MstPath("GarneLor_oth.xml");
            string original = File.ReadAllText(path);
            try
            {
                // A null find deletes the file instead of editing it; the finally block writes the
                // saved text back and so recreates it.
                if (find == null) File.Delete(path);
                else File.WriteAllText(path, ReplaceFirst(original, find, replace));
                using (var box = new MessageCatcher())
                {
                    // Area 4 is set before the belt is constructed; the assertions expect it to
                    // end with an empty SpecName and a message naming the file and the problem.
                    config.UIArea = "4";
                    SuperTrque belt = new SuperTrque();
                    Assert.Equal("", belt.SpecName);
                    Assert.Contains("GarneLor_oth.xml", box.All);
                    Assert.Contains(expected, box.All);
                }
            }
            finally { File.WriteAllText(path, original); }
        }

        [Fact]
        public void BrokenFactorFileClearsTheFlag()
        {
            string path = MstPath("TG_Fact.xml");
            string original = File.ReadAllText(path);
            try
            {
                // Renaming both the opening and the closing KmiList tag keeps the XML well formed,
                // so only the missing element is reported.
                File.WriteAllText(path, original.Replace("<KmiList>", "<KmList>").Replace("</KmiList>", "</KmList>"));
                using (var box = new MessageCatcher())
                {
                    Assert.False(new TGFact().Flg);
                    Assert.Contains("KmiList was not found", box.All);
                }
            }
            finally { File.WriteAllText(path, original); }
        }

        /// <summary>
        /// Replaces only the first ordinal match; find must occur in s, because an index of -1
        /// makes Substring throw ArgumentOutOfRangeException.
        /// </summary>
        private static string ReplaceFirst(string s, string find, string replace)
        {
            int i = s.IndexOf(find, StringComparison.Ordinal);
            return s.Substring(0, i) + replace + s.Substring(i + find.Length);
        }
    }
}
