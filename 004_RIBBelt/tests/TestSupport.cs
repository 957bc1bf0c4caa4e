using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using ClassLibrary;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace RIB_Belt.Tests
{
    /// <summary>
    /// Closes every message box that a call shows and keeps its text, so error paths can run
    /// without a user.
    /// </summary>
    public sealed class MessageCatcher : IDisposable
    {
        private readonly Timer timer = new Timer { Interval = 100 };
        public readonly List<string> Texts = new List<string>();

        public MessageCatcher()
        {
            timer.Tick += (s, e) =>
            {
                var open = new List<System.Windows.Forms.Form>();
                foreach (System.Windows.Forms.Form f in Application.OpenForms) open.Add(f);
                foreach (System.Windows.Forms.Form f in open)
                {
                    if (!f.GetType().Name.Contains("MessageBox") && !f.GetType().Name.Contains("ExceptionDialog")) continue;
                    FieldInfo fi = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    Texts.Add(fi != null ? (string)fi.GetValue(f) : f.Text);
                    f.Close();
                }
            };
            timer.Start();
        }

        public string All => string.Join("\n", Texts);

        public void Dispose()
        {
            timer.Stop();
            timer.Dispose();
        }
    }

    /// <summary>
    /// Settings and objects as the menu and the tool's window create them.
    /// </summary>
    public static class Setup
    {
        public static string Dir => Path.GetDirectoryName(typeof(Setup).Assembly.Location);

        public static void Config(string area = "1", string language = "2")
        {
            Environment.CurrentDirectory = Dir;
            config.UIArea = area;
            config.UIStandard = 0;
            config.UILanguage = language;
            // The culture the menu's Start sets for its language.
            System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(language == "1" ? "ja-JP" : "en-US");
            config.UILength = "1";
            config.UIForce = "1";
            config.Power = "1";
            AppConfig.UserType = "2";
        }

        /// <summary>The master data and objects of Main.OpenMaster, without the window.</summary>
        public static void Objects(string area = "1")
        {
            Config(area);
            Main.RibBelt = new RibBelt();
            Main.RibBelt.GetMst(area, 0);
            Main.RibFact = new RibFact();
            Main.RibFact.GetMst();
            Main.Calc = new Calc();
            Main.Calc.RibBelt = Main.RibBelt;
            Main.Input = new Input();
            Main.Recommend = new Recommend();
            Main.Recommend.AllReset();
            Main.Adjust = new Adjust();
            Main.Result = new Result();
            Main.Picture = new Picture();
            Main.ServiceFactor = new ServiceFactor();
            Main.PreparePrint = new GarneLor.PreparePrint();
        }

        /// <summary>
        /// Two pulleys 400 mm apart: 100 mm driving at 1450 rpm, 200 mm driven taking 2 kW; SF 1.3.
        /// </summary>
        public static Input TwoPulleyInput(int specID = 0, int formID = 0, double rpm = 1450)
        {
            Input input = new Input();
            input.SpecID = specID;
            input.FormID = formID;
            input.Rotation = 0;
            input.PowerUnit = 1;
            input.InputMode = 0;
            input.SF = 1.3;
            input.AddLayout(new Layout { No = 1, Xcoord = 0, Ycoord = 0, InOut = 0, PulleyDia = 100 });
            input.AddLayout(new Layout { No = 2, Xcoord = 400, Ycoord = 0, InOut = 0, PulleyDia = 200 });
            input.AddDrive(new GarneLor.Drive { Cond = 1, Rpm = (float)rpm, Rate = 100 });
            input.AddTransPower(0, 1);
            input.AddTransPower(2, 1);
            input.AddLoadList(new GarneLor.Load { No = 1, LoadChk = 1 });
            input.AddLoadList(new GarneLor.Load { No = 2, LoadChk = 1 });
            Main.Input = input;
            return input;
        }
    
        /// <summary>The tool's window as the menu opens it (Load runs: master data, tabs).</summary>
        public static Main Window(string area = "1", string language = "2")
        {
            Config(area, language);
            Main m = new Main();
            m.Show();
            Application.DoEvents();
            return m;
        }

        /// <summary>
        /// Types the two-pulley drive into the input tab: 100 mm at (0, 0) driving 200 mm at
        /// (400, 0), 1450 rpm, 2 kW taken by pulley 2; service factor 1.3 as the dialog's Set
        /// leaves it.
        /// </summary>
        public static void TypeTwoPulleys(Main m, string rpm = "1450")
        {
            m.nudPulleyCount.Value = 2;
            m.nudCondCount.Value = 1;
            SetRow(m.grdLayout, 0, "0", "0", "100");
            SetRow(m.grdLayout, 1, "400", "0", "200");
            m.grdTransmission.Rows[0].Cells[3].Value = rpm;
            m.grdTransmission.Rows[4].Cells[3].Value = "2";
            Main.Input.SF = 1.3;
        }

        private static void SetRow(DataGridView grd, int row, string x, string y, string dia)
        {
            grd.Rows[row].Cells[1].Value = x;
            grd.Rows[row].Cells[2].Value = y;
            grd.Rows[row].Cells[4].Value = dia;
        }

        /// <summary>Calculate, then the recommend, layout and result tabs in turn.</summary>
        public static void ToResult(Main m)
        {
            Assert.True(m.Calculate());
            m.tabCtrl.SelectedIndex = 1;
            m.tabCtrl.SelectedIndex = 2;
            m.tabCtrl.SelectedIndex = 3;
            Application.DoEvents();
        }

        /// <summary>The text lines of a PDF the report engine stand-in wrote.</summary>
        public static string PdfText(string path)
        {
            return System.Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path));
        }
    }
}
