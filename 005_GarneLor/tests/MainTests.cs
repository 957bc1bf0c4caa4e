/*
 * Drives the belt-design window end to end through its controls and private handlers, and checks
 * both the screen and the state the window leaves in Main's static members (Input, Inputc,
 * Recommend, Adjust, LCAdjust, Result). Each test starts from a freshly loaded master and a shown
 * window. Most tests follow one order: type a drive, run btnCalculation_Click, make a candidate
 * row current, run btnSelect_Click, then adjust, save or open. Modal windows are driven by a
 * WinForms Timer whose Tick runs inside their message loop, and MessageCatcher's All and Texts are
 * checked for the wording of the messages shown.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using ClassLibrary;
using Xunit;

namespace GarneLor.Tests
{
    /// <summary>The tool's window as the menu opens it, driven through its controls.</summary>
    public class MainTests : IDisposable
    {
        /// <summary>
        /// Tests read both this instance's controls and the static state on Main, because the
        /// asserts need both.
        /// </summary>
        private readonly Main main;

        /// <summary>
        /// xUnit builds a new instance for each test, so every test gets its own Master.Open and
        /// its own window.
        /// </summary>
        public MainTests()
        {
            // The master is loaded before the window is built; the first test expects the window's
            // lists (12 specs, 11 belts) to be filled from it right after construction.
            Master.Open();
            main = new Main();
            // Show and then DoEvents let the load-time handlers run, so the window has registered
            // itself as MyProject.Forms.Main before any test touches a control.
            main.Show();
            Application.DoEvents();
        }

        public void Dispose()
        {
            // Some tests close the window themselves, and closing a shown modeless form disposes
            // it, so it is disposed here only when it is still alive.
            if (!main.IsDisposed) main.Dispose();
        }

        /// <summary>
        /// The handlers are private, so each is found by name and called with a null sender and
        /// EventArgs.Empty. A misspelt name makes GetMethod return null and the call throw.
        /// DoEvents then lets queued paints and posted work finish before the asserts read
        /// anything.
        /// </summary>
        private void Run(string handler)
        {
            typeof(Main).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, new object[] { null, EventArgs.Empty });
            Application.DoEvents();
        }

        /// <summary>Two pulleys, 20 teeth at (0,0) driving 40 teeth at (200,0), 1450 rpm, 2 kW on pulley 2.</summary>
        private void TypeDrive(string x2 = "200")
        {
            // The count is set before the cells so that both layout rows are there to be written;
            // the idler test raises it to 3 in the same way before it fills row 2.
            main.nudPulleyCount.Value = 2;
            // Layout columns as these tests use them: 1 is X, 2 is Y and 4 is the size, which is
            // the number of teeth unless the window's input choice says diameter.
            main.grdLayout.Rows[0].Cells[1].Value = "0";
            main.grdLayout.Rows[0].Cells[2].Value = "0";
            main.grdLayout.Rows[0].Cells[4].Value = "20";
            main.grdLayout.Rows[1].Cells[1].Value = x2;
            main.grdLayout.Rows[1].Cells[2].Value = "0";
            main.grdLayout.Rows[1].Cells[4].Value = "40";
            // In the transmission grid, column 3 holds the values: row 0 is the speed (1450 rpm),
            // and row 2 is the 2 kW that the summary gives to pulley 2.
            main.grdTransmission.Rows[0].Cells[3].Value = "1450";
            main.grdTransmission.Rows[2].Cells[3].Value = "2";
            // The service factor is set straight on Input and not through the dialog; the
            // save/open test expects this 1.5 back after the reopen.
            Main.Input.ExceptSF = 1.5;
        }

        /// <summary>
        /// This is the common start for the adjust, result and save tests. The row is a display row
        /// of grdRecommend; once the grid is sorted it can differ from the candidate's index, which
        /// is why the sort test reads the number in cell 0.
        /// </summary>
        private void CalculateAndSelect(int row = 0)
        {
            TypeDrive();
            Run("btnCalculation_Click");
            main.grdRecommend.CurrentCell = main.grdRecommend.Rows[row].Cells[0];
            Run("btnSelect_Click");
        }

        /// <summary>
        /// Checks that the window registers itself, and that the counts come from the loaded
        /// master: 11 belts, 12 specs, and 3 profiles once spec 1 is chosen.
        /// </summary>
        [Fact]
        public void OpenLoadsTheMasterAndRegistersTheWindow()
        {
            Assert.Same(main, GarneLor.My.MyProject.Forms.Main);
            Assert.Equal(11, Main.BeltList.GetCount());
            Assert.True(Main.TGFact.Flg);
            Assert.Equal(12, main.cboSpec.Items.Count);
            main.cboSpec.SelectedIndex = 1;
            Assert.Equal(3, main.cboProfile.Items.Count);
            // frmServiceFactor's Return key builds a Main that is never shown: the running one stays
            new Main().Dispose();
            Assert.Same(main, GarneLor.My.MyProject.Forms.Main);
        }

        /// <summary>
        /// The master is made to fail by deleting TG_Fact.xml from the Mst folder beside the
        /// assembly. Its text is read first and written back in finally, so later tests find the
        /// folder whole even if an assert fails.
        /// </summary>
        [Fact]
        public void BrokenMasterShowsItsMessageAndClosesBackToTheMenu()
        {
            string path = Path.Combine(Path.GetDirectoryName(typeof(Main).Assembly.Location), "Mst", "TG_Fact.xml");
            string original = File.ReadAllText(path);
            try
            {
                File.Delete(path);
                // InitIsShow resets the flag, so the later check shows that the window itself
                // asked for the menu to come back.
                config.BeltDesignConfig.InitIsShow();
                using (var box = new MessageCatcher())
                using (Main other = new Main())
                {
                    // ShowDialog returns only once the window has reported the missing file and
                    // closed itself; if it did not close, the test would block here.
                    other.ShowDialog();
                    Assert.False(other.Visible);
                    Assert.Contains("TG_Fact.xml", box.All);
                    Assert.True(config.BeltDesignConfig.IsShow);
                }
            }
            finally { File.WriteAllText(path, original); }
        }

        /// <summary>
        /// After a calculation the window switches to the recommendation tab. Each candidate keeps
        /// the 1450 rpm input and a belt length between 400 and 800 for pulley centres 200 apart.
        /// </summary>
        [Fact]
        public void CalculateShowsTheCandidatesOfTheTypedDrive()
        {
            TypeDrive();
            Run("btnCalculation_Click");
            Assert.True(main.grdRecommend.Rows.Count >= 3);
            Assert.Equal(ClsConst.TABIDX_TG.RCMMND, main.tabCtrl.SelectedIndex);
            Assert.Equal(2, Main.Input.GetLayoutCount());
            Assert.Equal(1450f, Main.Input.GetDrive(1).Rpm);
            // actual load: the driver carries the sum of the driven pulleys
            Assert.Equal(2.0, Main.Inputc.GetDrive(1).TransPowerList[0], 6);
            foreach (BeltRecommend r in Main.Recommend.GetList())
            {
                Assert.True(r.RecommendWidth >= r.CalcWidth);
                Assert.True(r.BeltLength > 400 && r.BeltLength < 800);
                // the widths shown are recalculated per candidate (ReCalcWidth)
                Assert.True(r.CalcWidthRslt > 0);
                Assert.Equal(r.CalcWidth, r.CalcWidthRslt, 6);
            }
            // The grid shows the recalculated recommended width as text in the "0.0" format, so
            // the strings are compared; a change to that format breaks the match.
            Assert.Equal(Main.Recommend.GetRecommend(0).RecommendWidthRslt.ToString("0.0"), main.grdRecommend.Rows[0].Cells[3].Value);
        }

        /// <summary>
        /// From the teeth column of row 0, Tab moves to row 1, and from the teeth column of the
        /// last row it stays in column 4. In the transmission grid, Tab from row 0 lands on row 2
        /// and then stays there.
        /// </summary>
        [Fact]
        public void TabRunsThroughTheInputGridsPastReadOnlyCellsAndStopsAtTheLast()
        {
            main.grdLayout.CurrentCell = main.grdLayout.Rows[0].Cells[4];
            main.grdLayout.ProcessRightKey(Keys.Tab);
            Assert.Equal(1, main.grdLayout.CurrentCell.RowIndex);
            main.grdLayout.CurrentCell = main.grdLayout.Rows[1].Cells[4];
            main.grdLayout.ProcessRightKey(Keys.Tab);
            Assert.Equal(4, main.grdLayout.CurrentCell.ColumnIndex);
            main.grdTransmission.CurrentCell = main.grdTransmission.Rows[0].Cells[3];
            main.grdTransmission.ProcessEnterKey(Keys.Tab);
            Assert.Equal(2, main.grdTransmission.CurrentCell.RowIndex);
            main.grdTransmission.ProcessEnterKey(Keys.Tab);
            Assert.Equal(2, main.grdTransmission.CurrentCell.RowIndex);
        }

        /// <summary>
        /// The cases show the two messages for a cell, "$1 is empty" and "$1 has an invalid value":
        /// an empty X, letters O in place of zeros, and a number too large. In each case no
        /// candidate is made.
        /// </summary>
        [Theory]
        [InlineData("", "is empty")]
        [InlineData("2OO", "has an invalid value")]
        [InlineData("100000", "has an invalid value")]
        public void BadCellIsRefusedAndMarked(string x2, string expected)
        {
            TypeDrive(x2);
            using (var box = new MessageCatcher())
            {
                Run("btnCalculation_Click");
                Assert.Contains(expected, box.All);
            }
            // The refused cell is marked by a red background on that exact cell, row 1 column 1.
            Assert.Equal(System.Drawing.Color.Red, main.grdLayout.Rows[1].Cells[1].Style.BackColor);
            Assert.Equal(0, main.grdRecommend.Rows.Count);
        }

        /// <summary>
        /// Choosing optMotor sets InputMode to 1, the motor mode of ModeType. Row 1 takes a 3 kW
        /// driver power and the checkbox in row 2 column 1 marks pulley 2 as loaded; the expected
        /// 3.0 at index 1 shows that the driver's power is carried to the loaded entry.
        /// </summary>
        [Fact]
        public void MotorModeUsesTheDriverPowerOnTheLoadedPulleys()
        {
            TypeDrive();
            main.optMotor.Checked = true;
            main.grdTransmission.Rows[1].Cells[3].Value = "3";
            main.grdTransmission.Rows[2].Cells[1].Value = true;
            Run("btnCalculation_Click");
            Assert.Equal(1, Main.Input.InputMode);
            Assert.Equal(3.0, Main.Inputc.GetDrive(1).TransPowerList[1], 6);
        }

        [Fact]
        public void ServiceFactorSetIsUsedAndReturnCancels()
        {
            // With spec 0 chosen, the four options set in the dialog give a total of 2.0, which is
            // copied to ExceptSF; GxSF takes 1.9 from the same choice.
            main.cboSpec.SelectedIndex = 0;
            DialogAction(f => { f.optApplication2.Checked = true; f.optRunningTime3.Checked = true; f.optDrivingUnit2.Checked = true; f.optSpeedRatio4.Checked = true; f.btnSet.PerformClick(); });
            Assert.Equal(2.0, Main.ServiceFactor.TotalSF);
            Assert.Equal(2.0, Main.Input.ExceptSF);
            Assert.Equal(1.9, Main.Input.GxSF);
            // Return after changing the application option leaves Application at 2, the value that
            // Set stored, so Return discards the dialog's changes.
            DialogAction(f => { f.optApplication5.Checked = true; f.btnReturn.PerformClick(); });
            Assert.Equal(2, Main.ServiceFactor.Application);
            TypeDrive();
            // ExceptSF is set again after TypeDrive, because TypeDrive writes 1.5. The first
            // candidate then carries 2.0 as its service factor.
            Main.Input.ExceptSF = 2.0;
            Run("btnCalculation_Click");
            Assert.Equal(2.0, Main.Recommend.GetRecommend(0).ServiceFactor);
        }

        /// <summary>
        /// btnServiceFactor_Click shows the dialog modally, so Run blocks until it closes. The
        /// timer ticks every 200 ms inside that modal loop, and the first tick that finds a visible
        /// frmServiceFactor stops the timer and runs the action. The action must close the dialog,
        /// for example with Set or Return, or the test never returns.
        /// </summary>
        private void DialogAction(Action<frmServiceFactor> act)
        {
            var timer = new Timer { Interval = 200 };
            timer.Tick += (s, e) =>
            {
                var f = Application.OpenForms.OfType<frmServiceFactor>().FirstOrDefault();
                if (f != null && f.Visible) { timer.Stop(); act(f); }
            };
            timer.Start();
            Run("btnServiceFactor_Click");
            timer.Dispose();
        }

        [Fact]
        public void ChoosingACandidateAdoptsItAndSortingKeepsTheChoice()
        {
            TypeDrive();
            Run("btnCalculation_Click");
            // The arguments (5, -1) are column 5 and the header row. Two clicks give a descending
            // sort, so the top row holds the longest belt.
            var click = typeof(Main).GetMethod("grdRecommend_ColumnHeaderMouseClick", BindingFlags.NonPublic | BindingFlags.Instance);
            for (int i = 0; i < 2; i++)
                click.Invoke(main, new object[] { null, new DataGridViewCellMouseEventArgs(5, -1, 0, 0, new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)) });
            Assert.Equal(SortOrder.Descending, main.grdRecommend.Columns[5].HeaderCell.SortGlyphDirection);
            // Cell 0 shows the candidate number counted from 1, so subtracting one gives its index
            // in Recommend.
            int no = int.Parse((string)main.grdRecommend.Rows[0].Cells[0].Value) - 1;
            double longest = Main.Recommend.GetList().Max(r => r.BeltLength);
            Assert.Equal(longest, Main.Recommend.GetRecommend(no).BeltLength);
            main.grdRecommend.CurrentCell = main.grdRecommend.Rows[0].Cells[0];
            Run("btnSelect_Click");
            // The index that is adopted is the candidate's own index, not the display row;
            // Recommend and Adjust must agree on it.
            Assert.Equal(no, Main.Recommend.RecommendID);
            Assert.Equal(no, Main.Adjust.RecommendID);
            Assert.Equal(ClsConst.TABIDX_TG.LAYOUT, main.tabCtrl.SelectedIndex);
            Assert.NotNull(main.pctAdjust.Image);
        }

        [Fact]
        public void LinearMoveReachesTheChosenStandardBelt()
        {
            // The last standard belt in the list is chosen, and pulley 2 moves in direction 0
            // degrees. Its X must grow past 200 to lengthen the belt to the target number of
            // teeth.
            CalculateAndSelect();
            int target = Main.Adjust.StdBeltList[main.cboStdBelt.Items.Count - 1].StdBeltTeeth;
            main.cboStdBelt.SelectedIndex = main.cboStdBelt.Items.Count - 1;
            main.nudMovePulley.Value = 2;
            main.txtDirection.Text = "0";
            Run("btnAdjust_Click");
            Assert.Equal(target, Main.Adjust.TargetTeeth);
            Assert.Equal(target, Main.Adjust.CalcTeeth, 3);
            Assert.True(Main.Adjust.LayoutList[1].Xcoord > 200);
            // After the move, the adjusted length is written back to the adopted candidate's
            // BeltLength.
            Assert.Equal(Main.Adjust.CalcLength, Main.Recommend.GetRecommend(Main.Recommend.RecommendID).BeltLength);
        }

        /// <summary>
        /// The arm pivot at (200,-60) lies 60 below pulley 2 at (200,0), so the arm is 60 long. The
        /// spring point sits 40 along it with a tension of 50, and SpringChk becomes 1.
        /// </summary>
        [Fact]
        public void ArmMoveWithSpringReachesTheTarget()
        {
            CalculateAndSelect();
            main.cboStdBelt.SelectedIndex = 2;
            int target = Main.Adjust.TargetTeeth;
            main.optRotational.Checked = true;
            main.txtArmX.Text = "200";
            main.txtArmY.Text = "-60";
            main.chkSpring.Checked = true;
            main.txtSpringLength.Text = "40";
            main.txtSpringTension.Text = "50";
            Run("btnAdjust_Click");
            Assert.Equal(target, Main.Adjust.CalcTeeth, 2);
            Assert.Equal(1, Main.Adjust.SpringChk);
            Assert.True(Main.Adjust.BeltForce > 0);
            // a click in the picture puts the arm's pulley on the arm circle, towards the click
            typeof(Main).GetMethod("pctAdjust_MouseClick", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(main, new object[] { null, new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
            // Whatever point is clicked, the pulley stays on the circle of radius arm.Length
            // around the pivot. A click at pixel (5,5) leaves it with X below the pivot and Y
            // above it.
            var arm = Main.Adjust.RotationalMove;
            var p = Main.Adjust.LayoutList[1];
            Assert.Equal(arm.Length, Math.Sqrt(Math.Pow(p.Xcoord - arm.X, 2) + Math.Pow(p.Ycoord - arm.Y, 2)), 3);
            Assert.True(p.Xcoord < arm.X && p.Ycoord > arm.Y);
        }

        [Fact]
        public void SpringPivotBeyondTheArmIsRefused()
        {
            CalculateAndSelect();
            main.cboStdBelt.SelectedIndex = 2;
            main.optRotational.Checked = true;
            main.txtArmX.Text = "200";
            main.txtArmY.Text = "-60";   // an arm of 60 mm
            main.chkSpring.Checked = true;
            // 61 is longer than the 60 mm arm, so the spring point would lie beyond the arm's end.
            main.txtSpringLength.Text = "61";
            main.txtSpringTension.Text = "50";
            using (var box = new MessageCatcher())
            {
                Run("btnAdjust_Click");
                Assert.Contains("Spring point on the arm (mm) has an invalid value", box.All);
            }
            // The refused field is marked in red, as the grid cells are.
            Assert.Equal(System.Drawing.Color.Red, main.txtSpringLength.BackColor);
        }

        [Fact]
        public void NeededWidthsFollowAMovedPulley()
        {
            TypeDrive();
            // The third pulley is an idler: it has 20 teeth and row 3 gives it 0 power.
            main.nudPulleyCount.Value = 3;   // an idler at (100,-100)
            main.grdLayout.Rows[2].Cells[1].Value = "100";
            main.grdLayout.Rows[2].Cells[2].Value = "-100";
            main.grdLayout.Rows[2].Cells[4].Value = "20";
            main.grdTransmission.Rows[3].Cells[3].Value = "0";
            Run("btnCalculation_Click");
            main.grdRecommend.CurrentCell = main.grdRecommend.Rows[0].Cells[0];
            Run("btnSelect_Click");
            // The needed width of pulley 1 is read before the move, as the baseline to compare
            // with.
            double before = Main.Result.CondList[0].ResultList[0].NeedWidth;
            // the idler moves down to the longest belt: pulley 1 meshes fewer than 6 teeth
            main.cboStdBelt.SelectedIndex = main.cboStdBelt.Items.Count - 1;
            main.nudMovePulley.Value = 3;
            main.txtDirection.Text = "270";
            Run("btnAdjust_Click");
            Assert.True(Main.Adjust.LayoutList[0].Meshing < 6);
            BeltRecommend r = Main.Recommend.GetRecommend(0);
            // After the move the candidate's own condition data and Result hold the same larger
            // width, and grid column 4 shows it through config.FromLength in the "0.00" format.
            double after = r.CondInfoList[0].DriveInfoList[0].NeedWidth;
            Assert.True(after > before);
            Assert.Equal(after, Main.Result.CondList[0].ResultList[0].NeedWidth);
            Assert.Equal(config.FromLength(r.CalcWidthRslt).ToString("0.00"), main.grdRecommend.Rows[0].Cells[4].Value);
            // the result (its tensions, belt size and the saved file) takes the wider belt
            Assert.True(r.RecommendWidthRslt > r.RecommendWidth);
            Assert.Equal(r.RecommendWidthRslt, Main.Result.FWidth);
        }

        [Fact]
        public void LayoutDesignMovesAPulleyToTheChosenStandardBelt()
        {
            // Pulley input index 1 makes column 4 a diameter. 31.83 is about 20 x 5 / pi, so each
            // pulley counts as 20 teeth of 5 mm.
            main.cboLCSpec.SelectedIndex = 0;
            main.cboLCPulleyInput.SelectedIndex = 1;
            string[,] cells = { { "0", "0", "31.83" }, { "150", "0", "31.83" } };
            for (int i = 0; i < 2; i++)
            {
                main.grdLCLayout.Rows[i].Cells[1].Value = cells[i, 0];
                main.grdLCLayout.Rows[i].Cells[2].Value = cells[i, 1];
                main.grdLCLayout.Rows[i].Cells[4].Value = cells[i, 2];
            }
            Run("btnLCCalc_Click");
            Assert.Equal(80, Main.LCAdjust.CalcTeeth, 1);   // diameters 31.83 give 20 teeth of 5 mm
            // The next standard belt in the list is chosen; the X that grows past 150 shows it is
            // longer than the current 80 teeth.
            main.cboLCStdBelt.SelectedIndex++;
            int target = Main.LCAdjust.TargetTeeth;
            main.txtLCDirection.Text = "0";
            Run("btnLCAdjust_Click");
            Assert.Equal(target, Main.LCAdjust.CalcTeeth, 3);
            Assert.True(Main.LCAdjust.LayoutList[1].Xcoord > 150);
        }

        [Fact]
        public void MoveThatCannotReachTheTargetOrBadValueIsRefused()
        {
            CalculateAndSelect();
            main.cboStdBelt.SelectedIndex = 1;   // 100 teeth: shorter than the drive (110 teeth)
            main.txtDirection.Text = "0";        // but pulley 2 may only move outwards
            // The length is kept so the test can show that neither refused move changes the
            // layout.
            double before = Main.Adjust.CalcLength;
            using (var box = new MessageCatcher())
            {
                Run("btnAdjust_Click");
                Assert.Contains("cannot be moved", box.All);
                main.txtDirection.Text = "abc";
                Run("btnAdjust_Click");
                // This is the same "$1 has an invalid value" wording as for grid cells, here with
                // the field's label.
                Assert.Contains("Direction (deg) has an invalid value", box.All);
            }
            Assert.Equal(before, Main.Adjust.CalcLength);
        }

        [Fact]
        public void ResultShowsTheConditionsWarningsAndBeltImage()
        {
            // One load condition gives one entry in CondList, with one result per pulley (two
            // here). The result grid is 9 by 3.
            CalculateAndSelect();
            Assert.Single(Main.Result.CondList);
            Assert.Equal(2, Main.Result.CondList[0].ResultList.Count);
            Assert.Equal(9, main.DataGridView6.Rows.Count);
            Assert.Equal(3, main.DataGridView6.Columns.Count);
            Assert.NotEqual("", main.lblBeltSize.Text);
            Assert.NotNull(main.pctBelt.Image);
            // A warning for a belt sold by the piece is expected for this drive.
            Assert.Contains(Main.Result.WarningMessage, w => w.Contains("sold by the piece"));
        }

        [Fact]
        public void LayoutDesignGivesLengthAndTeethOfTheTypedLayout()
        {
            main.cboLCSpec.SelectedIndex = 0;
            main.nudLCPulleyCount.Value = 2;
            string[,] cells = { { "0", "0", "20" }, { "150", "0", "20" } };
            for (int i = 0; i < 2; i++)
            {
                main.grdLCLayout.Rows[i].Cells[1].Value = cells[i, 0];
                main.grdLCLayout.Rows[i].Cells[2].Value = cells[i, 1];
                main.grdLCLayout.Rows[i].Cells[4].Value = cells[i, 2];
            }
            Run("btnLCCalc_Click");
            // two equal 20-tooth S5M pulleys 150 apart: 2 x 150 + 20 x 5 = 400 mm
            Assert.Equal(400, Main.LCAdjust.CalcLength, 1);
            Assert.Equal(80, Main.LCAdjust.CalcTeeth, 1);
            // The result text shows the length in the "0.00" format.
            Assert.Contains("400.00", main.txtLCResult.Text);
            Assert.NotNull(main.pctLCAdjust.Image);
        }

        /// <summary>
        /// SaveDesign and OpenDesign are private, take a file path and report success as a bool;
        /// this calls them on the test's window by reflection.
        /// </summary>
        private bool Invoke(string method, string file)
        {
            return (bool)typeof(Main).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, new object[] { file });
        }

        [Fact]
        public void SaveThenOpenRestoresEveryTab()
        {
            CalculateAndSelect(1);
            main.cboStdBelt.SelectedIndex = 0;
            main.optRotational.Checked = true;
            main.txtArmX.Text = "200";
            main.txtArmY.Text = "-60";
            main.chkSpring.Checked = true;
            main.txtSpringLength.Text = "40";
            main.txtSpringTension.Text = "50";
            Run("btnAdjust_Click");
            // The spring and its force are kept so the reopened design can be compared with the
            // one that was saved.
            SpringMove spring = Main.Adjust.SpringMove;
            double force = Main.Adjust.SpringForce;
            string file = Path.GetTempFileName();
            try
            {
                Assert.True(Invoke("SaveDesign", file));
                var id = Main.Recommend.RecommendID;
                var length = Main.Adjust.CalcLength;
                // the spring point is saved
                Assert.NotEqual(0f, spring.FSpringx);
                // The file must write the spring point as X and Y attributes, with up to 20
                // decimal places and no trailing zeros; the expected text is built with the same
                // format.
                Assert.Contains("X=\"" + spring.FSpringx.ToString("0.####################") + "\" Y=\"" + spring.FSpringy.ToString("0.####################") + "\"", File.ReadAllText(file));
                // The master is reloaded before opening, so the design is opened onto freshly
                // loaded state. No message may appear while it opens.
                Master.Open();
                using (var box = new MessageCatcher())
                {
                    Assert.True(Invoke("OpenDesign", file));
                    Assert.Empty(box.Texts);
                }
                Assert.Equal(id, Main.Recommend.RecommendID);
                Assert.Equal(length, Main.Adjust.CalcLength, 3);
                Assert.Equal(2, Main.Adjust.RotationalMove.No);
                Assert.Equal(40, Main.Adjust.SpringMove.DLength, 3);
                // the arm move and the spring are done again: the spring line and forces are back
                CalcSpring line = Main.Calc.CalcSpring(Main.Adjust.Adjustments);
                Assert.Equal(spring.Springx, line.sx1, 1);
                Assert.Equal(spring.Springy, line.sy1, 1);
                Assert.Equal(force, Main.Adjust.SpringForce, 3);
                // The input tabs come back as well: the teeth as grid text, the speed, pulley 2's
                // power and the 1.5 service factor.
                Assert.Equal("40", main.grdLayout.Rows[1].Cells[4].Value);
                Assert.Equal(1450f, Main.Input.GetDrive(1).Rpm);
                Assert.Equal(2.0, Main.Input.GetDrive(1).TransPowerList[1]);
                Assert.Equal(1.5, Main.Input.ExceptSF);
                Assert.Equal(ClsConst.TABIDX_TG.LAYOUT, main.tabCtrl.SelectedIndex);
            }
            finally { File.Delete(file); }
        }

        [Fact]
        public void OpenInANewWindowShowsTheChosenCandidateAsAfterACalculation()
        {
            CalculateAndSelect(1);
            string file = Path.GetTempFileName();
            try
            {
                Assert.True(Invoke("SaveDesign", file));
                // The test's window is closed, and the file is opened in a new window built after
                // a fresh master load.
                main.Close();
                Master.Open();
                using (Main fresh = new Main())
                {
                    fresh.Show();
                    Application.DoEvents();
                    Assert.True((bool)typeof(Main).GetMethod("OpenDesign", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(fresh, new object[] { file }));
                    fresh.tabCtrl.SelectedIndex = ClsConst.TABIDX_TG.RCMMND;
                    Application.DoEvents();
                    // Opening selects the adopted candidate (row 1) and sets the calculate button
                    // to its btnCalculation_2 text, as a calculation does.
                    Assert.Equal(1, fresh.grdRecommend.CurrentRow.Index);
                    Assert.Equal(GarneLor.My.Resources.ResourceNames1.btnCalculation_2, fresh.btnCalculation.Text);
                }
            }
            finally { File.Delete(file); }
        }

        [Fact]
        public void InchDesignIsCalculatedInMmAndOpensInMmAsTheSameDrive()
        {
            // UILength "2" is inches: 7.874 in is 200 mm and -2.362 in is about -60 mm, so this
            // repeats the usual arm drive in inches.
            config.UILength = "2";
            TypeDrive("7.874");   // 200 mm
            Run("btnCalculation_Click");
            // Inputc holds the layout in mm whatever the display unit is.
            Assert.Equal(200, Main.Inputc.GetLayout(2).Xcoord, 2);
            main.grdRecommend.CurrentCell = main.grdRecommend.Rows[1].Cells[0];
            Run("btnSelect_Click");
            main.cboStdBelt.SelectedIndex = 0;
            main.optRotational.Checked = true;
            main.txtArmX.Text = "7.874";
            main.txtArmY.Text = "-2.362";
            Run("btnAdjust_Click");
            double length = Main.Adjust.CalcLength;
            string file = Path.GetTempFileName();
            try
            {
                Assert.True(Invoke("SaveDesign", file));
                Master.Open();   // mm
                // Reopened this way, the same drive shows 200 in the grid and in the arm field,
                // and has the same length.
                Assert.True(Invoke("OpenDesign", file));
                Assert.Equal(length, Main.Adjust.CalcLength, 3);
                Assert.Equal(200, Utils.ToDouble(Convert.ToString(main.grdLayout.Rows[1].Cells[1].Value)), 2);
                Assert.Equal(200, Utils.ToDouble(main.txtArmX.Text), 2);
            }
            finally { File.Delete(file); config.UILength = "1"; }
        }

        /// <summary>
        /// Each case saves a valid design, edits its XML text and expects the open to fail with
        /// that message. The cases are: an area other than the one it was made for, a missing or
        /// out-of-range InputMode (ModeType lists only 0 and 1), and a TimingBelt tag left unclosed
        /// so the XML cannot be parsed.
        /// </summary>
        [Theory]
        [InlineData("<UIArea>1</UIArea>", "<UIArea>2</UIArea>", "made for another area")]
        [InlineData("<InputMode>0</InputMode>", "", "\nElement Input/TransmissionPower/InputMode is missing")]
        [InlineData("<InputMode>0</InputMode>", "<InputMode>7</InputMode>", "\nElement Input/TransmissionPower/InputMode has an invalid value")]
        [InlineData("<TimingBelt>", "<TimingBelt", "could not be read")]
        public void OpenOfAnotherAreaOrBrokenFileShowsItsMessage(string find, string replace, string expected)
        {
            CalculateAndSelect();
            string file = Path.GetTempFileName();
            try
            {
                Assert.True(Invoke("SaveDesign", file));
                string xml = File.ReadAllText(file);
                // This checks that the text to replace is present, so each case truly edits the
                // file instead of passing on an unchanged one.
                Assert.Contains(find, xml);
                File.WriteAllText(file, xml.Replace(find, replace));
                using (var box = new MessageCatcher())
                {
                    Assert.False(Invoke("OpenDesign", file));
                    Assert.Contains(expected, box.All);
                }
            }
            finally { File.Delete(file); }
        }

        [Fact]
        public void ReturnShowsTheMenuAgainAndExitDoesNot()
        {
            // The test's window is closed first, so only the dialog built below is registered.
            main.Close();
            // There are three ways out: the Return button, the Exit button and the close box. Only
            // Exit leaves IsShow false, so the menu is not shown again, and every way unregisters
            // the window.
            foreach (string button in new[] { "btnReturn", "btnExit", "close box" })
            {
                config.BeltDesignConfig.InitIsShow();
                using (Main dialog = new Main())
                using (var timer = new Timer { Interval = 200 })
                {
                    timer.Tick += (s, e) =>
                    {
                        timer.Stop();
                        if (button == "close box") dialog.Close();
                        else ((Button)typeof(Main).GetField(button, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(dialog)).PerformClick();
                    };
                    timer.Start();
                    dialog.ShowDialog();
                    Assert.Equal(button != "btnExit", config.BeltDesignConfig.IsShow);
                    Assert.Null(GarneLor.My.MyProject.Forms.Main);
                }
            }
        }

        [Fact]
        public void WindowShowsTheLanguageChosenInTheMenu()
        {
            // The thread's UI culture is saved and restored in finally, so the culture set here
            // does not carry into other tests.
            var culture = System.Threading.Thread.CurrentThread.CurrentUICulture;
            try
            {
                // The menu's Start sets UILanguage and then calls My.Application.ChangeUICulture.
                foreach (var (language, name, caption) in new[] { ("1", "ja-JP", "入力"), ("2", "en-US", "Input") })
                {
                    config.UILanguage = language;
                    new Microsoft.VisualBasic.ApplicationServices.ApplicationBase().ChangeUICulture(name);
                    using (Main window = new Main())
                    {
                        window.Show();
                        Application.DoEvents();
                        // A window built after the culture change shows the input tab caption of
                        // the chosen language.
                        Assert.Equal(caption, window.tabInput.Text);
                    }
                }
            }
            finally { System.Threading.Thread.CurrentThread.CurrentUICulture = culture; }
        }
    }
}
