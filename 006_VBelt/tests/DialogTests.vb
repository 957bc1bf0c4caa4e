''' <summary>
''' The window's dialogs and files: service factor, print, layout design, design files, help.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub TheServiceFactorDialogFeedsTheNextCalculation()
        ' MessageCatcher gathers the messages the code shows; c.All is asserted empty at the end,
        ' so any message fails the test.
        Using c As New MessageCatcher()
            Dim m = MainTests.OpenMain()
            Try
                MainTests.TypeDrive(m)
                ' The action given to DialogDriver drives the frmServiceFactor that the click
                ' below opens, and d.Done confirms it ran.
                Using d As New DialogDriver(Of frmServiceFactor)(
                    Sub(f)
                        ' Machine 21 is of load class 2.
                        f.cboUseMachine.SelectedIndex = 20
                        ' Driving unit 2, running time 3 and environments 1 and 3 complete the
                        ' choices, so GetSF gives a non-zero total.
                        f.optDrivingUnit2.Checked = True
                        f.optRunningTime3.Checked = True
                        f.chkUseEnv1.Checked = True
                        f.chkUseEnv3.Checked = True
                        f.btnOK.PerformClick()
                    End Sub)
                    m.btnServiceFactor.PerformClick()
                    Assert.True(d.Done)
                End Using
                ' Application 2 was never set directly; it comes from the machine's class.
                Assert.Equal(2, V_Belt.Main.ServiceFactor.Application)
                ' OK replaced the 1.2 typed by TypeDrive with the dialog's total, 1.7.
                Assert.Equal("1.7", m.txtSF.Text)
                m.btnCalculation.PerformClick()
                ' The next calculation reads txtSF, so the dialog's value reaches Input.SF.
                Assert.Equal(1.7, V_Belt.Main.Input.SF, 6)
                Assert.Equal("", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PrintAfterAMoveWritesThePdfAndAMissingTemplateShowsItsMessage()
        Using c As New MessageCatcher()
            Dim m = MainTests.Calculated()
            ' A fixed temp file, deleted first so the contents read later come from this run.
            Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_print.pdf")
            Dim ret As Integer = 99
            Dim keep As String = Environment.CurrentDirectory
            Try
                System.IO.File.Delete(file)
                ' Candidate 0 of this drive has no standard size.
                m.SelectCandidate(0)
                ' A candidate of no standard size, printed in Japanese from the English screen: the print
                ' language's text, as the PDF writes it (\uXXXX).
                Dim escaped = Function(text As String) String.Concat(text.Select(Function(ch) "\\u" & AscW(ch).ToString("X4")))
                ' PdfOut is called directly here with the current directory at Master.Dir; the -9
                ' case at the end shows the result depends on that directory.
                Environment.CurrentDirectory = Master.Dir
                Assert.Equal(0, PrintForm.PdfOut(file, m))
                Assert.Contains(escaped("標準サイズなし"), System.IO.File.ReadAllText(file))
                ' A 180 degree move shortens the drive before printing, as in MainTests.
                m.txtDirection.Text = "180"
                m.btnAdjust.PerformClick()
                m.tabCtrl.SelectedIndex = ClsConst.TABIDX.RESULT
                Using d As New DialogDriver(Of frmPrint)(
                    Sub(f)
                        f.txtCustomer.Text = "Customer One"
                        ' Index 0 stores Language 1; the Japanese text asserted below confirms the
                        ' language this print used.
                        f.cboLanguage.SelectedIndex = 0
                        ' PrintTo is called directly after Store, so no save dialog opens and no
                        ' PDF viewer is started.
                        If f.Store() Then
                            Environment.CurrentDirectory = Master.Dir
                            ' ret starts at 99, so if this action never runs, the assertion of 0
                            ' below fails.
                            ret = f.PrintTo(file)
                        End If
                        ' Closing the dialog lets the btnPrint click return.
                        f.Close()
                    End Sub)
                    m.btnPrint.PerformClick()
                End Using
                Assert.Equal(0, ret)
                Assert.Equal("Customer One", V_Belt.Main.PreparePrint.Customer)
                Dim pdf As String = System.IO.File.ReadAllText(file)
                Assert.Contains("Customer One", pdf)
                ' The tension table holds the moved drive's condition.
                Dim tension As String = pdf.Substring(pdf.IndexOf("(Table PrintTension)"))
                ' IndexOf from 1 skips the header at position 0 and finds the next table, so only
                ' the tension table's rows are searched. With no later table IndexOf gives -1 and
                ' Substring throws.
                Assert.Contains("Row 1: 1 | 1 |", tension.Substring(0, tension.IndexOf("(Table ", 1)))
                ' Printed in Japanese: ResourcePrint's Japanese load input text.
                Assert.Contains(escaped("実負荷入力"), pdf)

                ' The temp directory has no report template, so PdfOut gives -9.
                Environment.CurrentDirectory = Path.GetTempPath()
                Dim p As New frmPrint()
                ' Show(m) makes the main window the owner, which PrintTo casts to Main.
                p.Show(m)
                ' Store records the paper size name that the -9 message quotes, "A4" here.
                p.Store()
                Assert.Equal(-9, p.PrintTo(file))
                p.Close()
                Assert.Contains("report template for A4", c.All)
            Finally
                ' Restored in Finally because the current directory is shared by every later test.
                Environment.CurrentDirectory = keep
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LayoutDesignCalculatesMovesAndPrints()
        Using c As New MessageCatcher()
            Dim m = MainTests.OpenMain()
            Dim keep As String = Environment.CurrentDirectory
            Try
                m.tabCtrl.SelectedTab = m.tabLayoutDesign
                ' Three pulleys; as in TypeDrive, columns 1, 2 and 4 take x, y and diameter, and
                ' pulley 3 sits at (250, -150) with diameter 100.
                m.nudLCPulleyCount.Value = 3
                ' Select with an index pairs each row number with its three values.
                For Each row In {New String() {"0", "0", "100"}, New String() {"500", "0", "200"}, New String() {"250", "-150", "100"}}.Select(Function(v, i) Tuple.Create(i, v))
                    m.grdLCLayout.Rows(row.Item1).Cells(1).Value = row.Item2(0)
                    m.grdLCLayout.Rows(row.Item1).Cells(2).Value = row.Item2(1)
                    m.grdLCLayout.Rows(row.Item1).Cells(4).Value = row.Item2(2)
                Next
                m.btnLCCalc.PerformClick()
                ' The calculation gives 1535.11 mm and proposes 1500 mm as the target.
                Assert.Contains("Belt length 1535.11 mm", m.txtLCResult.Text)
                Assert.Equal("1500", m.txtLCTarget.Text)
                ' The idler (pulley 3) moves up into the belt until it is 1500 mm long.
                m.txtLCDirection.Text = "90"
                m.btnLCAdjust.PerformClick()
                ' The move stops within 1 mm of the 1500 mm target.
                Assert.Equal(1500.0, V_Belt.Main.LCAdjust.CalcLength, 1)
                Assert.Equal("A-59", V_Belt.Main.LCResult.BeltSize)
                Assert.Equal(22.75, V_Belt.Main.LCAdjust.Agriculture.InstalAllow, 2)
                Assert.NotNull(m.pctLCAdjust.Image)
                Dim paper As String = Nothing
                ' LCPrint only has its captions read and is then closed without printing; the PDF
                ' is written below by calling LCPrintForm.PdfOut directly.
                Using d As New DialogDriver(Of LCPrint)(
                    Sub(f)
                        paper = f.lblLCPaperSize.Text & "/" & f.cboLCPaperSize.Text
                        f.Close()
                    End Sub)
                    m.btnLCPrint.PerformClick()
                End Using
                ' The label caption and the default paper, joined by "/".
                Assert.Equal("Paper size/A4", paper)
                Environment.CurrentDirectory = Master.Dir
                Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_lc.pdf")
                Assert.Equal(0, LCPrintForm.PdfOut(file, V_Belt.Main.VBelt, V_Belt.Main.LCRecommend, V_Belt.Main.LCAdjust,
                                                   V_Belt.Main.LCResult, V_Belt.Main.LCPreparePrint, V_Belt.Main.LCPicture))
                Assert.Contains("A-59", System.IO.File.ReadAllText(file))
                Assert.Equal("", c.All)
            Finally
                Environment.CurrentDirectory = keep
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SaveThenOpenRestoresEveryTab()
        Using c As New MessageCatcher()
            Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_design.xml")
            Dim m = MainTests.OpenMain()
            ' Expected arm settings, in the order they are read back after reopening: moved
            ' pulley, rotation index, arm x and y, spring flag as Boolean.ToString, spring length
            ' and spring tension.
            Dim arm As String() = {"3", "1", "500", "-350", "True", "100", "200"}
            Dim shown As String
            Try
                ' TypeDrive fills rows 0 and 1, and the lines below add pulley 3.
                m.nudPulleyCount.Value = 3
                MainTests.TypeDrive(m)
                m.grdLayout.Rows(2).Cells(1).Value = "250"
                m.grdLayout.Rows(2).Cells(2).Value = "-200"
                m.grdLayout.Rows(2).Cells(4).Value = "100"
                m.grdTransmission.Rows(3).Cells(3).Value = "0"
                m.btnCalculation.PerformClick()
                m.SelectCandidate(2)
                m.optRotational.Checked = True
                m.cboArmRotation.SelectedIndex = 1
                m.txtArmX.Text = arm(2)
                m.txtArmY.Text = arm(3)
                m.chkSpring.Checked = True
                m.txtSpringLength.Text = arm(5)
                m.txtSpringTension.Text = arm(6)
                m.btnAdjust.PerformClick()
                ' Snapshot of the layout result taken before the tension changes; it must come
                ' back unchanged after reopening.
                shown = LayoutTab(m)
                m.optTension1.Checked = True
                m.txtInitTension.Text = "250"
                m.txtNumber.Text = "3"
                m.tabCtrl.SelectedIndex = ClsConst.TABIDX.RESULT
                m.btnRecalc.PerformClick()
                ' Saved after Recalc, so the chosen tension and belt count are in the file.
                Assert.True(m.SaveDesign(file))
            Finally
                m.Close()
            End Try
            ' A fresh window, so everything asserted below must come from the file.
            m = MainTests.OpenMain()
            Try
                Assert.True(m.OpenDesign(file))
                ' Assert.Equal compares the two arrays element by element.
                Assert.Equal(arm, {m.nudMovePulley.Value.ToString(), m.cboArmRotation.SelectedIndex.ToString(), m.txtArmX.Text, m.txtArmY.Text, m.chkSpring.Checked.ToString(), m.txtSpringLength.Text, m.txtSpringTension.Text})
                Assert.Equal(shown, LayoutTab(m))
                Assert.Equal("500", CStr(m.grdLayout.Rows(1).Cells(1).Value))
                Assert.Equal("1450", CStr(m.grdTransmission.Rows(0).Cells(3).Value))
                Assert.Equal(19, m.grdRecommend.Rows.Count)
                Assert.Equal(2, V_Belt.Main.Recommend.RecommendID)
                ' The reopened design shows the layout tab even though it was saved from the
                ' result tab.
                Assert.Equal(ClsConst.TABIDX.LAYOUT, m.tabCtrl.SelectedIndex)
                Assert.True(m.optTension1.Checked)
                Assert.Equal(1, V_Belt.Main.Result.SelectTension)
                Assert.Equal(3, V_Belt.Main.Recommend.GetRecommend().SelNum)
                Assert.Equal("3", CStr(m.DataGridView6.Rows(5).Cells(1).Value))
                Assert.Equal("", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ATwoConditionDesignKeepsBothConditionsThroughSaveAndOpen()
        Using c As New MessageCatcher()
            Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_conds.xml")
            Dim m = MainTests.OpenMain()
            Try
                MainTests.TypeDrive(m)
                ' Column 4 of the transmission grid is condition 2; rows 0 and 2 take its speed
                ' and power, 960 and 3.7.
                m.nudCondCount.Value = 2
                m.grdTransmission.Rows(0).Cells(4).Value = "960"
                m.grdTransmission.Rows(2).Cells(4).Value = "3.7"
                m.btnCalculation.PerformClick()
                m.SelectCandidate(0)
                ' Item column, then condition 1 and 2 for each of the two pulleys.
                Assert.Equal(5, m.DataGridView6.Columns.Count)
                Assert.True(m.SaveDesign(file))
            Finally
                m.Close()
            End Try
            m = MainTests.OpenMain()
            Try
                Assert.True(m.OpenDesign(file))
                ' 2D is a Decimal, the type of NumericUpDown.Value.
                Assert.Equal(2D, m.nudCondCount.Value)
                Assert.Equal("Condition 2", m.grdTransmission.Columns(4).HeaderText)
                Assert.Equal("960", CStr(m.grdTransmission.Rows(0).Cells(4).Value))
                m.btnCalculation.PerformClick()
                ' After reopening, a new calculation still carries condition 2's 3.7.
                Assert.Equal(3.7, V_Belt.Main.Input.GetDrive(2).TransPowerList(1), 6)
                Assert.Equal("", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ADesignMadeInInchAndLbfOpensInMmAsTheSameDrive()
        Using c As New MessageCatcher()
            Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_inch.xml")
            ' Units "2" sets both length and force to inch and lbf.
            Dim m = MainTests.OpenMain(units:="2")
            Dim target, x As Double
            Try
                ' 4 in driving 8 in at 20 in, pulled back to the standard belt next below.
                MainTests.TypeDrive(m)
                ' Values in inches: 4 in and 8 in diameters, pulley 2 at x = 20 in.
                m.grdLayout.Rows(0).Cells(4).Value = "4"
                m.grdLayout.Rows(1).Cells(1).Value = "20"
                m.grdLayout.Rows(1).Cells(4).Value = "8"
                m.btnCalculation.PerformClick()
                m.SelectCandidate(0)
                m.txtDirection.Text = "180"
                m.btnAdjust.PerformClick()
                target = V_Belt.Main.Adjust.FTargetLength
                ' The target is at most the candidate's length and no more than 100 below it.
                Assert.InRange(target, V_Belt.Main.Recommend.GetRecommend().BeltLength - 100, V_Belt.Main.Recommend.GetRecommend().BeltLength)
                Assert.Equal(target, V_Belt.Main.Adjust.CalcLength, 1)
                ' Pulley 2's moved x, compared after reopening in mm.
                x = V_Belt.Main.Adjust.LayoutList(1).Xcoord
                Assert.True(m.SaveDesign(file))
            Finally
                m.Close()
            End Try
            ' Opened with the default units "1", so the file's values are shown in mm.
            m = MainTests.OpenMain()
            Try
                Assert.True(m.OpenDesign(file))
                ' 20 in × 25.4 = 508 mm.
                Assert.Equal("508", CStr(m.grdLayout.Rows(1).Cells(1).Value))
                ' The target survives the unit change to within 0.01.
                Assert.Equal(target, V_Belt.Main.Adjust.FTargetLength, 2)
                Assert.Equal(x, V_Belt.Main.Adjust.LayoutList(1).Xcoord, 1)
                ' The label ends with the target in two decimals and " mm"; for example, 1219.2
                ' gives "1219.20 mm".
                Assert.EndsWith(target.ToString("0.00") & " mm", m.lblAdjustInfo.Text)
                Assert.Equal("", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    ''' <summary>The layout tab's result: lengths, arcs, spans and the spring's forces.</summary>
    Private Shared Function LayoutTab(ByVal m As V_Belt.Main) As String
        ' Joins every cell of grdLayoutResult row by row (an empty cell's Nothing is written as
        ' empty), then the info label and the belt and spring forces to two decimals. One string
        ' lets the before and after states be compared in a single assertion.
        Dim a As V_Belt.Adjust = V_Belt.Main.Adjust
        Return String.Join(" ", m.grdLayoutResult.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(x) CStr(x.Value)))) &
            " " & m.lblAdjustInfo.Text & " " & a.BeltForce.ToString("0.00") & " " & a.SpringForce.ToString("0.00")
    End Function

    <Fact>
    Public Sub AFileOfAnotherAreaOrABrokenFileIsRefused()
        Using c As New MessageCatcher()
            Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_design2.xml")
            ' A design saved in area 1 is opened below by a window for area "3".
            Dim m = MainTests.Calculated()
            m.SelectCandidate(0)
            m.SaveDesign(file)
            m.Close()
            m = MainTests.OpenMain("3")
            Try
                Assert.False(m.OpenDesign(file))
                Assert.Contains("another area", c.All)
            Finally
                m.Close()
            End Try
            ' Replacing the rotation 0 with "x" makes the file unreadable.
            System.IO.File.WriteAllText(file, System.IO.File.ReadAllText(file).Replace("<Rotation>0</Rotation>", "<Rotation>x</Rotation>"))
            m = MainTests.OpenMain()
            Dim before As Input = V_Belt.Main.Input
            Try
                Assert.False(m.OpenDesign(file))
                Assert.Contains("could not be read", c.All)
                ' The message names the failing element's path.
                Assert.Contains("Input/Rotation", c.All)
                ' The same object: a failed open leaves the existing Input in place.
                Assert.Same(before, V_Belt.Main.Input)
                ' No candidates are shown after the refused file.
                Assert.Equal(0, m.grdRecommend.Rows.Count)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsTheVersionAndAddresses()
        ' Set before the window opens; the help dialog must show these values unchanged.
        AppConfig.URL_E = "http://www.example.com"
        AppConfig.Address_E = "info@example.com"
        Dim m = MainTests.OpenMain()
        Dim url As String = Nothing
        Dim mail As String = Nothing
        Try
            Using d As New DialogDriver(Of frmHelp)(
                Sub(f)
                    url = f.lnkUrl.Text
                    mail = f.lnkAddress.Text
                    f.Close()
                End Sub)
                m.btnHelp.PerformClick()
            End Using
            Assert.Equal("http://www.example.com", url)
            Assert.Equal("info@example.com", mail)
        Finally
            m.Close()
        End Try
    End Sub

End Class
