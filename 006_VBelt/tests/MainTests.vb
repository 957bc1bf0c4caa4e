''' <summary>
''' The window's jobs, run as the menu runs it: New Main, shown, input typed into its controls and
''' its buttons clicked.
''' </summary>
Public Class MainTests

    ''' <summary>
    ''' Writes the config values the window reads before creating it. Defaults are area "1",
    ''' standard 0, units "1" and language "2", which gives English captions.
    ''' </summary>
    Friend Shared Function OpenMain(Optional ByVal area As String = "1", Optional ByVal standard As Integer = 0, Optional ByVal units As String = "1", Optional ByVal language As String = "2") As V_Belt.Main
        config.UIArea = area
        config.UIStandard = standard
        config.UILanguage = language
        ' The menu sets the chosen language's culture before it creates the window.
        config.ReSetChangeUICulture()
        ' Length and force share one units value; DialogTests uses "2" for inch and lbf.
        config.UILength = units
        config.UIForce = units
        config.Power = "1"
        ' IsShow is asserted true while a window is open and after Return, and false after Exit.
        config.BeltDesignConfig.InitIsShow()
        Dim m As New V_Belt.Main()
        m.Show()
        ' DoEvents processes queued window messages so the form is up before the test touches its
        ' controls.
        Application.DoEvents()
        Return m
    End Function

    ''' <summary>Types a two-pulley drive: 100 mm driving 200 mm at 500 mm, 1450 rpm, 2.2 kW.</summary>
    Friend Shared Sub TypeDrive(ByVal m As V_Belt.Main)
        ' Column 1 is x, column 2 is y and column 4 the diameter; row 0 is the driving pulley.
        m.grdLayout.Rows(0).Cells(1).Value = "0"
        m.grdLayout.Rows(0).Cells(2).Value = "0"
        m.grdLayout.Rows(0).Cells(4).Value = "100"
        m.grdLayout.Rows(1).Cells(1).Value = "500"
        m.grdLayout.Rows(1).Cells(2).Value = "0"
        m.grdLayout.Rows(1).Cells(4).Value = "200"
        ' Column 3 is condition 1: row 0 takes the speed, row 2 the power.
        m.grdTransmission.Rows(0).Cells(3).Value = "1450"
        m.grdTransmission.Rows(2).Cells(3).Value = "2.2"
        ' An explicit SF, so the calculation does not need the service factor dialog.
        m.txtSF.Text = "1.2"
    End Sub

    ''' <summary>Opens the window and calculates the typed drive.</summary>
    Friend Shared Function Calculated() As V_Belt.Main
        Dim m = OpenMain()
        TypeDrive(m)
        ' PerformClick raises Click synchronously, so the results exist when this returns.
        m.btnCalculation.PerformClick()
        Return m
    End Function

    <Fact>
    Public Sub OpenLoadsTheMasterAndCalculateShowsTheCandidates()
        Using c As New MessageCatcher()
            Dim m = Calculated()
            Try
                Assert.True(config.BeltDesignConfig.IsShow)
                ' 20 forms across all specs of the master, against 19 candidate rows.
                Assert.Equal(20, V_Belt.Main.VBelt.GetSpecs().Values.Sum(Function(s) s.Forms.Count))
                Assert.Equal(19, m.grdRecommend.Rows.Count)
                ' Form B needs a 125 mm pulley, so the 100 mm driver drops it.
                Assert.DoesNotContain(V_Belt.Main.Recommend.GetList(), Function(r) r.FormName = "B")
                ' For reference, 2·500 + π·(100 + 200)/2 + 100²/(4·500) ≈ 1476.2 mm, inside the
                ' range every candidate must meet.
                Assert.All(V_Belt.Main.Recommend.GetList(), Sub(r) Assert.InRange(r.CalcLength, 1470.0, 1480.0))
                ' A calculation switches to the candidate tab.
                Assert.Equal(ClsConst.TABIDX.RCMMND, m.tabCtrl.SelectedIndex)
                ' Condition 1's power of 2.2 reaches drive 1's input.
                Assert.Equal(2.2, V_Belt.Main.Input.GetDrive(1).TransPowerList(1), 6)
                Assert.Equal("", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EachLanguageGivesTheWindowItsCaptions()
        ' Each entry holds a language code, then the expected window caption, input tab caption
        ' and rotation label; "1" is Japanese and "2" English.
        For Each l In {New String() {"1", "Vベルト", "入力", "回転方向"}, New String() {"2", "V-Belt", "Input", "Rotation"}}
            Dim m = OpenMain(language:=l(0))
            Try
                Assert.Equal(l(1), m.Text)
                Assert.Equal(l(2), m.tabInput.Text)
                Assert.Equal(l(3), m.lblRotation.Text)
            Finally
                m.Close()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub AMissingMasterFileShowsItsMessageAndReturnsToTheMenu()
        Using c As New MessageCatcher()
            ' Area "4" with standard 3 has no master file; the window closes or hides itself, and
            ' the show flag stays true so the menu comes back.
            Dim m = OpenMain("4", 3)
            Assert.True(m.IsDisposed OrElse Not m.Visible)
            Assert.True(config.BeltDesignConfig.IsShow)
            Assert.Contains("was not found", c.All)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyOrInvalidCellIsRefused()
        Using c As New MessageCatcher()
            Dim m = OpenMain()
            Try
                TypeDrive(m)
                ' An empty diameter for pulley 2 is refused, and its cell turns red.
                m.grdLayout.Rows(1).Cells(4).Value = ""
                m.btnCalculation.PerformClick()
                Assert.Contains("Enter a value for Pulley dia.", c.All)
                Assert.Equal(System.Drawing.Color.Red, m.grdLayout.Rows(1).Cells(4).Style.BackColor)
                ' A negative value is refused with the number message.
                m.grdLayout.Rows(1).Cells(4).Value = "-5"
                m.btnCalculation.PerformClick()
                Assert.Contains("must be a number", c.All)
                m.grdLayout.Rows(1).Cells(4).Value = "200"
                ' A power of 0 counts as no load.
                m.grdTransmission.Rows(2).Cells(3).Value = "0"
                m.btnCalculation.PerformClick()
                Assert.Contains("Enter the load", c.All)
                ' None of the refused calculations filled the candidate grid.
                Assert.Equal(0, m.grdRecommend.Rows.Count)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EnterWalksTheInputGridsAndStopsAtTheirLastCell()
        Dim m = OpenMain()
        Try
            m.grdLayout.CurrentCell = m.grdLayout.Rows(0).Cells(4)
            ' Enter in the layout grid's last column moves to the next row; on the last row it is
            ' handled (True) but the cursor stays.
            m.grdLayout.ProcessRightKey(Keys.Enter)
            Assert.Equal(1, m.grdLayout.CurrentCell.RowIndex)
            m.grdLayout.CurrentCell = m.grdLayout.Rows(1).Cells(4)
            Assert.True(m.grdLayout.ProcessRightKey(Keys.Enter))
            Assert.Equal(1, m.grdLayout.CurrentCell.RowIndex)
            m.grdTransmission.CurrentCell = m.grdTransmission.Rows(0).Cells(3)
            ' From condition 1's speed, Enter skips row 1 and lands on row 2; from row 2 it stays.
            m.grdTransmission.ProcessEnterKey(Keys.Enter)
            Assert.Equal(2, m.grdTransmission.CurrentCell.RowIndex)
            Assert.True(m.grdTransmission.ProcessEnterKey(Keys.Enter))
            Assert.Equal(2, m.grdTransmission.CurrentCell.RowIndex)
            ' Motor load: Enter on the last load flag passes the read-only unit column to condition 1.
            m.optMotor.Checked = True
            m.grdTransmission.CurrentCell = m.grdTransmission.Rows(2).Cells(1)
            m.grdTransmission.ProcessEnterKey(Keys.Enter)
            Assert.Equal(0, m.grdTransmission.CurrentCell.RowIndex)
            Assert.Equal(3, m.grdTransmission.CurrentCell.ColumnIndex)
            ' Below the driver's power only read-only loads follow: Enter leaves the cursor where it was.
            m.grdTransmission.CurrentCell = m.grdTransmission.Rows(1).Cells(3)
            Assert.True(m.grdTransmission.ProcessEnterKey(Keys.Enter))
            Assert.Equal(1, m.grdTransmission.CurrentCell.RowIndex)
        Finally
            m.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheCandidateGridSortsAndChoosingOneMovesToTheLayout()
        Using c As New MessageCatcher()
            Dim m = Calculated()
            Try
                ' Sort by column 5, then check that the column is ascending and not all equal, so
                ' the sort is visible.
                m.SortRecommend(5)
                Dim mins = m.grdRecommend.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDbl(r.Cells(5).Value)).ToList()
                Assert.Equal(mins.OrderBy(Function(v) v).ToList(), mins)
                Assert.True(mins.First() < mins.Last())
                ' Column 0 holds the 1-based candidate number, while RecommendID is zero-based;
                ' hence first - 1.
                Dim first As Integer = CInt(m.grdRecommend.Rows(0).Cells(0).Value)
                m.SelectCandidate(0)
                Assert.Equal(ClsConst.TABIDX.LAYOUT, m.tabCtrl.SelectedIndex)
                Assert.Equal(first - 1, V_Belt.Main.Recommend.RecommendID)
                ' The result takes the chosen candidate's spec.
                Assert.Equal(V_Belt.Main.Recommend.GetRecommend().SpecID, V_Belt.Main.Result.SpecID)
                Assert.NotNull(m.pctAdjust.Image)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ALinearMoveReachesTheStandardLengthAndTheResultNamesTheBelt()
        Using c As New MessageCatcher()
            Dim m = Calculated()
            Try
                m.SelectCandidate(0)
                ' Before a move, the candidate's length matches no standard belt.
                Assert.Equal("No standard size", V_Belt.Main.Result.BeltSize)
                ' Shortening pulls pulley 2 back towards pulley 1 (180 degrees).
                m.txtDirection.Text = "180"
                m.btnAdjust.PerformClick()
                ' The 1400 mm target is reached within 1 mm, with pulley 2 moved left of x = 500.
                Assert.Equal(1400.0, V_Belt.Main.Adjust.CalcLength, 1)
                Assert.True(V_Belt.Main.Adjust.LayoutList(1).Xcoord < 500)
                Assert.Equal("A-55", V_Belt.Main.Result.BeltSize)
                Assert.NotNull(m.pctBelt.Image)
                Assert.True(m.DataGridView6.Rows.Count > 10)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnArmMoveWithASpringDrawsTheSpringAndItsForces()
        Using c As New MessageCatcher()
            Dim m = Calculated()
            Try
                m.SelectCandidate(0)
                ' A rotational move about the arm point (500, -150), with a spring of length 100
                ' and tension 200.
                m.optRotational.Checked = True
                m.txtArmX.Text = "500"
                m.txtArmY.Text = "-150"
                m.chkSpring.Checked = True
                m.txtSpringLength.Text = "100"
                m.txtSpringTension.Text = "200"
                m.btnAdjust.PerformClick()
                Assert.Equal(1400.0, V_Belt.Main.Adjust.CalcLength, 1)
                Assert.Equal(1, V_Belt.Main.Adjust.SpringChk)
                Assert.NotEqual(0.0, V_Belt.Main.Adjust.BeltForce)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DraggingAPulleyInThePictureMovesIt()
        Using c As New MessageCatcher()
            Dim m = Calculated()
            Try
                m.SelectCandidate(0)
                Dim x As Integer = CInt(V_Belt.Main.Picture.p.gx(3))
                Dim y As Integer = CInt(V_Belt.Main.Picture.p.gy(3))
                ' OnMouseDown and OnMouseUp are protected, so they are invoked on the picture box
                ' through reflection; only x differs between down and up.
                Dim mouse = Sub(name As String, px As Integer)
                                GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                                    m.pctAdjust, New Object() {New MouseEventArgs(MouseButtons.Left, 1, px, y, 0)})
                            End Sub
                ' 20 pixels to the right at the picture's scale.
                Dim moved As Double = 20 / V_Belt.Main.Picture.p.www
                mouse("OnMouseDown", x)
                mouse("OnMouseUp", x + 20)
                ' Pulley 2 must land within 3 mm of 500 plus the scaled move.
                Assert.InRange(V_Belt.Main.Adjust.LayoutList(1).Xcoord, 500 + moved - 3, 500 + moved + 3)
                ' Dragging to the right makes the belt longer than the calculated candidate.
                Assert.True(V_Belt.Main.Adjust.CalcLength > 1477.3)
                Assert.Equal("", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RecalculationUsesTheChosenTensionAndBeltCount()
        Using c As New MessageCatcher()
            Dim m = Calculated()
            Try
                m.SelectCandidate(0)
                m.tabCtrl.SelectedIndex = ClsConst.TABIDX.RESULT
                ' Row 14's value is kept to show that the chosen tension changes it.
                Dim before As String = CStr(m.DataGridView6.Rows(14).Cells(1).Value)
                m.optTension1.Checked = True
                m.txtInitTension.Text = "300"
                m.txtNumber.Text = "3"
                m.btnRecalc.PerformClick()
                Assert.Equal(1, V_Belt.Main.Result.SelectTension)
                Assert.Equal(3, V_Belt.Main.Recommend.GetRecommend().SelNum)
                ' Row 5 shows the belt count.
                Assert.Equal("3", CStr(m.DataGridView6.Rows(5).Cells(1).Value))
                Assert.NotEqual(before, CStr(m.DataGridView6.Rows(14).Cells(1).Value))
                ' An empty initial tension is refused on Recalc.
                m.txtInitTension.Text = ""
                m.btnRecalc.PerformClick()
                Assert.Contains("Enter a value for Initial tension", c.All)
            Finally
                m.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReturnAndExit()
        Dim m = OpenMain()
        ' Return hides the window and leaves the show flag true; Exit hides it and clears the
        ' flag.
        m.btnReturn.PerformClick()
        Assert.True(config.BeltDesignConfig.IsShow)
        Assert.False(m.Visible)
        m = OpenMain()
        m.btnExit.PerformClick()
        Assert.False(config.BeltDesignConfig.IsShow)
        Assert.False(m.Visible)
    End Sub

End Class
