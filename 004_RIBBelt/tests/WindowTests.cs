/*
 * Drives the window through its tabs as a user would and checks both the static Main objects and
 * the controls. Each test opens a fresh window inside a MessageCatcher, whose timer closes message
 * boxes on the test thread and records their text; Pump runs the message loop so that timer can
 * tick, and an empty messages.All means no box was shown. Dialogs opened with ShowDialog are
 * driven by a WinForms timer that finds the open form and works it, because the call blocks until
 * the dialog closes. Master files the tests change are written back in finally blocks, and PDFs
 * and logs go to the temp folder, deleted first.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using ClassLibrary;
using Xunit;

namespace RIB_Belt.Tests
{
    /// <summary>
    /// The jobs of the tool's window, each on input typed into the window as the menu opens it.
    /// </summary>
    public class WindowTests
    {
        /// <summary>Runs a job on a fresh window with message boxes caught; closes the window after.</summary>
        private static void WithWindow(Action<Main, MessageCatcher> job)
        {
            // The catcher is created before the window so that boxes shown during Load are caught
            // too, and it is disposed only after Close.
            using (MessageCatcher messages = new MessageCatcher())
            {
                Main m = Setup.Window();
                try
                {
                    job(m, messages);
                }
                finally
                {
                    // Closing in finally keeps a failed assertion from leaving the window open for
                    // the next test.
                    m.Close();
                }
            }
        }

        /// <summary>Runs body with the PDF-reader stand-in recording the opened files in log.</summary>
        private static void WithReaderLog(string log, Action body)
        {
            // The previous value is restored afterwards; if it was unset, passing null removes the
            // variable again.
            string before = Environment.GetEnvironmentVariable("PDF_READER_LOG");
            Environment.SetEnvironmentVariable("PDF_READER_LOG", log);
            try
            {
                body();
            }
            finally
            {
                Environment.SetEnvironmentVariable("PDF_READER_LOG", before);
            }
        }

        /// <summary>Waits for the catcher (its timer runs on this thread) to record a message.</summary>
        private static void Pump(int ms = 400)
        {
            // Always waits the full time. Each DoEvents lets the catcher's 100 ms timer tick, so
            // the default 400 ms gives it about four chances.
            DateTime end = DateTime.Now.AddMilliseconds(ms);
            while (DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
        }

        [Fact]
        public void OpenLoadsTheMasterAndTheTabs()
        {
            WithWindow((m, messages) =>
            {
                // The new window must be the instance that My.MyProject.Forms.Main returns.
                Assert.Same(m, My.MyProject.Forms.Main);
                Assert.Equal(2, m.cboSpec.Items.Count);
                // Picking the second spec refills the form list with three forms.
                m.cboSpec.SelectedIndex = 1;
                Assert.Equal(3, m.cboForm.Items.Count);
                Assert.NotNull(m.tabCtrl.TabPages[4].BackgroundImage);
                Assert.True(config.BeltDesignConfig.IsShow);
                Assert.Equal("", messages.All);
            });
        }

        [Fact]
        public void BrokenMasterShowsTheErrorAndReturns()
        {
            string path = Path.Combine(Setup.Dir, "Mst", "RIB_Belt", "RIB_Belt_euro.xml");
            string good = File.ReadAllText(path);
            try
            {
                // Deleting this element from the area-2 master makes Load fail. The window must
                // then report the file and the element, and close itself.
                File.WriteAllText(path, good.Replace("<ValueY>2.0</ValueY>", ""));
                using (MessageCatcher messages = new MessageCatcher())
                {
                    Setup.Config("2");
                    Main m = new Main();
                    bool stuck = false;
                    // If the window stayed open, ShowDialog would never return. The guard closes
                    // it after 5 s and sets stuck, so the test fails instead of hanging.
                    System.Windows.Forms.Timer guard = new System.Windows.Forms.Timer { Interval = 5000 };
                    guard.Tick += (s, e) => { guard.Stop(); stuck = true; m.Close(); };
                    guard.Start();
                    m.ShowDialog();
                    guard.Stop();
                    Assert.False(stuck);
                    Assert.Contains("RIB_Belt_euro.xml", messages.All);
                    Assert.Contains("ValueY", messages.All);
                    Assert.True(config.BeltDesignConfig.IsShow);
                }
            }
            finally
            {
                File.WriteAllText(path, good);
            }
        }

        [Theory]
        [InlineData("1", "入力", "数値を入力してください")]
        [InlineData("2", "Input", "must be a number")]
        public void WindowSpeaksTheMenuLanguage(string language, string caption, string message)
        {
            using (MessageCatcher messages = new MessageCatcher())
            {
                Main m = Setup.Window("1", language);
                try
                {
                    Assert.Equal(caption, m.tabInput.Text);
                    Setup.TypeTwoPulleys(m);
                    // Text in pulley 2's X cell makes Calculate refuse, and the message appears in
                    // the chosen language.
                    m.grdLayout.Rows[1].Cells[1].Value = "abc";
                    Assert.False(m.Calculate());
                    Pump();
                    Assert.Contains(message, messages.All);
                }
                finally
                {
                    m.Close();
                    // Resets the settings because the UI culture set for language 1 would
                    // otherwise stay on the thread for later tests.
                    Setup.Config();
                }
            }
        }

        [Fact]
        public void CalculateRecommendsFromTypedInput()
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                // The click calculates and moves to the recommend tab (index 1), which lists two
                // candidates for this drive.
                m.btnCalculation.PerformClick();
                Assert.Equal(1, m.tabCtrl.SelectedIndex);
                Assert.Equal(2, Main.Recommend.GetCount());
                Assert.Equal(1450, Main.Input.GetDrive(1).Rpm);
                // The 2 typed into row 4, column 3 of the transmission grid arrives as
                // GetTransPower(1, 2).
                Assert.Equal(2, Main.Input.GetTransPower(1, 2));
                Assert.Equal("", messages.All);
            });
        }

        [Theory]
        [InlineData(1, 1, "abc", "must be a number")]
        [InlineData(1, 4, "", "Enter")]
        [InlineData(1, 4, "0", "greater than 0")]
        public void CalculateRefusesBadCells(int row, int col, string value, string text)
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                // Column 1 is a pulley's X and column 4 its diameter (see SetRow). The cases are
                // text in X, an empty diameter and a zero diameter; each must turn the cell red
                // and leave no candidates.
                m.grdLayout.Rows[row].Cells[col].Value = value;
                Assert.False(m.Calculate());
                Pump();
                Assert.Contains(text, messages.All);
                Assert.Equal(Color.Red, m.grdLayout.Rows[row].Cells[col].Style.BackColor);
                Assert.Equal(0, Main.Recommend.GetCount());
            });
        }

        [Fact]
        public void NoBeltIsShownAsAMessage()
        {
            WithWindow((m, messages) =>
            {
                // At 12000 rpm no belt is offered, so Calculate returns false and shows the reason
                // in a box.
                Setup.TypeTwoPulleys(m, "12000");
                Assert.False(m.Calculate());
                Pump();
                Assert.Contains("No belt", messages.All);
                Assert.Equal(0, Main.Recommend.GetCount());
            });
        }

        [Fact]
        public void ServiceFactorDialogSetsTheFactor()
        {
            WithWindow((m, messages) =>
            {
                // The assertions after PerformClick rely on the dialog having closed. This timer,
                // ticking inside the dialog's message loop, chooses application 2, driving unit 2,
                // running time 3 and environment 4, then presses Set.
                System.Windows.Forms.Timer t = new System.Windows.Forms.Timer { Interval = 100 };
                t.Tick += (s, e) =>
                {
                    foreach (System.Windows.Forms.Form f in Application.OpenForms)
                    {
                        frmServiceFactor sf = f as frmServiceFactor;
                        if (sf == null) continue;
                        t.Stop();
                        sf.optApplication2.Checked = true;
                        sf.optDrivingUnit2.Checked = true;
                        sf.optRunningTime3.Checked = true;
                        sf.chkUseEnv4.Checked = true;
                        sf.btnSet.PerformClick();
                        return;
                    }
                };
                t.Start();
                m.btnServiceFactor.PerformClick();
                // More[2].hr3 1.4 + Ke[4] 0.2
                Assert.Equal(1.6, Main.Input.SF, 6);
                Assert.Equal(1.6, Main.ServiceFactor.TotalSF, 6);
                Assert.Equal("1.6", m.txtService.Text);
                Assert.Equal("", messages.All);
            });
        }

        [Fact]
        public void ChoosingARecommendationDrawsIt()
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                m.btnCalculation.PerformClick();
                Assert.Equal(2, m.grdRecommend.Rows.Count);
                // Column 7 holds the candidate's id. Moving the current cell to that row must
                // select it, copy its form into the input and draw it.
                int other = Convert.ToInt32(m.grdRecommend.Rows[1].Cells[7].Value);
                m.grdRecommend.CurrentCell = m.grdRecommend.Rows[1].Cells[0];
                Assert.Equal(other, Main.Recommend.RecommendID);
                Assert.Equal(Main.Recommend.GetRecommend().FormID, Main.Input.SelFormID);
                Assert.NotNull(m.pctRecommend.Image);

                // A header click sorts by that column, ascending first, then descending.
                System.Reflection.MethodInfo sort = MethodInfoOf("grdRecommend_SortCompare");
                // In DataGridView terms, row index -1 is the header. Invoking the handler twice on
                // column 3 flips the order from ascending to descending.
                DataGridViewCellMouseEventArgs ribs = new DataGridViewCellMouseEventArgs(3, -1, 0, 0, new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0));
                sort.Invoke(m, new object[] { m.grdRecommend, ribs });
                Assert.True(Convert.ToInt32(m.grdRecommend.Rows[0].Cells[3].Value) <= Convert.ToInt32(m.grdRecommend.Rows[1].Cells[3].Value));
                sort.Invoke(m, new object[] { m.grdRecommend, ribs });
                Assert.True(Convert.ToInt32(m.grdRecommend.Rows[0].Cells[3].Value) > Convert.ToInt32(m.grdRecommend.Rows[1].Cells[3].Value));
                Assert.Equal(SortOrder.Descending, m.grdRecommend.Columns[3].HeaderCell.SortGlyphDirection);
                m.btnGoToAdjust.PerformClick();
                Assert.Same(m.tabAdjust, m.tabCtrl.SelectedTab);
                Assert.Equal("", messages.All);
            });
        }

        [Fact]
        public void RevisitingRecommendKeepsTheDesign()
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                m.btnCalculation.PerformClick();
                // The first-listed candidate (list index 0) is the lower row; then the other one.
                Assert.Equal(0, Convert.ToInt32(m.grdRecommend.Rows[1].Cells[7].Value));
                // Both rows are designed in turn. Going back to the recommend tab and returning to
                // adjust must keep the same Adjust object and its chosen standard belt, not
                // rebuild them.
                foreach (int row in new[] { 1, 0 })
                {
                    m.grdRecommend.CurrentCell = m.grdRecommend.Rows[row].Cells[0];
                    int id = Main.Recommend.RecommendID;
                    m.btnGoToAdjust.PerformClick();
                    // Picks the first standard belt longer than the calculated length; FindIndex
                    // gives -1 when none is longer.
                    int pick = Main.Adjust.StdBeltList.FindIndex(s => s.StdBeltLength > Main.Adjust.CalcLength);
                    m.cboStdBelt.SelectedIndex = pick;
                    m.btnAdjust.PerformClick();
                    Adjust adjusted = Main.Adjust;
                    m.tabCtrl.SelectedIndex = 1;
                    Assert.Equal(id, Main.Recommend.RecommendID);
                    m.tabCtrl.SelectedIndex = 2;
                    Assert.Same(adjusted, Main.Adjust);
                    Assert.Equal(Main.Adjust.StdBeltList[pick].StdBeltName, m.lblAdjustInfo.Text);
                    m.tabCtrl.SelectedIndex = 1;
                }
                Assert.Equal("", messages.All);
            });
        }

        [Fact]
        public void LinearMoveReachesTheStandardLength()
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                m.btnCalculation.PerformClick();
                m.btnGoToAdjust.PerformClick();
                Assert.True(m.cboStdBelt.Items.Count > 0);
                // The first longer standard belt, so the move has to lengthen the belt.
                int pick = Main.Adjust.StdBeltList.FindIndex(s => s.StdBeltLength > Main.Adjust.CalcLength);
                m.cboStdBelt.SelectedIndex = pick;
                // With direction 0, reaching the longer belt pushes pulley 2 past its typed X of
                // 400.
                m.txtDirection.Text = "0";
                m.btnAdjust.PerformClick();
                double target = Main.Adjust.StdBeltList[pick].StdBeltLength;
                // Both the adjust state and the selected recommendation must carry the standard
                // length, to one decimal.
                Assert.Equal(target, Main.Adjust.CalcLength, 1);
                Assert.Equal(target, Main.Recommend.GetRecommend().CalcLength, 1);
                Assert.True(Main.Adjust.LayoutList[1].Xcoord > 400);
                Assert.Equal(Main.Adjust.StdBeltList[pick].StdBeltName, m.lblAdjustInfo.Text);
                m.btnGoToDetails.PerformClick();
                Assert.Same(m.tabResult, m.tabCtrl.SelectedTab);
                // MSG_031 is the BeltSize text the print test sees before any adjustment, so a
                // different text here shows the belt now has a standard size.
                Assert.NotEqual(ResourceText("MSG_031"), m.lblBeltSizeText.Text);
                Assert.NotNull(m.pbxBelt1.Image);
                Assert.Contains(ResourceText("MSG_061"), m.TxtWarningMessage.Text);
                // The result tab shows the very image object of the adjust tab.
                Assert.Same(m.pctAdjust.Image, m.pctResult.Image);
                Assert.Equal("", messages.All);

                // A shorter length is out of reach moving on in the same direction.
                m.tabCtrl.SelectedIndex = 2;
                // This belt is one step shorter than the one picked. Moving on in the same
                // direction from the lengthened layout cannot reach it.
                m.cboStdBelt.SelectedIndex = pick - 1;
                m.btnAdjust.PerformClick();
                Pump();
                Assert.Contains("did not reach", messages.All);
            });
        }

        [Fact]
        public void ArmMoveTurnsThePulleyAroundThePivot()
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                m.btnCalculation.PerformClick();
                m.btnGoToAdjust.PerformClick();
                int pick = Main.Adjust.StdBeltList.FindIndex(s => s.StdBeltLength > Main.Adjust.CalcLength);
                m.cboStdBelt.SelectedIndex = pick;
                m.optRotational.Checked = true;
                // The pivot at (400, -100) is 100 below pulley 2 at (400, 0), so an arm move keeps
                // pulley 2 on a circle of radius 100 around it.
                m.txtArmX.Text = "400";
                m.txtArmY.Text = "-100";
                m.btnAdjust.PerformClick();
                Layout moved = Main.Adjust.LayoutList[1];
                Assert.Equal(100, Math.Sqrt(Math.Pow(moved.Xcoord - 400, 2) + Math.Pow(moved.Ycoord + 100, 2)), 1);
                Assert.Equal(Main.Adjust.StdBeltList[pick].StdBeltLength, Main.Adjust.CalcLength, 1);
                Assert.Equal("", messages.All);

                // A spring on the arm: tension line, spring line and their forces.
                m.chkSpring.Checked = true;
                m.txtSpringLength.Text = "50";
                m.txtSpringTension.Text = "100";
                m.btnAdjust.PerformClick();
                // The checkbox and the spring inputs are taken up on the next Adjust, which
                // records the spring and gives positive belt and spring forces.
                Assert.Equal(1, Main.Adjust.SpringChk);
                Assert.True(Main.Adjust.BeltForce > 0);
                Assert.True(Main.Adjust.SpringForce > 0);
                Assert.Equal("", messages.All);

                // A click in the drawing puts the pulley on the arm through the clicked point.
                double before = Main.Adjust.LayoutList[1].Ycoord;
                // Invokes the private click handler directly with the point (300, 200) in the
                // picture box. The pulley must leave its Y yet stay 100 from the pivot, and the
                // recommendation's length must follow the adjusted one.
                MethodInfoOf("pctAdjust_MouseClick").Invoke(m, new object[] { m.pctAdjust, new MouseEventArgs(MouseButtons.Left, 1, 300, 200, 0) });
                Layout clicked = Main.Adjust.LayoutList[1];
                Assert.NotEqual(before, clicked.Ycoord);
                Assert.Equal(100, Math.Sqrt(Math.Pow(clicked.Xcoord - 400, 2) + Math.Pow(clicked.Ycoord + 100, 2)), 1);
                Assert.Equal(Main.Adjust.CalcLength, Main.Recommend.GetRecommend().CalcLength, 3);
            });
        }

        private static System.Reflection.MethodInfo MethodInfoOf(string name)
        {
            // Reaches Main's private instance handlers by reflection. A wrong name gives null, and
            // the Invoke that follows then throws NullReferenceException.
            return typeof(Main).GetMethod(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
        }

        /// <summary>The result tab's calculation grid (a private property of Main.ResultCommands.cs).</summary>
        private static DataGridView CalcGrid(Main m)
        {
            return (DataGridView)typeof(Main).GetProperty("grdCalcResult", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(m);
        }

        private static string ResourceText(string key)
        {
            // Looks the key up in RIB_Belt.ResourceMessage for the current UI culture, so expected
            // texts follow the culture that Setup.Config set.
            return new System.Resources.ResourceManager("RIB_Belt.ResourceMessage", typeof(Main).Assembly).GetString(key);
        }

        [Fact]
        public void ResultRecalculationChecksAndRollsBack()
        {
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                Setup.ToResult(m);
                // After ToResult the service factor and the calculation grid are filled; row 0,
                // column 1 holds the rpm unit.
                Assert.NotEqual("", m.lblSFResult.Text);
                Assert.Equal("rpm", Convert.ToString(CalcGrid(m).Rows[0].Cells[1].Value));
                // The typed tension is measured against this value: 1 is refused as below it, and
                // this value plus 10 is accepted.
                double logical = Main.Recommend.GetRecommend().MaxInitTension;

                m.optwithoutSpring.Checked = true;
                m.txtInitTension.Text = "1";
                m.btnRecalc.PerformClick();
                Pump();
                Assert.Contains("at least", messages.All);
                // The refused value must not take effect, so FSelectTension stays 0.
                Assert.Equal(Color.Red, m.txtInitTension.BackColor);
                Assert.Equal(0, Main.Result.FSelectTension);

                m.txtInitTension.Text = Math.Ceiling(logical + 10).ToString();
                // With a tension that passes, a typed count of 6 becomes the selected
                // recommendation's SelMaxNum and the shown belt count.
                m.txtInputNumber.Text = "6";
                m.btnRecalc.PerformClick();
                Assert.Equal(1, Main.Result.FSelectTension);
                Assert.Equal(6, Main.Recommend.GetRecommend().SelMaxNum);
                Assert.Equal("6", m.lblBeltNumberText.Text);
                Assert.Equal("-", Convert.ToString(CalcGrid(m).Rows[6].Cells[2].Value));
            });
        }

        [Fact]
        public void InchAndPoundTensionCheckSpeaksPounds()
        {
            using (MessageCatcher messages = new MessageCatcher())
            {
                Setup.Config();
                // Length unit 2 and force unit 2 are set before the window opens, so the grids
                // take inches and the tension check speaks pounds.
                config.UILength = "2";
                config.UIForce = "2";
                Main m = new Main();
                m.Show();
                try
                {
                    Setup.TypeTwoPulleys(m);
                    // 4 in and 8 in pulleys at 16 in centres are 101.6 mm and 203.2 mm at 406.4
                    // mm, close to the metric drive.
                    m.grdLayout.Rows[0].Cells[4].Value = "4";
                    m.grdLayout.Rows[1].Cells[1].Value = "16";
                    m.grdLayout.Rows[1].Cells[4].Value = "8";
                    Setup.ToResult(m);
                    // FromTension converts the logical tension into the display unit. Floor(need +
                    // 1) always lies above need, and the refusal must quote need to one decimal
                    // with lb.
                    double need = config.FromTension(Main.Recommend.GetRecommend().MaxInitTension);
                    m.optwithoutSpring.Checked = true;
                    m.txtInitTension.Text = Math.Floor(need + 1).ToString();
                    m.btnRecalc.PerformClick();
                    Pump();
                    Assert.Equal("", messages.All);
                    Assert.Equal(1, Main.Result.FSelectTension);
                    m.txtInitTension.Text = "1";
                    m.btnRecalc.PerformClick();
                    Pump();
                    Assert.Contains("at least " + need.ToString("0.0") + " lb", messages.All);
                }
                finally
                {
                    m.Close();
                }
            }
        }

        [Fact]
        public void ProductTabOpensTheProductPdf()
        {
            string log = Path.Combine(Path.GetTempPath(), "rib_reader.log");
            // Deleting first keeps an old log from passing the check.
            File.Delete(log);
            WithReaderLog(log, () => WithWindow((m, messages) =>
            {
                m.tabCtrl.SelectedIndex = 4;
                typeof(Main).GetMethod("lblPDF_RIB_Click", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(m, new object[] { m.lblPDF_RIB, EventArgs.Empty });
                // The reader writes its log on its own time, so the test polls for up to 50 × 100
                // ms.
                for (int i = 0; i < 50 && !File.Exists(log); i++) Pump(100);
                Assert.Contains("Product_RIB.pdf", File.ReadAllText(log));
                Assert.Equal("", messages.All);
            }));
        }

        [Fact]
        public void LayoutDesignDrawsAFreeLayout()
        {
            WithWindow((m, messages) =>
            {
                m.tabCtrl.SelectedIndex = 5;
                m.grdLCLayout.Rows[0].Cells[1].Value = "0";
                m.grdLCLayout.Rows[0].Cells[2].Value = "0";
                m.grdLCLayout.Rows[0].Cells[3].Value = "100";
                m.grdLCLayout.Rows[1].Cells[1].Value = "400";
                m.grdLCLayout.Rows[1].Cells[2].Value = "0";
                m.grdLCLayout.Rows[1].Cells[3].Value = "200";
                m.btnLCCalc.PerformClick();
                // The open-belt length on the typed diameters is 800 + π × 300 / 2 + 100² / 1600 ≈
                // 1277.49, so the result text carries 1277.
                Assert.Contains("1277.", m.txtLCResult.Text);
                Assert.NotNull(m.pctLCAdjust.Image);
                Assert.Equal(2, Main.LCInput.GetLayoutCount());
                Assert.Same(m.pctLCAdjust.Image, Main.LCPicture.canvasb);
                Assert.Equal("", messages.All);

                m.grdLCLayout.Rows[1].Cells[3].Value = "abc";
                m.btnLCCalc.PerformClick();
                Pump();
                Assert.Contains("must be a number", messages.All);
            });
        }

        [Fact]
        public void LayoutDesignMovesAPulleyOnASpringArm()
        {
            WithWindow((m, messages) =>
            {
                m.tabCtrl.SelectedIndex = 5;
                // A third pulley, 60 mm at (200, -150), sits 100 above the arm pivot (200, -250)
                // typed below.
                string[,] cells = { { "0", "0", "100" }, { "400", "0", "200" }, { "200", "-150", "60" } };
                for (int r = 0; r < 3; r++)
                    for (int c = 0; c < 3; c++)
                        m.grdLCLayout.Rows[r].Cells[c + 1].Value = cells[r, c];
                m.btnLCCalc.PerformClick();
                // PK1400 is selected by its listed text, so the calculation must have offered it.
                m.cboLCStdBelt.SelectedItem = "PK1400";
                m.optLCRotational.Checked = true;
                m.txtLCArmX.Text = "200";
                m.txtLCArmY.Text = "-250";
                m.chkLCSpring.Checked = true;
                m.txtLCSpringLength.Text = "50";
                // This tension comes back as 123.4: it is cut to one decimal, not rounded to
                // 123.5.
                m.txtLCSpringTension.Text = "123.47";
                m.btnLCAdjust.PerformClick();
                Assert.Equal("", messages.All);
                Assert.Equal(1400, Main.LCAdjust.CalcLength, 1);
                Assert.Equal(3, Main.LCResult.SelectTension);
                Assert.Equal(123.4, Main.LCResult.DInitialTension, 6);
                Assert.Equal(3, Main.LCResult.SpringNo);
                Assert.Contains(m.optWithSpringINitTension.Text, m.txtLCResult.Text);
            });
        }

        [Fact]
        public void PrintAsksWhenTheSizeIsNotStandardThenWritesThePdf()
        {
            string log = Path.Combine(Path.GetTempPath(), "rib_reader_print.log");
            File.Delete(log);
            string pdf = Path.Combine(Path.GetTempPath(), "rib_window_print.pdf");
            File.Delete(pdf);
            WithReaderLog(log, () => WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                Setup.ToResult(m);
                // Before any adjustment the size is the MSG_031 text, so printing first shows a
                // non-standard size box, which the catcher closes.
                Assert.Equal(ResourceText("MSG_031"), Main.Result.BeltSize);
                // The Print form stays open until it is closed. This timer fills a customer name,
                // prepares the data, writes the PDF to the temp path and closes the form, which
                // lets btnPrint's click return.
                System.Windows.Forms.Timer t = new System.Windows.Forms.Timer { Interval = 150 };
                t.Tick += (s, e) =>
                {
                    foreach (System.Windows.Forms.Form f in Application.OpenForms)
                    {
                        Print p = f as Print;
                        if (p == null) continue;
                        t.Stop();
                        p.txtCustomer.Text = "ACME";
                        Assert.True(p.StorePrepare());
                        p.PrintTo(pdf);
                        p.Close();
                        return;
                    }
                };
                t.Start();
                m.btnPrint.PerformClick();
                Assert.Contains("not a standard size", messages.All);
                string text = Setup.PdfText(pdf);
                Assert.Contains("ACME", text);
                Assert.Contains("Table PrintResult", text);
                Assert.Contains(Main.Recommend.GetRecommend().SpecName, text);
                Assert.Contains("Table PrintTension", text);
                // The reader's log may appear later, so it is polled for up to 5 s.
                for (int i = 0; i < 50 && !File.Exists(log); i++) Pump(100);
                Assert.Contains("rib_window_print.pdf", File.ReadAllText(log));
            }));
        }

        /// <summary>
        /// The print dialog's language picks the texts of the PDF: 理論張力 is written as \uXXXX,
        /// its backslash doubled in the PDF string.
        /// </summary>
        [Theory]
        [InlineData(0, @"\\u7406\\u8AD6\\u5F35\\u529B")]
        [InlineData(1, "Logical tension")]
        public void PrintWritesTheChosenLanguage(int language, string tension)
        {
            string pdf = Path.Combine(Path.GetTempPath(), "rib_window_print_lang.pdf");
            File.Delete(pdf);
            WithReaderLog(Path.Combine(Path.GetTempPath(), "rib_reader_lang.log"), () => WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                Setup.ToResult(m);
                // The Print form is created and shown directly, without btnPrint. The using block
                // disposes it after the PDF is written.
                using (Print p = new Print())
                {
                    p.Show();
                    p.cboLanguage.SelectedIndex = language;
                    Assert.True(p.StorePrepare());
                    p.PrintTo(pdf);
                }
                Assert.Contains(tension, Setup.PdfText(pdf));
            }));
        }

        [Fact]
        public void SavedDesignReadsBackIntoEveryTab()
        {
            string file = Path.Combine(Path.GetTempPath(), "rib_design.xml");
            // These values are read from the static Main objects after the first window closes.
            // The second window must rebuild them from the saved file.
            double x2, length, tension, arc;
            float springX, springY;
            int id;
            string sf = "", calc = "", conds = "";
            WithWindow((m, messages) =>
            {
                Setup.TypeTwoPulleys(m);
                m.btnCalculation.PerformClick();
                // Row 1 is chosen, adjusted on an arm with a spring, and given a typed tension
                // without spring, so every tab holds state of its own to save.
                m.grdRecommend.CurrentCell = m.grdRecommend.Rows[1].Cells[0];
                m.btnGoToAdjust.PerformClick();
                m.cboStdBelt.SelectedIndex = Main.Adjust.StdBeltList.FindIndex(s => s.StdBeltLength > Main.Adjust.CalcLength);
                m.optRotational.Checked = true;
                m.txtArmX.Text = "400";
                m.txtArmY.Text = "-100";
                m.chkSpring.Checked = true;
                m.txtSpringLength.Text = "50";
                m.txtSpringTension.Text = "100";
                m.btnAdjust.PerformClick();
                m.btnGoToDetails.PerformClick();
                m.optwithoutSpring.Checked = true;
                m.txtInitTension.Text = Math.Ceiling(Main.Recommend.GetRecommend().MaxInitTension + 10).ToString();
                m.btnRecalc.PerformClick();
                sf = m.lblSFResult.Text;
                calc = GridText(CalcGrid(m));
                conds = GridText(m.grdTransmissionResult);
                Assert.True(m.SaveDesign(file));
                Assert.Equal("", messages.All);
            });
            // Main.Recommend, Adjust and Result are static and outlive the closed window, so these
            // reads give the saved design before the next window replaces them.
            id = Main.Recommend.RecommendID;
            x2 = Main.Adjust.LayoutList[1].Xcoord;
            arc = Main.Adjust.LayoutList[1].ArcContact;
            springX = Main.Adjust.SpringMove.Springx;
            springY = Main.Adjust.SpringMove.Springy;
            length = Main.Adjust.CalcLength;
            tension = Main.Result.DInitialTension;
            WithWindow((m, messages) =>
            {
                Assert.True(m.OpenDesign(file));
                Assert.Equal("400", Convert.ToString(m.grdLayout.Rows[1].Cells[1].Value));
                Assert.Equal(id, Main.Recommend.RecommendID);
                Assert.Equal(x2, Main.Adjust.LayoutList[1].Xcoord, 3);
                Assert.Equal(arc, Main.Adjust.LayoutList[1].ArcContact, 2);
                Assert.Equal("-100", m.txtArmY.Text);
                // The spring line is drawn from the arm as moved, not from the arm's start.
                Assert.Equal(springX, Main.Adjust.SpringMove.Springx, 1.0);
                Assert.Equal(springY, Main.Adjust.SpringMove.Springy, 1.0);
                Assert.Equal(length, Main.Recommend.GetRecommend().CalcLength, 2);
                Assert.True(m.optwithoutSpring.Checked);
                // The typed tension is read back formatted to one decimal.
                Assert.Equal(tension.ToString("0.0"), m.txtInitTension.Text);
                Assert.Equal(1, Main.Result.SelectTension);
                Assert.Equal(sf, m.lblSFResult.Text);
                Assert.Equal(calc, GridText(CalcGrid(m)));
                Assert.Equal(conds, GridText(m.grdTransmissionResult));
                Assert.Equal("", messages.All);
            });
        }

        /// <summary>
        /// Joins the formatted text of every cell with '|', row by row, so any cell that differs
        /// fails the comparison.
        /// </summary>
        private static string GridText(DataGridView grid)
        {
            var cells = new List<string>();
            foreach (DataGridViewRow row in grid.Rows)
                for (int c = 0; c < grid.ColumnCount; c++)
                    cells.Add(Convert.ToString(row.Cells[c].FormattedValue));
            return string.Join("|", cells);
        }

        /// <summary>As the menu does: ShowDialog, then the window's Menu or Exit button.</summary>
        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void ReturnAndExitTellTheMenu(bool toMenu)
        {
            using (MessageCatcher messages = new MessageCatcher())
            {
                Setup.Config();
                Main m = new Main();
                bool clicked = false;
                // The click must come from a timer because ShowDialog blocks until the window
                // closes. clicked shows that the button ended the dialog.
                System.Windows.Forms.Timer t = new System.Windows.Forms.Timer { Interval = 300 };
                t.Tick += (s, e) =>
                {
                    t.Stop();
                    clicked = true;
                    (toMenu ? m.btnReturn : m.btnExit).PerformClick();
                };
                t.Start();
                m.ShowDialog();
                Assert.True(clicked);
                // Return leaves IsShow true and Exit leaves it false; either way the default Main
                // form is cleared.
                Assert.Equal(toMenu, config.BeltDesignConfig.IsShow);
                Assert.Null(My.MyProject.Forms.Main);
                Assert.Equal("", messages.All);
            }
        }
    }
}
