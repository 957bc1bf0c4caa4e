' Runs the V-belt tool's window. It loads the belt master and factor tables for the configured
' area and standard, then leads the user through its tabs: typed input turned into an Input,
' candidates from Recommend, one candidate adjusted on its layout in Adjust, and its results in
' Result, plus a separate layout design tab driven by the LC objects. The working objects live in
' Shared fields that OpenMaster creates and the handlers replace as the user recalculates, so
' other classes reading Main.X see the current ones. The filling flag is raised while code fills
' controls, so the change events that filling fires do not rebuild grids or lists. Designs go
' through FileIO; opening one replays Calculate, SelectCandidate and the saved adjustment so every
' tab matches the file.
Imports System.IO
Imports ClassLibrary
Imports V_Belt.My.Resources

''' <summary>
''' The V-belt tool's window. The objects of the open design are shared through the Shared fields
''' below, which the other classes of the tool read as Main.X.
''' </summary>
Public Class Main

    Public Shared VBelt As VBelt
    Public Shared VFact As VFact
    Public Shared Calc As Calc
    Public Shared Input As Input
    ''' <summary>
    ''' Handed to Recommend.MakeRecommend in Calculate; OpenMaster creates it empty and this class
    ''' does not replace it.
    ''' </summary>
    Public Shared Inputc As Input
    Public Shared Recommend As Recommend
    ''' <summary>
    ''' Compared with Recommend through Recommend.CheckRead when a design is opened; a new design
    ''' starts with Nothing.
    ''' </summary>
    Public Shared RecommendRead As Recommend
    Public Shared Adjust As Adjust
    Public Shared Result As Result
    Public Shared ServiceFactor As V_Belt.ServiceFactor
    Public Shared PreparePrint As GarneLor.PreparePrint
    Public Shared Picture As Picture
    Public Shared FileIO As FileIO
    Public Shared LCInput As LCInput
    Public Shared LCRecommend As LCRecommend
    Public Shared LCAdjust As LCAdjust
    Public Shared LCCalc As LCCalc
    Public Shared LCResult As LCResult
    Public Shared LCPicture As LCPicture
    ''' <summary>
    ''' Made the same way as PreparePrint, as a separate object for the layout design's print.
    ''' </summary>
    Public Shared LCPreparePrint As GarneLor.PreparePrint

    ''' <summary>True while the controls are filled by code, so their events do nothing.</summary>
    Private filling As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Open / return / exit"

    Private Sub Main_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' IsShow is set True first, so if loading the master fails and the window closes, the
        ' caller shows the menu again, as after btnReturn.
        config.BeltDesignConfig.IsShow = True
        If Not OpenMaster() Then
            Close()
            Return
        End If
        InitControls()
    End Sub

    ''' <summary>
    ''' Loads the belt master of the chosen area and standard and the factor tables, and creates
    ''' the objects of a new design. A missing or broken file shows its message and gives False.
    ''' </summary>
    Public Function OpenMaster() As Boolean
        Try
            VBelt = New VBelt()
            VBelt.GetMst(config.UIArea, config.UIStandard)
            VFact = New VFact()
            VFact.GetMst()
        Catch ex As NotExistsException
            MeaageShow(ResourceMessage.MSG_001_1, CStr(ex.Param1))
            Return False
        Catch ex As NoItemException
            MeaageShow(ResourceMessage.MSG_001, CStr(ex.Param1), GetMessageOnly(ResourceMessage.MSG_007, CStr(ex.Param2)))
            Return False
        Catch ex As ValueNothingException
            MeaageShow(ResourceMessage.MSG_001, CStr(ex.FileNM), GetMessageOnly(ResourceMessage.MSG_008, CStr(ex.ItemNM)))
            Return False
        Catch ex As InvaildDataException
            MeaageShow(ResourceMessage.MSG_001, CStr(ex.FileNM), GetMessageOnly(ResourceMessage.MSG_003, CStr(ex.ItemNM)))
            Return False
        Catch ex As DataDuplicateException
            MeaageShow(ResourceMessage.MSG_001, CStr(ex.Param1), GetMessageOnly(ResourceMessage.MSG_004, CStr(ex.Param2)))
            Return False
        Catch ex As FileReadException
            MeaageShow(ResourceMessage.MSG_006)
            Return False
        End Try
        ' The design objects are made only after both tables loaded; Calc and LCCalc share the one
        ' loaded VBelt.
        Calc = New Calc()
        Calc.VBelt = VBelt
        Input = New Input()
        Input.AreaID = Utils.ToInt(config.UIArea)
        ' PowerUnit 1 shows as the first power unit, "kW", since ShowInput selects index PowerUnit
        ' - 1; SF 1 is the shown default.
        Input.PowerUnit = 1
        Input.SF = 1
        Inputc = New Input()
        Recommend = New Recommend()
        ' The candidate list starts empty before any calculation.
        Recommend.AllReset()
        RecommendRead = Nothing
        Adjust = New Adjust()
        Result = New Result()
        ServiceFactor = New V_Belt.ServiceFactor()
        Picture = New Picture()
        FileIO = New FileIO()
        PreparePrint = GarneLor.PreparePrint.FromMenu()
        LCInput = New LCInput()
        LCCalc = New LCCalc()
        LCCalc.VBelt = VBelt
        LCRecommend = New LCRecommend()
        LCRecommend.AllReset()
        LCAdjust = New LCAdjust()
        LCResult = New LCResult()
        LCPicture = New LCPicture()
        LCPreparePrint = GarneLor.PreparePrint.FromMenu()
        Return True
    End Function

    Private Sub InitControls()
        filling = True
        Text = ResourceNames1.VBeltTitle
        tabInput.Text = ResourceNames1.tabInput
        tabRecommend.Text = ResourceNames1.tabRecommend
        tabLayout.Text = ResourceNames1.tabLayout
        tabResult.Text = ResourceNames1.tabResult
        tabLayoutDesign.Text = ResourceNames1.tabLayoutDesign
        btnOpen.Text = ResourceNames1.btnOpen
        btnSave.Text = ResourceNames1.btnSave
        btnHelp.Text = ResourceNames1.btnHelp
        btnReturn.Text = ResourceNames1.btnMenu
        btnExit.Text = ResourceNames1.btnExit
        lblSpec.Text = ResourceNames1.grdRecommnd_0
        lblForm.Text = ResourceNames1.lblForm
        lblRotation.Text = ResourceNames1.lblRotation
        lblPulleyCount.Text = ResourceNames1.lblPulleyCount
        lblPowerUnit.Text = ResourceNames1.lblPowerUnit
        lblSF.Text = ResourceNames1.ServiceFactor
        lblCondCount.Text = ResourceNames1.lblCondCount
        btnServiceFactor.Text = ResourceNames1.btnServiceFactor
        btnCalculation.Text = ResourceNames1.btnCalculation_1
        btnSelect.Text = ResourceNames1.btnSelect
        lblStdBelt.Text = ResourceNames1.lblStdBelt
        lblMovePulley.Text = ResourceNames1.lblMovePulley
        optLinear.Text = ResourceNames1.optLinear
        optRotational.Text = ResourceNames1.optRotational
        chkSpring.Text = ResourceNames1.chkSpring
        btnAdjust.Text = ResourceNames1.btnAdjust
        btnGoToResult.Text = ResourceNames1.tabResult
        optTension0.Text = ResourcePrint.Calculated
        optTension1.Text = ResourcePrint.WithoutSpring.Trim()
        optTension2.Text = ResourcePrint.CalculatedWith.Trim()
        optTension3.Text = ResourcePrint.InitialWith.Trim() & ResourceNames1.PlusSpring
        lblInitTension.Text = ResourceNames1.lblInitTension & " " & config.Unit3
        lblSpringNo.Text = ResourcePrint.SpringNo.Trim()
        lblNumber.Text = ResourceNames1.grdRecommnd_3
        btnRecalc.Text = ResourceNames1.btnCalculation_2
        btnPrint.Text = ResourceNames1.btnPrint
        btnLCCalc.Text = ResourceNames1.btnCalculation_1
        btnLCPrint.Text = ResourceNames1.btnPrint
        lblLCMove.Text = ResourceNames1.lblMovePulley
        optLCLinear.Text = ResourceNames1.optLinear
        optLCRotational.Text = ResourceNames1.optRotational
        btnLCAdjust.Text = ResourceNames1.btnAdjust
        optActual.Text = ResourceNames1.InputMode_Actual
        optMotor.Text = ResourceNames1.InputMode_Motor
        toolTip.SetToolTip(pctAdjust, ResourceNames1.Layout_ToolTip_01)
        openFileDialog.Title = ResourceNames1.FileOpenDialogTitle
        openFileDialog.Filter = ResourceNames1.FileSaveDialogFilter
        saveFileDialog.Title = ResourceNames1.FileSaveDialogTitle
        saveFileDialog.Filter = ResourceNames1.FileSaveDialogFilter

        ' The three rotation lists get the same two entries, first selected, so a Rotation of 0 or
        ' 1 maps straight to an index.
        For Each cbo As ComboBox In {cboRotation, cboArmRotation, cboLCArmRotation}
            cbo.Items.Clear()
            cbo.Items.Add(ResourceNames1.cboRotation_1)
            cbo.Items.Add(ResourceNames1.cboRotation_2)
            cbo.SelectedIndex = 0
        Next
        cboPowerUnit.Items.Clear()
        ' The order matches the PowerUnit codes 1..8, because ReadInput stores SelectedIndex + 1:
        ' "HP" at index 2 becomes code 3.
        cboPowerUnit.Items.AddRange(New Object() {"kW", "W", "HP", "PS", "Nm", "Ncm", "lb-in", "lb-ft"})
        cboSpec.Items.Clear()
        ' Only the input tab gets the id-0 "not specified" spec; the layout design list holds the
        ' master's specs alone, so it needs a real spec.
        cboSpec.Items.Add(New CmbItem(0, ResourceNames1.cboSpec_0))
        cboLCSpec.Items.Clear()
        For Each id As Integer In VBelt.GetSpecs().Keys
            cboSpec.Items.Add(New CmbItem(id, VBelt.SpecNm(id)))
            cboLCSpec.Items.Add(New CmbItem(id, VBelt.SpecNm(id)))
        Next
        InitLayoutGrid(grdLayout, False)
        InitLayoutGrid(grdLCLayout, True)
        InitRecommendGrid()
        ' Cleared before the first layout design spec is selected, so its change event fills
        ' cboLCForm.
        filling = False
        If cboLCSpec.Items.Count > 0 Then
            cboLCSpec.SelectedIndex = 0
        End If
        ' The layout design grid takes its row count from the counter's initial value.
        SetRows(grdLCLayout, CInt(nudLCPulleyCount.Value))
        ' Shows the default Input made by OpenMaster.
        ShowInput()
    End Sub

    Private Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        config.BeltDesignConfig.IsShow = True
        Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        ' False tells the caller not to show the menu again, so the program ends after this
        ' window.
        config.BeltDesignConfig.IsShow = False
        Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        Using f As New frmHelp()
            f.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "Input"

    ''' <summary>Shows Main.Input in the input tab.</summary>
    Private Sub ShowInput()
        filling = True
        ' A spec id missing from the list gives -1 from FindItem, which falls back to index 0,
        ' "not specified".
        cboSpec.SelectedIndex = Math.Max(0, FindItem(cboSpec, Input.SpecID))
        FillForms(cboSpec, cboForm, True, Input.FormID)
        ' FillForms clears filling on its way out, so it is raised again before the remaining
        ' controls are set.
        filling = True
        ' Rotation 1 picks the second entry; any other value the first.
        cboRotation.SelectedIndex = If(Input.Rotation = 1, 1, 0)
        ' PowerUnit 1..8 maps to index 0..7; 0 or less falls back to index 0.
        cboPowerUnit.SelectedIndex = Math.Max(0, Input.PowerUnit - 1)
        optMotor.Checked = (Input.InputMode = 1)
        optActual.Checked = Not optMotor.Checked
        txtSF.Text = Input.SF.ToString()
        ' At least two pulley rows show even when the Input has no layouts yet; the counter is set
        ' while filling so its event does not rebuild the grid.
        Dim pulleys As Integer = Math.Max(2, Input.GetLayoutCount())
        nudPulleyCount.Value = pulleys
        SetRows(grdLayout, pulleys)
        For i As Integer = 1 To Input.GetLayoutCount()
            Dim l As Layout = Input.GetLayout(i)
            Dim row As DataGridViewRow = grdLayout.Rows(i - 1)
            row.Cells(1).Value = l.Xcoord.ToString()
            row.Cells(2).Value = l.Ycoord.ToString()
            ' InOut 1 shows as grdLayout_03_2 and anything else as grdLayout_03_1, the reverse of
            ' what ReadLayouts reads.
            row.Cells(3).Value = If(l.InOut = 1, ResourceNames1.grdLayout_03_2, ResourceNames1.grdLayout_03_1)
            row.Cells(4).Value = l.PulleyDia.ToString()
        Next
        ' Must come before SetTransmissionGrid, which takes its condition columns from this
        ' counter; at least one condition column shows.
        nudCondCount.Value = Math.Max(1, Input.GetDriveCount())
        SetTransmissionGrid(pulleys)
        For c As Integer = 1 To Input.GetDriveCount()
            Dim d As GarneLor.Drive = Input.GetDrive(c)
            ' Condition c lives in column c + 2, after the No, Load and Unit columns; row 0 holds
            ' the rpm.
            grdTransmission.Rows(0).Cells(c + 2).Value = d.Rpm.ToString()
            ' Powers beyond the shown pulley rows are dropped.
            For i As Integer = 1 To Math.Min(d.TransPowerList.Count, pulleys)
                grdTransmission.Rows(i).Cells(c + 2).Value = d.TransPowerList(i - 1).ToString()
            Next
        Next
        For i As Integer = 1 To pulleys
            grdTransmission.Rows(i).Cells(1).Value = (Input.GetLoadChk(i) = 1)
        Next
        filling = False
        ' Called after filling ends, with the input mode now set, so the editable cells match it.
        SetTransmissionReadOnly()
    End Sub

    Private Sub cboSpec_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSpec.SelectedIndexChanged
        If Not filling Then
            ' A change made by the user refills the forms with "not specified" selected.
            FillForms(cboSpec, cboForm, True, 0)
        End If
    End Sub

    Private Sub cboLCSpec_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLCSpec.SelectedIndexChanged
        If Not filling Then
            ' Form id 0 is not in the layout design's list, so its first form is selected.
            FillForms(cboLCSpec, cboLCForm, False, 0)
        End If
    End Sub

    ''' <summary>Form choices of the chosen spec; "not specified" first where the spec allows it.</summary>
    Private Sub FillForms(ByVal spec As ComboBox, ByVal form As ComboBox, ByVal any As Boolean, ByVal formID As Integer)
        ' Raised so that setting SelectedIndex below does not refill anything; it is always
        ' cleared at the end, even when the caller was already filling.
        filling = True
        form.Items.Clear()
        If any Then
            form.Items.Add(New CmbItem(0, ResourceNames1.cboForm_0))
        End If
        Dim specID As Integer = SelectedId(spec)
        ' Spec id 0, "not specified" or nothing selected, adds no forms.
        If specID <> 0 Then
            For Each kv As KeyValuePair(Of Integer, Form) In VBelt.GetSpecs()(specID).Forms
                form.Items.Add(New CmbItem(kv.Key, kv.Value.Name))
            Next
        End If
        ' A form id not in the list, such as 0 after a spec change, selects the first entry.
        form.SelectedIndex = Math.Max(0, FindItem(form, formID))
        filling = False
    End Sub

    Private Shared Function SelectedId(ByVal cbo As ComboBox) As Integer
        ' No selection counts as id 0, the same as "not specified".
        If cbo.SelectedItem Is Nothing Then
            Return 0
        End If
        Return CType(cbo.SelectedItem, CmbItem).Id
    End Function

    ''' <summary>
    ''' Returns the index of the first item with the id, or -1 when there is none; callers clamp the
    ''' result with Math.Max.
    ''' </summary>
    Private Shared Function FindItem(ByVal cbo As ComboBox, ByVal id As Integer) As Integer
        For i As Integer = 0 To cbo.Items.Count - 1
            If CType(cbo.Items(i), CmbItem).Id = id Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Sub InitLayoutGrid(ByVal grd As DataGridView, ByVal lc As Boolean)
        grd.Columns.Clear()
        grd.Columns.Add("No", If(lc, ResourceNames1.grdLCLayout_00, ResourceNames1.grdLayout_00))
        ' Length headers carry config.Unit1, so the grid is typed and shown in display units.
        grd.Columns.Add("X", If(lc, ResourceNames1.grdLCLayout_01, ResourceNames1.grdLayout_01) & vbCrLf & config.Unit1)
        grd.Columns.Add("Y", If(lc, ResourceNames1.grdLCLayout_02, ResourceNames1.grdLayout_02) & vbCrLf & config.Unit1)
        Dim inout As New DataGridViewComboBoxColumn()
        inout.Name = "InOut"
        inout.HeaderText = If(lc, ResourceNames1.grdLCLayout_03, ResourceNames1.grdLayout_03)
        ' Index 0 is grdLayout_03_1, the default for new rows; index 1 is grdLayout_03_2, read as
        ' InOut 1.
        inout.Items.Add(ResourceNames1.grdLayout_03_1)
        inout.Items.Add(ResourceNames1.grdLayout_03_2)
        grd.Columns.Add(inout)
        grd.Columns.Add("Dia", If(lc, ResourceNames1.grdLCLayout_04, ResourceNames1.grdLayout_04) & vbCrLf & config.Unit1)
        grd.Columns(0).ReadOnly = True
        For Each c As DataGridViewColumn In grd.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Keeps count + 1 rows, the last one hidden; for count 3 there are 4 rows, rows 0..2 visible,
    ''' and ReadLayouts stops before the hidden row.
    ''' </summary>
    Private Shared Sub SetRows(ByVal grd As DataGridView, ByVal count As Integer)
        ' UserDataGridView never enters its last row (a new-row line): a hidden row closes the grid.
        While grd.Rows.Count < count + 1
            Dim i As Integer = grd.Rows.Add()
            grd.Rows(i).Cells(0).Value = (i + 1).ToString()
            ' A new row is numbered from 1 and starts as grdLayout_03_1.
            grd.Rows(i).Cells(3).Value = ResourceNames1.grdLayout_03_1
        End While
        While grd.Rows.Count > count + 1
            grd.Rows.RemoveAt(grd.Rows.Count - 1)
        End While
        For Each r As DataGridViewRow In grd.Rows
            r.Visible = r.Index < count
        Next
    End Sub

    Private Sub nudPulleyCount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudPulleyCount.ValueChanged
        If Not filling Then
            ' Both grids follow the pulley count: layout rows and the power rows of the
            ' drive-condition grid.
            SetRows(grdLayout, CInt(nudPulleyCount.Value))
            SetTransmissionGrid(CInt(nudPulleyCount.Value))
        End If
    End Sub

    Private Sub nudCondCount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudCondCount.ValueChanged
        If Not filling Then
            ' Only the condition columns change; the pulley count is passed so the rows stay as
            ' they are.
            SetTransmissionGrid(CInt(nudPulleyCount.Value))
        End If
    End Sub

    Private Sub nudLCPulleyCount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudLCPulleyCount.ValueChanged
        If Not filling Then
            SetRows(grdLCLayout, CInt(nudLCPulleyCount.Value))
        End If
    End Sub

    Private Sub optActual_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optActual.CheckedChanged
        If Not filling Then
            ' Switching between actual and motor input swaps which cells can be typed.
            SetTransmissionReadOnly()
        End If
    End Sub

    Private Sub cboPowerUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPowerUnit.SelectedIndexChanged
        ' Runs even while filling, so every power row, hidden ones included, shows the chosen
        ' unit; row 0 keeps its "rpm".
        For i As Integer = 1 To grdTransmission.Rows.Count - 1
            grdTransmission.Rows(i).Cells(2).Value = cboPowerUnit.Text
        Next
    End Sub

    ''' <summary>
    ''' Drive-condition grid: row 0 holds the driver's rpm, row i the power of pulley i; column 1
    ''' flags the loaded pulleys (motor input), columns 3.. hold the values of conditions 1..
    ''' </summary>
    Private Sub SetTransmissionGrid(ByVal pulleys As Integer)
        Dim grd As DataGridView = grdTransmission
        ' The three fixed columns are made once; later calls only add or remove condition columns.
        If grd.Columns.Count = 0 Then
            grd.Columns.Add("No", ResourceNames1.grdTransmission_06)
            Dim load As New DataGridViewCheckBoxColumn()
            load.Name = "Load"
            load.HeaderText = ResourceNames1.grdTransmission_05
            grd.Columns.Add(load)
            grd.Columns.Add("Unit", "")
            grd.Columns(0).ReadOnly = True
            grd.Columns(2).ReadOnly = True
        End If
        While grd.Columns.Count < nudCondCount.Value + 3
            ' The column count minus 2 is the new condition's number: with 3 columns the first
            ' added is "Cond1" at index 3.
            Dim cond As Integer = grd.Columns.Count - 2
            grd.Columns.Add("Cond" & cond, ResourceNames1.grdTransmission_01 & " " & cond)
        End While
        While grd.Columns.Count > nudCondCount.Value + 3
            grd.Columns.RemoveAt(grd.Columns.Count - 1)
        End While
        For Each c As DataGridViewColumn In grd.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' One row for the rpm, one per pulley and a hidden closing row: 3 pulleys give 5 rows,
        ' rows 0..3 visible.
        While grd.Rows.Count < pulleys + 2
            grd.Rows.Add()
        End While
        While grd.Rows.Count > pulleys + 2
            grd.Rows.RemoveAt(grd.Rows.Count - 1)
        End While
        For Each r As DataGridViewRow In grd.Rows
            r.Visible = r.Index <= pulleys
        Next
        grd.Rows(0).Cells(0).Value = ResourceNames1.grdTransmission_02
        grd.Rows(0).Cells(2).Value = "rpm"
        ' The rpm row has no load flag.
        grd.Rows(0).Cells(1).ReadOnly = True
        For i As Integer = 1 To pulleys
            grd.Rows(i).Cells(0).Value = ResourceNames1.grdTransmission_1 & " " & i
            grd.Rows(i).Cells(2).Value = cboPowerUnit.Text
        Next
        grdTransmission.GridMaxRows = grd.Rows.Count + 1
        SetTransmissionReadOnly()
    End Sub

    ''' <summary>
    ''' Actual load: the driver's power is the sum of the others (Input.CalcData). Motor: only the
    ''' driver's power is typed and the load flags pick the loaded pulleys.
    ''' </summary>
    Private Sub SetTransmissionReadOnly()
        Dim grd As DataGridView = grdTransmission
        ' Starts at row 1, so the rpm row is always editable.
        For i As Integer = 1 To grd.Rows.Count - 1
            grd.Rows(i).Cells(1).ReadOnly = optActual.Checked
            ' Actual load: pulley 1's power is read-only and the others are typed; motor input:
            ' only pulley 1's is typed. With actual load and 3 pulleys, rows 2 and 3 are typed.
            Dim ro As Boolean = If(optActual.Checked, i = 1, i <> 1)
            For c As Integer = 3 To grd.Columns.Count - 1
                grd.Rows(i).Cells(c).ReadOnly = ro
                ' Read-only cells are grey so they match what ClearMarks restores.
                grd.Rows(i).Cells(c).Style.BackColor = If(ro, SystemColors.Control, SystemColors.Window)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds an Input from the typed values (display units, as Input.CalcData expects). An empty
    ''' or invalid cell shows its message, is marked red and gives Nothing.
    ''' </summary>
    Private Function ReadInput() As Input
        ' Builds a separate Input, so a rejected read leaves Main.Input as it was.
        Dim wInput As New Input()
        wInput.AreaID = Utils.ToInt(config.UIArea)
        wInput.SpecID = SelectedId(cboSpec)
        wInput.FormID = SelectedId(cboForm)
        ' Index 0 or 1 is the rotation code ShowInput reads back.
        wInput.Rotation = cboRotation.SelectedIndex
        wInput.PowerUnit = cboPowerUnit.SelectedIndex + 1
        wInput.InputMode = If(optMotor.Checked, 1, 0)
        ' Red marks from an earlier try are cleared first so only the new faulty cell is marked.
        ClearMarks(grdLayout)
        ClearMarks(grdTransmission)
        Dim sf As Double
        ' The service factor must be a number without sign (flag 1) and above zero.
        If Not TextValue(txtSF, lblSF.Text, 1, sf) OrElse Not PositiveText(txtSF, lblSF.Text, sf) Then
            Return Nothing
        End If
        wInput.SF = sf
        If Not ReadLayouts(grdLayout, wInput) Then
            Return Nothing
        End If
        Dim grd As DataGridView = grdTransmission
        For c As Integer = 3 To grd.Columns.Count - 1
            Dim rpm As Double
            ' Each condition's rpm must be a positive number; the drive gets the condition number
            ' c - 2.
            If Not CellValue(grd, 0, c, 1, rpm) OrElse Not Positive(grd, 0, c, rpm) Then
                Return Nothing
            End If
            wInput.AddDrive(New GarneLor.Drive With {.Cond = c - 2, .Rpm = CSng(rpm)})
            Dim total As Double = 0
            ' Rows 1 to Rows.Count - 2 are the pulleys, leaving out the hidden closing row.
            For i As Integer = 1 To grd.Rows.Count - 2
                Dim power As Double = 0
                ' A read-only cell is not read and adds a power of 0, so the list still has one
                ' entry per pulley: actual load with powers 2 and 3 on pulleys 2 and 3 gives 0, 2,
                ' 3, total 5.
                If Not grd.Rows(i).Cells(c).ReadOnly AndAlso Not CellValue(grd, i, c, 1, power) Then
                    Return Nothing
                End If
                total += power
                wInput.AddTransPower(power, c - 2)
            Next
            If total <= 0 Then
                ' A zero total is marked on the first typed power row: row 2 with actual load, row
                ' 1, the driver, with motor input.
                Return CellError(grd, If(optActual.Checked, 2, 1), c, ResourceMessage.MSG_019)
            End If
        Next
        Dim loads As Integer = 0
        For i As Integer = 1 To grd.Rows.Count - 2
            ' With actual load every pulley counts as loaded; with motor input an unticked or
            ' never-set flag counts as not loaded.
            Dim load As Boolean = optActual.Checked OrElse CBool(If(grd.Rows(i).Cells(1).Value, False))
            ' Pulley 1 is left out of the count, so motor input needs at least one other pulley
            ' ticked.
            If load AndAlso i > 1 Then
                loads += 1
            End If
            wInput.AddLoadList(New GarneLor.Load With {.No = i, .LoadChk = If(load, 1, 0)})
        Next
        If loads = 0 Then
            Return CellError(grd, 2, 1, ResourceMessage.MSG_020)
        End If
        Return wInput
    End Function

    ''' <summary>Reads a layout grid into AddLayout: X, Y, inside/outside and diameter.</summary>
    Private Function ReadLayouts(ByVal grd As DataGridView, ByVal wInput As Input) As Boolean
        ' Rows.Count - 2 is the last visible row; the hidden closing row is skipped.
        For i As Integer = 0 To grd.Rows.Count - 2
            Dim x, y, d As Double
            ' OrElse stops at the first failure, so only one cell is marked and one message shown;
            ' coordinates may be signed, and diameters must be positive numbers.
            If Not CellValue(grd, i, 1, 0, x) OrElse Not CellValue(grd, i, 2, 0, y) _
                OrElse Not Coordinate(grd, i, 1, x) OrElse Not Coordinate(grd, i, 2, y) _
                OrElse Not CellValue(grd, i, 4, 1, d) OrElse Not Positive(grd, i, 4, d) Then
                Return False
            End If
            Dim l As New Layout()
            l.No = i + 1
            l.Xcoord = x
            l.Ycoord = y
            l.InOut = If(Convert.ToString(grd.Rows(i).Cells(3).Value) = ResourceNames1.grdLayout_03_2, 1, 0)
            l.PulleyDia = d
            ' Through a cast, the layout design's Input gets its layouts by LCInput's own
            ' AddLayout.
            If TypeOf wInput Is LCInput Then
                CType(wInput, LCInput).AddLayout(l)
            Else
                wInput.AddLayout(l)
            End If
        Next
        Return True
    End Function

    ''' <summary>Check.IsNum on a cell (f: 0 signed, 1 positive, 2 positive integer).</summary>
    Private Shared Function CellValue(ByVal grd As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal f As Integer, ByRef value As Double) As Boolean
        value = 0
        Dim s As String = Convert.ToString(grd.Rows(row).Cells(col).Value).Trim()
        ' CellError always returns Nothing, so each error branch marks the cell, shows its message
        ' and gives False with value left at 0.
        If s = "" Then
            Return CellError(grd, row, col, ResourceMessage.MSG_010) IsNot Nothing
        End If
        If Not Check.IsNum(s, f) Then
            Return CellError(grd, row, col, ResourceMessage.MSG_011) IsNot Nothing
        End If
        ' Only text that passed Check.IsNum reaches the conversion.
        value = Utils.ToDouble(s)
        Return True
    End Function

    Private Shared Function Positive(ByVal grd As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal value As Double) As Boolean
        Return value > 0 OrElse CellError(grd, row, col, ResourceMessage.MSG_012) IsNot Nothing
    End Function

    Private Shared Function Coordinate(ByVal grd As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal value As Double) As Boolean
        Return Check.chkCoordinates(value) OrElse CellError(grd, row, col, ResourceMessage.MSG_015) IsNot Nothing
    End Function

    ''' <summary>Marks the cell red and shows the message with the cell's column and row; gives Nothing.</summary>
    Private Shared Function CellError(ByVal grd As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal message As String) As Input
        Dim cell As DataGridViewCell = grd.Rows(row).Cells(col)
        ' The header's two lines become one and the row's number follows: a header of name and
        ' unit in the row numbered 2 reads "name unit (2)".
        Dim item As String = grd.Columns(col).HeaderText.Replace(vbCrLf, " ") & " (" & Convert.ToString(grd.Rows(row).Cells(0).Value) & ")"
        cell.Style.BackColor = Color.Red
        MeaageShow(message, item)
        ' Typed as Input so ReadInput can return it directly as its failure result.
        Return Nothing
    End Function

    Private Shared Sub ClearMarks(ByVal grd As DataGridView)
        For Each r As DataGridViewRow In grd.Rows
            For Each c As DataGridViewCell In r.Cells
                If c.Style.BackColor = Color.Red Then
                    ' Read-only cells go back to grey and the others to white, the colours
                    ' SetTransmissionReadOnly uses.
                    c.Style.BackColor = If(c.ReadOnly, SystemColors.Control, SystemColors.Window)
                End If
            Next
        Next
    End Sub

    ''' <summary>Check.IsNum on a text box; an empty or invalid value shows its message.</summary>
    Private Shared Function TextValue(ByVal txt As TextBox, ByVal item As String, ByVal f As Integer, ByRef value As Double) As Boolean
        value = 0
        ' The white background is restored first so a mark from an earlier try goes away once the
        ' value passes.
        txt.BackColor = SystemColors.Window
        Dim msg As String = Nothing
        If txt.Text.Trim() = "" Then
            msg = ResourceMessage.MSG_010
        ElseIf Not Check.IsNum(txt.Text.Trim(), f) Then
            msg = ResourceMessage.MSG_011
        End If
        If msg IsNot Nothing Then
            txt.BackColor = Color.Red
            MeaageShow(msg, item)
            Return False
        End If
        ' The trimmed text is what gets converted, so leading or trailing spaces are accepted.
        value = Utils.ToDouble(txt.Text.Trim())
        Return True
    End Function

    Private Shared Function PositiveText(ByVal txt As TextBox, ByVal item As String, ByVal value As Double) As Boolean
        If value > 0 Then
            Return True
        End If
        txt.BackColor = Color.Red
        MeaageShow(ResourceMessage.MSG_012, item)
        Return False
    End Function

    ''' <summary>
    ''' The service factor dialog works on a copy of the choices; its total (VFact.GetSF) becomes
    ''' the service factor of the next calculation.
    ''' </summary>
    Private Sub btnServiceFactor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnServiceFactor.Click
        Using f As New frmServiceFactor()
            If f.ShowDialog(Me) = DialogResult.OK Then
                ' Shown with one decimal, so a total of 1.44 appears as 1.4; ReadInput reads the
                ' box again at the next calculation.
                txtSF.Text = ServiceFactor.TotalSF.ToString("##0.0")
            End If
        End Using
    End Sub

    Private Sub btnCalculation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalculation.Click
        Dim wInput As Input = ReadInput()
        If wInput Is Nothing Then
            Return
        End If
        ' Main.Input is replaced only after the whole read succeeded.
        Input = wInput
        Calculate()
    End Sub

    ''' <summary>
    ''' Input.CalcInput (Input.CalcData per candidate) and Recommend.MakeRecommend on Main.Input;
    ''' shows the candidates.
    ''' </summary>
    Public Function Calculate() As Boolean
        ' Each calculation starts with fresh candidates, adjustment and result, so an earlier
        ' choice and adjustment are dropped.
        Recommend = New Recommend()
        Recommend.AllReset()
        Adjust = New Adjust()
        Result = New Result()
        Try
            Recommend.BeltRecommendList = Input.CalcInput()
            Recommend.MakeRecommend(Inputc)
        Catch ex As NoAvailableBeltFixedException
            ' When no belt fits, the empty candidate grid is shown and False is returned, which
            ' stops OpenDesign.
            Recommend.Clear()
            MeaageShow(CStr(ex.ErrMsg))
            ShowRecommend()
            Return False
        Catch ex As NoAvailableBeltException
            Recommend.Clear()
            MeaageShow(ResourceMessage.MSG_023)
            ShowRecommend()
            Return False
        End Try
        ' From now on the button carries the label for calculating again.
        btnCalculation.Text = ResourceNames1.btnCalculation_2
        ShowRecommend()
        tabCtrl.SelectedIndex = ClsConst.TABIDX.RCMMND
        Return True
    End Function

#End Region

#Region "Recommend"

    Private Sub InitRecommendGrid()
        Dim grd As DataGridView = grdRecommend
        grd.Columns.Clear()
        grd.Columns.Add("No", ResourceNames1.grdLayout_00)
        grd.Columns.Add("Spec", ResourceNames1.grdRecommnd_0)
        grd.Columns.Add("Form", ResourceNames1.grdRecommnd_1)
        grd.Columns.Add("Length", ResourceNames1.grdRecommnd_2 & vbCrLf & config.Unit1)
        grd.Columns.Add("Number", ResourceNames1.grdRecommnd_3)
        grd.Columns.Add("MinNumber", ResourceNames1.grdRecommnd_3_1)
        grd.Columns.Add("Drive", ResourceNames1.grdRecommnd_4 & vbCrLf & config.Unit1)
        grd.Columns.Add("Speed", ResourceNames1.grdRecommnd_5 & vbCrLf & config.Unit4)
        grd.Columns.Add("Tension", ResourceNames1.grdRecommnd_6 & vbCrLf & config.Unit3)
        For Each c As DataGridViewColumn In grd.Columns
            ' Programmatic mode leaves header clicks to SortRecommend instead of the grid's own
            ' sort.
            c.SortMode = DataGridViewColumnSortMode.Programmatic
        Next
    End Sub

    Private Sub ShowRecommend()
        grdRecommend.Rows.Clear()
        For i As Integer = 0 To Recommend.GetCount() - 1
            Dim r As BeltRecommend = Recommend.GetRecommend(i)
            ' The first cell holds the candidate index + 1 and moves with its row when sorted,
            ' which is how SelectCandidate and RowOf find the candidate; values are shown in
            ' display units.
            grdRecommend.Rows.Add((i + 1).ToString(), r.SpecName, r.FormName,
                config.FromLength(r.BeltLength).ToString("0.00"), r.SelNum.ToString(), r.CalcMinNum.ToString("0.00"),
                config.FromLength(r.DrivePully).ToString("0.00"), config.FromVelocity(r.MaxVelocity).ToString("0.00"),
                config.FromTension(r.MaxInitTension).ToString("0.0"))
        Next
    End Sub

    ''' <summary>
    ''' A header click sorts by that column, ascending first, then toggling (Mono's own column sort
    ''' compares decimals as whole numbers and raises no SortCompare).
    ''' </summary>
    Private Sub grdRecommend_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles grdRecommend.ColumnHeaderMouseClick
        SortRecommend(e.ColumnIndex)
    End Sub

    Friend Sub SortRecommend(ByVal col As Integer)
        ' A column sorted ascending turns descending; any other state, none or descending, gives
        ' ascending, so repeated clicks go ascending, descending, ascending.
        Dim desc As Boolean = (grdRecommend.Columns(col).HeaderCell.SortGlyphDirection = SortOrder.Ascending)
        For Each c As DataGridViewColumn In grdRecommend.Columns
            ' Only the sorted column keeps a glyph.
            c.HeaderCell.SortGlyphDirection = SortOrder.None
        Next
        grdRecommend.Sort(New RowComparer(col, If(desc, -1, 1)))
        grdRecommend.Columns(col).HeaderCell.SortGlyphDirection = If(desc, SortOrder.Descending, SortOrder.Ascending)
    End Sub

    ''' <summary>Numeric columns sort by value, ties by candidate number.</summary>
    Private Class RowComparer
        Implements IComparer
        Private ReadOnly col, sign As Integer

        Public Sub New(ByVal col As Integer, ByVal sign As Integer)
            Me.col = col
            Me.sign = sign
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim r1 As DataGridViewRow = CType(x, DataGridViewRow)
            Dim r2 As DataGridViewRow = CType(y, DataGridViewRow)
            Dim a As String = Convert.ToString(r1.Cells(col).Value)
            Dim b As String = Convert.ToString(r2.Cells(col).Value)
            Dim result As Integer
            ' Numbers compare by value, so "9.5" comes before "10.25"; any other text compares
            ' ordinally.
            If IsNumeric(a) AndAlso IsNumeric(b) Then
                result = Utils.ToDouble(a).CompareTo(Utils.ToDouble(b))
            Else
                result = String.CompareOrdinal(a, b)
            End If
            If result = 0 Then
                ' Ties fall back to the candidate number, and the sign below also reverses this,
                ' so a descending sort lists equal rows by falling number.
                result = Utils.ToInt(Convert.ToString(r1.Cells(0).Value)).CompareTo(Utils.ToInt(Convert.ToString(r2.Cells(0).Value)))
            End If
            Return sign * result
        End Function
    End Class

    Private Sub grdRecommend_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdRecommend.CellDoubleClick
        If e.RowIndex >= 0 Then
            SelectCandidate(e.RowIndex)
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        If grdRecommend.CurrentRow IsNot Nothing Then
            SelectCandidate(grdRecommend.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>Chooses the candidate shown in a grid row and moves to the layout tab.</summary>
    Public Sub SelectCandidate(ByVal row As Integer)
        ' The candidate comes from the row's number cell, not the row index, because the grid may
        ' be sorted.
        Recommend.RecommendID = Utils.ToInt(Convert.ToString(grdRecommend.Rows(row).Cells(0).Value)) - 1
        Adjust.RecommendID = -1
        SelectAdjust()
        tabCtrl.SelectedIndex = ClsConst.TABIDX.LAYOUT
    End Sub

#End Region

#Region "Layout / adjust"

    ''' <summary>
    ''' Takes the chosen candidate (Recommend.RecommendID) into Adjust and Result: layouts, the
    ''' standard belts with the one nearest the calculated length as target, the belt count; then
    ''' draws it and works out the result. FileIO.Save calls it when nothing is adjusted yet.
    ''' </summary>
    Public Sub SelectAdjust()
        If Recommend.RecommendID < 0 Then
            ' With no candidate chosen, the first is taken.
            Recommend.RecommendID = 0
        End If
        Dim id As Integer = Recommend.RecommendID
        Dim r As BeltRecommend = Recommend.GetRecommend(id)
        Adjust = New Adjust()
        Adjust.RecommendID = id
        ' Each layout list is a new List of the candidate's layouts, so changing one list does not
        ' change the candidate's own list.
        Adjust.InputData = Input.InputData
        Adjust.CalcLength = r.CalcLength
        Adjust.LayoutList = New List(Of Layout)(r.LayoutList)
        Adjust.LayoutListW = New List(Of Layout)(r.LayoutList)
        Adjust.LayoutListB = New List(Of Layout)(r.LayoutList)
        Adjust.LayoutListF = New List(Of Layout)(r.LayoutList)
        Adjust.MoveType = 0
        Adjust.FMoveType = 0
        Adjust.crtStdBeltList(r)
        ' The standard belt nearest the calculated length becomes the target: FTargetLength in
        ' stored units, TargetLength in display units.
        Dim std As StdBeltNames = Adjust.NearlyStdBeltLength()
        Adjust.TargetLength = config.FromLength(std.StdBeltLength)
        Adjust.FTargetLength = std.StdBeltLength
        ' Renew makes ShowResult work the conditions out again for this layout.
        Adjust.Renew = True

        ' A fresh Result holds only the new choice; any earlier tension choice is dropped.
        Result = New Result()
        SetResultChoice(r)

        filling = True
        cboStdBelt.Items.Clear()
        For Each s As StdBeltNames In Adjust.StdBeltList
            ' Entries show name and display length with up to two decimals: 1000.5 gives
            ' "(1000.5)", 1000 gives "(1000)".
            cboStdBelt.Items.Add(s.StdBeltName & " (" & config.FromLength(s.StdBeltLength).ToString("0.##") & ")")
            ' The entry whose length equals the nearest belt's is selected, the same index as in
            ' Adjust.StdBeltList since both are filled in one loop.
            If s.StdBeltLength = std.StdBeltLength Then
                cboStdBelt.SelectedIndex = cboStdBelt.Items.Count - 1
            End If
        Next
        nudMovePulley.Maximum = r.LayoutList.Count
        ' The last pulley is offered for moving by default.
        nudMovePulley.Value = r.LayoutList.Count
        optLinear.Checked = True
        txtDirection.Text = "0"
        chkSpring.Checked = False
        optTension0.Checked = True
        txtInitTension.Text = ""
        txtSpringNo.Text = ""
        txtNumber.Text = r.SelNum.ToString()
        ' Cleared before RefreshLayout so the controls set here are not treated as the user's
        ' edits.
        filling = False
        RefreshLayout()
    End Sub

    ''' <summary>The chosen candidate and its belt count in Result.</summary>
    Private Sub SetResultChoice(ByVal r As BeltRecommend)
        Result.RecommendID = Recommend.RecommendID
        Result.SpecID = r.SpecID
        Result.FormID = r.FormID
        Result.Number = r.SelNum
        Result.FNumber = r.SelNum
    End Sub

    Private Sub cboStdBelt_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboStdBelt.SelectedIndexChanged
        If Not filling AndAlso cboStdBelt.SelectedIndex >= 0 Then
            ' The list and the combo box share their order, so the selected index picks the
            ' standard belt directly.
            Adjust.FTargetLength = Adjust.StdBeltList(cboStdBelt.SelectedIndex).StdBeltLength
            Adjust.TargetLength = config.FromLength(Adjust.FTargetLength)
        End If
    End Sub

    ''' <summary>
    ''' The arm of pulley no turning about the pivot (ax, ay), typed in display units; its length runs
    ''' from the pivot to the pulley's centre in layout l.
    ''' </summary>
    Private Shared Function ArmMove(ByVal arm As GarneLor.RotationalMove, ByVal l As Layout, ByVal no As Integer, ByVal ax As Double, ByVal ay As Double, ByVal rotation As Integer) As GarneLor.RotationalMove
        arm.No = no
        arm.FNo = no
        ' The pivot is typed in display units and stored converted; D and FD keep the typed values
        ' for showing and saving.
        arm.X = config.ToLength(ax)
        arm.Y = config.ToLength(ay)
        arm.DX = ax
        arm.DY = ay
        arm.FDX = ax
        arm.FDY = ay
        ' The arm runs from the pivot to the pulley centre in stored units: a pulley at (300, 400)
        ' with the pivot at (0, 0) gives 500.
        arm.Length = Math.Sqrt((l.Xcoord - arm.X) ^ 2 + (l.Ycoord - arm.Y) ^ 2)
        arm.DLength = config.FromLength(arm.Length)
        arm.FDLength = arm.DLength
        arm.Rotation = rotation
        arm.FRotation = rotation
        arm.ArmView = 1
        ' The caller stores the returned arm back into its adjustment.
        Return arm
    End Function

    Private Function Bean() As VBeltBean
        ' Spec and form of the current candidate, as the Calc methods need them.
        Dim r As BeltRecommend = Recommend.GetRecommend()
        Dim b As New VBeltBean()
        b.SpecID = r.SpecID
        b.FormID = r.FormID
        Return b
    End Function

    ''' <summary>
    ''' Moves the chosen pulley linearly (Calc.LinearCal) or on its arm (Calc.RotationalCal) so the
    ''' belt has the target (standard) length; optional spring on the arm; then redraws.
    ''' </summary>
    Private Sub btnAdjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdjust.Click
        ' Nothing happens until a candidate has been chosen.
        If Adjust.RecommendID < 0 Then
            Return
        End If
        Dim no As Integer = CInt(nudMovePulley.Value)
        ' The working list snapshots the layout before the move.
        Adjust.LayoutListW = New List(Of Layout)(Adjust.LayoutList)
        Dim moved As Layout
        If optLinear.Checked Then
            Dim direction As Double
            ' The direction may be signed (flag 0).
            If Not TextValue(txtDirection, optLinear.Text, 0, direction) Then
                Return
            End If
            Adjust.MoveType = 0
            Adjust.LinearMove = New GarneLor.LinearMove With {.No = no, .Direction = direction, .FNo = no, .FDirection = direction}
            moved = Calc.LinearCal(Adjust.Adjustments, Bean())
        Else
            Dim ax, ay As Double
            If Not TextValue(txtArmX, optRotational.Text & " X", 0, ax) OrElse Not TextValue(txtArmY, optRotational.Text & " Y", 0, ay) Then
                Return
            End If
            Adjust.RotationalMove = ArmMove(Adjust.RotationalMove, Adjust.LayoutList(no - 1), no, ax, ay, cboArmRotation.SelectedIndex)
            Adjust.MoveType = 1
            moved = Calc.RotationalCal(Adjust.Adjustments, Bean())
        End If
        ' A result with No 0 means no position gives the target length; the layout is left
        ' unchanged.
        If moved.No = 0 Then
            MeaageShow(ResourceMessage.MSG_039)
            Return
        End If
        ' Only the pulley's X and Y are taken from the result; its other values stay.
        Dim target As Layout = Adjust.LayoutList(no - 1)
        target.Xcoord = moved.Xcoord
        target.Ycoord = moved.Ycoord
        Adjust.LayoutList(no - 1) = target
        ' FMoveType follows only after a successful move.
        Adjust.FMoveType = Adjust.MoveType
        Adjust.Renew = True
        If chkSpring.Checked AndAlso optRotational.Checked Then
            If Not SetSpring() Then
                Return
            End If
        Else
            ' Without a spring on an arm, RefreshLayout draws no tension or spring lines.
            Adjust.SpringChk = 0
        End If
        RefreshLayout()
    End Sub

    ''' <summary>Spring on the arm: tension line, spring line and forces (Calc.CalcTensionLine, CalcSpring, CalcForth, CalcArmLength).</summary>
    Private Function SetSpring() As Boolean
        Dim length, tension As Double
        If Not TextValue(txtSpringLength, chkSpring.Text, 1, length) OrElse Not TextValue(txtSpringTension, chkSpring.Text, 1, tension) Then
            Return False
        End If
        If length > Adjust.RotationalMove.DLength Then
            ' The pivot lies on the arm, from 0 to its length (as the design file's reader checks).
            txtSpringLength.BackColor = Color.Red
            MeaageShow(ResourceMessage.MSG_015, chkSpring.Text)
            Return False
        End If
        ' The belt is worked out on the moved layout first, so the spring calculations see it.
        RecalcLength()
        Dim s As GarneLor.SpringMove = Adjust.SpringMove
        ' Typed lengths and tensions are stored converted, with the display values kept for
        ' showing and saving.
        s.SpringChk = 1
        s.SpringView = 1
        s.Length = config.ToLength(length)
        s.Tension = config.ToTension(tension)
        s.DLength = length
        s.DTension = tension
        s.FDLength = length
        s.FDTension = tension
        ' SpringMove is stored back before each Calc call so the next call, given
        ' Adjust.Adjustments, works with the values just set.
        Adjust.SpringMove = s
        Dim t As GarneLor.CalcTension = Calc.CalcTensionLine(Adjust.Adjustments)
        s.Tensionx = t.qx
        s.Tensiony = t.qy
        Adjust.SpringMove = s
        Dim sp As GarneLor.CalcSpring = Calc.CalcSpring(Adjust.Adjustments)
        s.Springx = sp.sx1
        s.Springy = sp.sy1
        s.FSpringx = sp.sx1
        s.FSpringy = sp.sy1
        Adjust.SpringMove = s
        Dim f As GarneLor.CalcForth = Calc.CalcForth(Adjust.Adjustments)
        Adjust.AngleTension = t.degTension
        Adjust.AngleSpring = sp.degSpring
        Adjust.BeltForce = f.TensionForth
        Adjust.SpringForce = f.SpringForth
        Dim arm As GarneLor.RotationalMove = Adjust.RotationalMove
        ' The arm length is measured again to the moved pulley centre.
        arm.Length = Calc.CalcArmLength(Adjust.Adjustments, CSng(Adjust.LayoutList(arm.No - 1).Xcoord), CSng(Adjust.LayoutList(arm.No - 1).Ycoord))
        Adjust.RotationalMove = arm
        Return True
    End Function

    ''' <summary>Length, spans and contact angles of the adjusted layout (Calc.CallCalcBelt, CopyLayout).</summary>
    Private Sub RecalcLength()
        Dim length As GarneLor.BeltLength = Calc.CallCalcBelt(Adjust.LayoutList, Bean())
        Adjust.CalcLength = length.Length
        ' The layout list is replaced by Calc.CopyLayout's result after the length is worked out.
        Adjust.LayoutList = Calc.CopyLayout(Adjust.LayoutList)
    End Sub

    ''' <summary>
    ''' Recomputes the adjusted drive, stores it in the candidate (Recommend.SaveLayout), draws it
    ''' (Picture.AdjustScale, DrawPicture, DrawTension, DrawSpring) and works out the result.
    ''' </summary>
    Private Sub RefreshLayout()
        RecalcLength()
        ' The adjusted layout goes back into the candidate before drawing and the result.
        Recommend.SaveLayout()
        Adjust.LayoutListB = New List(Of Layout)(Adjust.LayoutList)
        If Result.SpecID = 0 Then
            ' SaveLayout resets the result when the layout moved: the choice is set again.
            SetResultChoice(Recommend.GetRecommend())
        End If
        Dim pcb As PictureBox = pctAdjust
        Picture.DrawPicture(pcb, Input.InputData, Adjust.LayoutList, Adjust.RotationalMove)
        If Adjust.SpringChk = 1 Then
            Picture.DrawTension(pcb, Adjust.RotationalMove, Calc.CalcTensionLine(Adjust.Adjustments))
            Picture.DrawSpring(pcb, Adjust.RotationalMove, Calc.CalcSpring(Adjust.Adjustments))
        End If
        ' Worked length against target in display units: 1523.456 against 1524 in millimetres
        ' reads "1523.46 / 1524.00 mm".
        lblAdjustInfo.Text = ResourceNames1.grdRecommnd_2 & " " & config.FromLength(Adjust.CalcLength).ToString("0.00") & " / " &
            config.FromLength(Adjust.FTargetLength).ToString("0.00") & " " & config.Unit1
        ShowLayoutResult()
        ShowResult()
    End Sub

    Private Sub ShowLayoutResult()
        Dim grd As DataGridView = grdLayoutResult
        ' The columns are made once; rows are rebuilt on each refresh.
        If grd.Columns.Count = 0 Then
            grd.Columns.Add("No", ResourceNames1.grdLayout_00)
            grd.Columns.Add("X", ResourceNames1.grdLayout_01 & vbCrLf & config.Unit1)
            grd.Columns.Add("Y", ResourceNames1.grdLayout_02 & vbCrLf & config.Unit1)
            grd.Columns.Add("Dia", ResourceNames1.grdLayout_04 & vbCrLf & config.Unit1)
            grd.Columns.Add("Angle", ResourceNames1.grdLayout_05 & vbCrLf & ResourceNames1.grdLayout_05_1)
            grd.Columns.Add("Span", ResourceNames1.grdLayout_06 & vbCrLf & config.Unit1)
            grd.Columns.Add("Center", ResourceNames1.grdLayout_07 & vbCrLf & config.Unit1)
        End If
        grd.Rows.Clear()
        For Each l As Layout In Adjust.LayoutList
            ' Lengths are shown in display units; the contact angle is shown as stored.
            grd.Rows.Add(l.No, config.FromLength(l.Xcoord).ToString("0.00"), config.FromLength(l.Ycoord).ToString("0.00"),
                config.FromLength(l.PulleyDia).ToString("0.00"), l.ArcContact.ToString("0.0"),
                config.FromLength(l.SpanLen).ToString("0.00"), config.FromLength(l.CenterDistance).ToString("0.00"))
        Next
    End Sub

    ''' <summary>A click in the picture puts the arm's pulley where the click points (Calc.RotationalClic).</summary>
    Private Sub pctAdjust_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pctAdjust.MouseClick
        ' Only with arm moves, a chosen candidate and an arm already set by btnAdjust (length
        ' above 0).
        If Not optRotational.Checked OrElse Adjust Is Nothing OrElse Adjust.RecommendID < 0 OrElse Adjust.RotationalMove.Length <= 0 Then
            Return
        End If
        ' The click is turned from pixels into drawing coordinates before the arm's pulley is
        ' placed there.
        Dim p As Single() = Picture.FromGraphic(Picture.p, e.X, e.Y)
        Dim no As Integer = Adjust.RotationalMove.No
        Adjust.LayoutList(no - 1) = Calc.RotationalClic(p(0), p(1), Adjust.RotationalMove, Adjust.LayoutList(no - 1))
        RefreshLayout()
    End Sub

    ''' <summary>Pulley being dragged in the picture (linear move), 0 for none.</summary>
    Private dragNo As Integer

    ''' <summary>A press on a pulley's centre in the picture starts dragging it.</summary>
    Private Sub pctAdjust_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pctAdjust.MouseDown
        dragNo = 0
        ' gx is Nothing until something has been drawn.
        If optRotational.Checked OrElse Adjust Is Nothing OrElse Adjust.RecommendID < 0 OrElse Picture.p.gx Is Nothing Then
            Return
        End If
        For i As Integer = 1 To Adjust.LayoutList.Count
            ' Pulley i is at index i + 1 of the pixel arrays; a press within 8 pixels on both axes
            ' picks it, and where pulleys overlap the later one wins.
            If Math.Abs(e.X - Picture.p.gx(i + 1)) <= 8 AndAlso Math.Abs(e.Y - Picture.p.gy(i + 1)) <= 8 Then
                dragNo = i
            End If
        Next
    End Sub

    ''' <summary>Releasing a dragged pulley puts it there (Picture.AdjustScale) and works out the drive again.</summary>
    Private Sub pctAdjust_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pctAdjust.MouseUp
        If dragNo = 0 Then
            Return
        End If
        Dim field As GarneLor.PictureField = Picture.p
        ' The released pixel position is written at the pulley's index, and AdjustScale maps the
        ' pixels back to layout coordinates.
        field.gx(dragNo + 1) = e.X
        field.gy(dragNo + 1) = e.Y
        dragNo = 0
        Adjust.LayoutList = Picture.AdjustScale(field, New List(Of Layout)(Adjust.LayoutList))
        ' Renew makes ShowResult work the conditions out again after the drag.
        Adjust.Renew = True
        RefreshLayout()
    End Sub

    Private Sub btnGoToResult_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGoToResult.Click
        tabCtrl.SelectedIndex = ClsConst.TABIDX.RESULT
    End Sub

#End Region

#Region "Result"

    ''' <summary>
    ''' Result.CalcResult for every drive condition of the chosen candidate with its adjusted
    ''' layout, the belt size and image, and the warnings (Result.ViewWarningMsg).
    ''' </summary>
    Private Sub ShowResult()
        Dim r As BeltRecommend = Recommend.GetRecommend()
        If r.ReCalc = Reculc.Notdone AndAlso r.CondList IsNot Nothing AndAlso Adjust.Renew Then
            ' The layout moved: the conditions are worked out again from the adjusted layout.
            r.CondList = New List(Of Conds)
        End If
        Dim conds As List(Of Conds) = Result.CalcResult(r)
        ' CalcResult stored the new maximum initial tension in the candidate: taken again.
        r = Recommend.GetRecommend()
        r.CondList = conds
        Recommend.SetRecommend(r)
        ' With Renew off, a later refresh without a move keeps these conditions.
        Adjust.Renew = False
        Result.BeltSize = Result.GetBeltSize(r)
        lblBeltSize.Text = r.SpecName & " " & Result.BeltSize & " x " & r.SelNum
        Result.BeltFileName.Clear()
        Result.SetBeltImage(r)
        pctBelt.Image = Nothing
        If Result.BeltFileName.Count > 0 Then
            ' Only the first image name is used, under Image/V_Belt in the application folder; a
            ' missing file leaves the picture empty.
            Dim file As String = My.Application.Info.DirectoryPath & "/Image/V_Belt/" & CStr(Result.BeltFileName(0))
            If IO.File.Exists(file) Then
                pctBelt.Image = Image.FromFile(file)
            End If
        End If
        Result.ViewWarningMsg(conds)
        txtWarning.Text = String.Join(vbCrLf, Result.WarningMessage)

        Dim grd As DataGridView = DataGridView6
        ' Columns are rebuilt each time: one per condition and pulley.
        grd.Columns.Clear()
        grd.Columns.Add("Item", "")
        For Each c As Conds In conds
            ' Columns follow the keys and AddResultRow's cells follow the values of the same
            ' collection, so each cell lands under its own pulley.
            For Each no As Integer In c.ResultList.Keys
                grd.Columns.Add("C" & c.Cond & "_" & no, ResourceNames1.DataGridView6_00 & " " & c.Cond & " / " & ResourceNames1.DataGridView6_01 & " " & no)
            Next
        Next
        AddResultRow(conds, ResourceNames1.DataGridView6_02, Function(x) x.Rpm.ToString("0"))
        ' Power and torque units use each result's rpm: 10 at 955 rpm shows as 100 Nm.
        AddResultRow(conds, ResourceNames1.DataGridView6_03 & " (" & config.Unit2 & ")", Function(x) config.FromPower(x.TransPower, x.Rpm).ToString("0.00"))
        AddResultRow(conds, ResourceNames1.DataGridView6_04 & " (" & config.Unit2 & ")", Function(x) config.FromPower(x.DesignPower, x.Rpm).ToString("0.00"))
        AddResultRow(conds, ResourceNames1.DataGridView6_05 & " (" & config.Unit3 & ")", Function(x) config.FromTension(x.SpanTension).ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_06, Function(x) x.NeedNumber.ToString("0.00"))
        AddResultRow(conds, ResourceNames1.DataGridView6_07, Function(x) x.SelectNumber.ToString("0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_08 & " (" & config.Unit1 & ")", Function(x) config.FromLength(x.Deflection).ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_09 & " (" & config.Unit3 & ")", Function(x) config.FromTension(x.DeflectionLoadNew).ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_10 & " (" & config.Unit3 & ")", Function(x) config.FromTension(x.DeflectionLoadRe).ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_11 & " (" & config.Unit3 & ")", Function(x) config.FromTension(x.DeflectionLoadMin).ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_12 & " (Hz)", Function(x) x.FrequencyNew.ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_13 & " (Hz)", Function(x) x.FrequencyRe.ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_14 & " (Hz)", Function(x) x.FrequencyMin.ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_15 & " (" & config.Unit3 & ")", Function(x) config.FromTension(x.PullyLoadStatic).ToString("0.0"))
        AddResultRow(conds, ResourceNames1.DataGridView6_16 & " (" & config.Unit3 & ")", Function(x) config.FromTension(x.PullyLoadDynamic).ToString("0.0"))
    End Sub

    Private Sub AddResultRow(ByVal conds As List(Of Conds), ByVal title As String, ByVal value As Func(Of Results, String))
        ' One row per quantity: its title, then one value per condition and pulley in column
        ' order.
        Dim cells As New List(Of Object) From {title}
        For Each c As Conds In conds
            For Each res As Results In c.ResultList.Values
                cells.Add(value(res))
            Next
        Next
        DataGridView6.Rows.Add(cells.ToArray())
    End Sub

    ''' <summary>
    ''' Recalculation with the chosen tension condition (calculated, initial tension, calculated
    ''' with spring, initial tension with spring) and belt count, as the sibling's btnRecalc.
    ''' </summary>
    Private Sub btnRecalc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRecalc.Click
        If Adjust.RecommendID < 0 Then
            Return
        End If
        Dim number As Double
        ' The belt count must be a positive whole number (flag 2).
        If Not TextValue(txtNumber, lblNumber.Text, 2, number) OrElse Not PositiveText(txtNumber, lblNumber.Text, number) Then
            Return
        End If
        ' 0 calculated, 1 initial tension, 2 calculated with spring, 3 initial tension with
        ' spring.
        Dim sel As Integer = If(optTension1.Checked, 1, If(optTension2.Checked, 2, If(optTension3.Checked, 3, 0)))
        Dim tension As Double = 0
        Dim springNo As Double = 0
        ' Choices 1 and 3 need an initial tension above zero.
        If sel = 1 OrElse sel = 3 Then
            If Not TextValue(txtInitTension, lblInitTension.Text, 1, tension) OrElse Not PositiveText(txtInitTension, lblInitTension.Text, tension) Then
                Return
            End If
        End If
        If sel = 2 OrElse sel = 3 Then
            If Not TextValue(txtSpringNo, lblSpringNo.Text, 2, springNo) Then
                Return
            End If
            ' The spring pulley must be one of the layout's pulleys: with 4 pulleys, 5 is refused.
            If springNo < 1 OrElse springNo > Adjust.LayoutList.Count Then
                txtSpringNo.BackColor = Color.Red
                MeaageShow(ResourceMessage.MSG_015, lblSpringNo.Text)
                Return
            End If
        End If
        Result.SelectTension = sel
        Result.FSelectTension = sel
        Result.DInitialTension = tension
        Result.FDInitialTension = tension
        ' The tension is kept as typed in DInitialTension and FDInitialTension, and converted in
        ' InitialTension.
        Result.InitialTension = config.ToTension(tension)
        Result.SpringNo = CInt(springNo)
        Result.FSpringNo = CInt(springNo)
        Result.Number = number
        Result.FNumber = number
        Dim r As BeltRecommend = Recommend.GetRecommend()
        r.SelNum = CInt(number)
        ' The conditions are emptied and ReCalc set, so ShowResult works them out again for the
        ' new count, and its own clearing, which needs Notdone, is skipped.
        r.CondList = New List(Of Conds)
        r.ReCalc = 1
        Recommend.SetRecommend(r)
        ShowResult()
    End Sub

    ''' <summary>The print dialog: paper, language, customer, title and number, then PrintForm.PdfOut.</summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        If Adjust.RecommendID < 0 Then
            MeaageShow(ResourceMessage.MSG_032)
            Return
        End If
        Using f As New frmPrint()
            f.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "Layout design"

    ''' <summary>
    ''' The layout design: belt length of the typed layout for the chosen spec and form
    ''' (LCInput.CalcInput, LCRecommend.MakeRecommend), its standard size (LCResult.GetBeltSize),
    ''' warnings and picture (LCPicture).
    ''' </summary>
    Private Sub btnLCCalc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLCCalc.Click
        ' Built apart, so a rejected layout leaves the layout design as it was.
        Dim wInput As New LCInput()
        wInput.AreaID = Utils.ToInt(config.UIArea)
        wInput.SpecID = SelectedId(cboLCSpec)
        wInput.FormID = SelectedId(cboLCForm)
        ' The rotation is taken from the input tab's rotation list.
        wInput.Rotation = cboRotation.SelectedIndex
        ClearMarks(grdLCLayout)
        If Not ReadLayouts(grdLCLayout, wInput) Then
            Return
        End If
        LCInput = wInput
        LCRecommend = New LCRecommend()
        LCRecommend.AllReset()
        LCRecommend.BeltRecommendList = wInput.CalcInput()
        ' MakeRecommend returns the number of candidates; fewer than one shows its message.
        If LCRecommend.MakeRecommend(wInput) < 1 Then
            MeaageShow(ResourceMessage.MSG_093)
            Return
        End If
        LCRecommend.RecommendID = 0
        Dim r As BeltRecommend = LCRecommend.GetRecommend()
        LCAdjust = New LCAdjust()
        LCAdjust.RecommendID = 0
        LCAdjust.LayoutList = New List(Of Layout)(r.LayoutList)
        LCAdjust.CalcLength = r.CalcLength
        LCResult = New LCResult()
        LCResult.SpecID = r.SpecID
        LCResult.FormID = r.FormID
        LCResult.BeltSize = LCResult.GetBeltSize(r)
        ' The target starts at the longest standard belt not longer than the calculated one.
        Dim std As StdBeltNames = LCAdjust.StdBeltList(0)
        For Each s As StdBeltNames In LCAdjust.StdBeltList
            If s.StdBeltLength <= r.CalcLength Then
                std = s
            End If
        Next
        ' The target is shown in display units without a fixed format; when the calculated length
        ' is shorter than every standard belt, the first one stays.
        txtLCTarget.Text = config.FromLength(std.StdBeltLength).ToString()
        nudLCMovePulley.Maximum = r.LayoutList.Count
        nudLCMovePulley.Value = r.LayoutList.Count
        ShowLC()
    End Sub

    ''' <summary>
    ''' Moves a pulley of the layout design to the target length (LCCalc.LinearCal or
    ''' RotationalCal) and works out the installation allowance (LCCalc.CalcInstalAllow) and the
    ''' arm's turn (LCCalc.CalcArmRotationAngle).
    ''' </summary>
    Private Sub btnLCAdjust_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLCAdjust.Click
        ' Nothing happens until a layout design has been calculated.
        If LCRecommend Is Nothing OrElse LCRecommend.GetCount() < 1 OrElse LCRecommend.RecommendID < 0 Then
            Return
        End If
        Dim target As Double
        If Not TextValue(txtLCTarget, ResourceNames1.grdRecommnd_2, 1, target) OrElse Not PositiveText(txtLCTarget, ResourceNames1.grdRecommnd_2, target) Then
            Return
        End If
        Dim no As Integer = CInt(nudLCMovePulley.Value)
        Dim r As BeltRecommend = LCRecommend.GetRecommend()
        Dim b As New VBeltBean()
        b.SpecID = r.SpecID
        b.FormID = r.FormID
        LCAdjust.TargetLength = target
        ' The target is typed in display units and stored converted as well.
        LCAdjust.FTargetLength = config.ToLength(target)
        ' The working list snapshots the layout before the move.
        LCAdjust.LayoutListW = New List(Of Layout)(LCAdjust.LayoutList)
        Dim moved As Layout
        If optLCLinear.Checked Then
            Dim direction As Double
            If Not TextValue(txtLCDirection, optLCLinear.Text, 0, direction) Then
                Return
            End If
            LCAdjust.MoveType = 0
            LCAdjust.FMoveType = 0
            LCAdjust.LinearMove = New GarneLor.LinearMove With {.No = no, .Direction = direction, .FNo = no, .FDirection = direction}
            moved = LCCalc.LinearCal(LCAdjust.Adjustments, b)
        Else
            Dim ax, ay As Double
            If Not TextValue(txtLCArmX, optLCRotational.Text & " X", 0, ax) OrElse Not TextValue(txtLCArmY, optLCRotational.Text & " Y", 0, ay) Then
                Return
            End If
            LCAdjust.RotationalMove = ArmMove(LCAdjust.RotationalMove, LCAdjust.LayoutList(no - 1), no, ax, ay, cboLCArmRotation.SelectedIndex)
            LCAdjust.MoveType = 1
            LCAdjust.FMoveType = 1
            moved = LCCalc.RotationalCal(LCAdjust.Adjustments, b)
        End If
        ' A result with No 0 means no position gives the target length.
        If moved.No = 0 Then
            MeaageShow(ResourceMessage.MSG_039)
            Return
        End If
        Dim p As Layout = LCAdjust.LayoutList(no - 1)
        p.Xcoord = moved.Xcoord
        p.Ycoord = moved.Ycoord
        LCAdjust.LayoutList(no - 1) = p
        ' The length and layout are worked out again on the moved layout before the allowance.
        LCAdjust.CalcLength = LCCalc.CallCalcBelt(LCAdjust.LayoutList, b).Length
        LCAdjust.LayoutList = LCCalc.CopyLayout(LCAdjust.LayoutList)
        ' A new Agriculture each time: the arm angle is set only for arm moves, so after a linear
        ' move it stays 0 and ShowLC leaves it out.
        Dim agri As New Agriculture()
        agri.InstalAllow = LCCalc.CalcInstalAllow(LCAdjust.LayoutList, no)
        If Not optLCLinear.Checked Then
            agri.ArmRotationAngle = LCCalc.CalcArmRotationAngle(LCAdjust.LayoutList(no - 1), LCAdjust.RotationalMove)
        End If
        LCAdjust.Agriculture = agri
        LCRecommend.SaveLayout()
        ' The belt size follows the new length.
        LCResult.BeltSize = LCResult.GetBeltSize(LCAdjust.CalcLength)
        ShowLC()
    End Sub

    Private Sub ShowLC()
        Dim r As BeltRecommend = LCRecommend.GetRecommend()
        LCResult.ViewWarningMsg()
        Dim text As New System.Text.StringBuilder()
        text.Append(r.SpecName).Append(" ").Append(LCResult.BeltSize).Append(vbCrLf)
        text.Append(ResourceNames1.grdRecommnd_2).Append(" ").Append(config.FromLength(LCAdjust.CalcLength).ToString("0.00")).Append(" ").Append(config.Unit1).Append(vbCrLf)
        ' Allowance and angle lines appear only when non-zero.
        If LCAdjust.Agriculture.InstalAllow <> 0 Then
            text.Append(ResourceNames1.InstalAllow).Append(" ").Append(config.FromLength(LCAdjust.Agriculture.InstalAllow).ToString("0.00")).Append(" ").Append(config.Unit1).Append(vbCrLf)
        End If
        If LCAdjust.Agriculture.ArmRotationAngle <> 0 Then
            text.Append(ResourceNames1.LCAngle).Append(" ").Append(LCAdjust.Agriculture.ArmRotationAngle.ToString("0.0")).Append(vbCrLf)
        End If
        For Each l As Layout In LCAdjust.LayoutList
            text.Append(l.No).Append(": X ").Append(config.FromLength(l.Xcoord).ToString("0.00")).Append(" Y ").Append(config.FromLength(l.Ycoord).ToString("0.00")).Append(vbCrLf)
        Next
        For Each w As String In LCResult.WarningMessage
            text.Append(w).Append(vbCrLf)
        Next
        txtLCResult.Text = text.ToString()
        Dim pcb As PictureBox = pctLCAdjust
        ' Drawn from LCInput's data and the adjusted layout.
        LCPicture.DrawPicture(pcb, LCInput.InputData, LCAdjust.LayoutList, LCAdjust.RotationalMove)
    End Sub

    ''' <summary>The layout design's print, through the existing LCPrint form.</summary>
    Private Sub btnLCPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLCPrint.Click
        If LCRecommend Is Nothing OrElse LCRecommend.GetCount() < 1 OrElse LCRecommend.RecommendID < 0 Then
            MeaageShow(ResourceMessage.MSG_030)
            Return
        End If
        Using f As New LCPrint()
            f.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "Files"

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        If openFileDialog.ShowDialog(Me) = DialogResult.OK Then
            OpenDesign(openFileDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Reads a design (FileIO.Read) and restores every tab: input, candidates with the saved one
    ''' chosen (Recommend.CheckRead), layout and result. A file of another area or a broken file
    ''' shows its message and leaves the open design as it was.
    ''' </summary>
    Public Function OpenDesign(ByVal fileName As String) As Boolean
        ' Reads into a separate FileIO, so a failed read leaves Main.FileIO as it was.
        Dim io As New FileIO()
        io.OpenFileName = fileName
        Dim keepAdjust As Adjust = Adjust
        Try
            ' A non-zero result shows the general file message with no detail.
            If io.Read() <> 0 Then
                MeaageShow(ResourceMessage.MSG_041, Path.GetFileName(fileName), "")
                Return False
            End If
        Catch ex As AreaDifferentException
            MeaageShow(ResourceMessage.MSG_005_1)
            Return False
        Catch ex As NoItemException
            MeaageShow(ResourceMessage.MSG_041, Path.GetFileName(fileName), GetMessageOnly(ResourceMessage.MSG_042, CStr(ex.Param2)))
            Return False
        Catch ex As ValueNothingException
            MeaageShow(ResourceMessage.MSG_041, Path.GetFileName(fileName), GetMessageOnly(ResourceMessage.MSG_008, CStr(ex.ItemNM)))
            Return False
        Catch ex As InvaildDataException
            MeaageShow(ResourceMessage.MSG_041, Path.GetFileName(fileName), GetMessageOnly(ResourceMessage.MSG_003, CStr(ex.ItemNM)))
            Return False
        Catch ex As DataDuplicateException
            MeaageShow(ResourceMessage.MSG_041, Path.GetFileName(fileName), GetMessageOnly(ResourceMessage.MSG_004, CStr(ex.Param2)))
            Return False
        Catch ex As Exception
            MeaageShow(ResourceMessage.MSG_041, Path.GetFileName(fileName), "")
            Return False
        End Try
        FileIO = io
        ' Fills the input tab from Main.Input, which Calculate then works from.
        ShowInput()
        ' Taken before Calculate, which replaces Main.Adjust and Main.Result with fresh objects.
        Dim readAdjust As Adjust = Adjust
        Dim readResult As Result = Result
        Adjust = keepAdjust
        If Not Calculate() Then
            Return False
        End If
        ' A negative result means the saved candidate is not among the new ones.
        If Recommend.CheckRead(Recommend, RecommendRead) < 0 Then
            MeaageShow(ResourceMessage.MSG_040)
            Return False
        End If
        ' RecommendID, as CheckRead left it, is turned into its grid row; SelectCandidate resets
        ' Adjust and Result, so the saved values are copied afterwards.
        SelectCandidate(RowOf(Recommend.RecommendID))
        ' The saved adjustment (target length, move and spring) and tension choice come back.
        If readAdjust.TargetLength > 0 Then
            Adjust.TargetLength = readAdjust.TargetLength
            Adjust.FTargetLength = config.ToLength(readAdjust.TargetLength)
        End If
        Adjust.LinearMove = readAdjust.LinearMove
        Adjust.RotationalMove = readAdjust.RotationalMove
        Adjust.SpringMove = readAdjust.SpringMove
        Adjust.MoveType = readAdjust.MoveType
        Adjust.FMoveType = readAdjust.FMoveType
        Result.SelectTension = readResult.SelectTension
        Result.FSelectTension = readResult.FSelectTension
        Result.InitialTension = readResult.InitialTension
        Result.DInitialTension = readResult.DInitialTension
        Result.FDInitialTension = readResult.FDInitialTension
        Result.SpringNo = readResult.SpringNo
        Result.FSpringNo = readResult.FSpringNo
        Dim r As BeltRecommend = Recommend.GetRecommend()
        ' Only a recalculated design with a saved count above zero gets its count back; its
        ' conditions are emptied so ShowResult works them out again.
        If r.ReCalc <> Reculc.Notdone AndAlso readResult.FNumber > 0 Then
            ' A recalculated design keeps its belt count.
            r.SelNum = CInt(readResult.FNumber)
            r.CondList = New List(Of Conds)
            Recommend.SetRecommend(r)
            Result.Number = readResult.FNumber
            Result.FNumber = readResult.FNumber
        End If
        ' Raised while the saved choices go into the controls, so their events do nothing.
        filling = True
        optRotational.Checked = (Adjust.MoveType = 1)
        txtDirection.Text = Adjust.LinearMove.Direction.ToString()
        ' The pulley number comes from the move type in use, at least 1.
        nudMovePulley.Value = Math.Max(1, If(Adjust.MoveType = 1, Adjust.RotationalMove.FNo, Adjust.LinearMove.FNo))
        cboArmRotation.SelectedIndex = If(Adjust.RotationalMove.Rotation = 1, 1, 0)
        txtArmX.Text = Adjust.RotationalMove.DX.ToString()
        txtArmY.Text = Adjust.RotationalMove.DY.ToString()
        chkSpring.Checked = (Adjust.SpringChk = 1)
        txtSpringLength.Text = Adjust.SpringMove.DLength.ToString()
        txtSpringTension.Text = Adjust.SpringMove.DTension.ToString()
        optTension0.Checked = (Result.SelectTension = 0)
        optTension1.Checked = (Result.SelectTension = 1)
        optTension2.Checked = (Result.SelectTension = 2)
        optTension3.Checked = (Result.SelectTension = 3)
        txtInitTension.Text = If(Result.DInitialTension > 0, Result.DInitialTension.ToString(), "")
        txtSpringNo.Text = If(Result.SpringNo > 0, Result.SpringNo.ToString(), "")
        txtNumber.Text = Result.FNumber.ToString()
        For i As Integer = 0 To Adjust.StdBeltList.Count - 1
            ' The standard belt within GetConverge_V of the target is selected; if several match,
            ' the last wins.
            If Math.Abs(Adjust.StdBeltList(i).StdBeltLength - Adjust.FTargetLength) < config.GetConverge_V() Then
                cboStdBelt.SelectedIndex = i
            End If
        Next
        filling = False
        If Adjust.SpringChk = 1 Then
            ' The spring's tension line, angles and forces are not in the file: worked out again.
            SetSpring()
        End If
        ' Draws the restored layout and works out the result with the restored tension choice.
        RefreshLayout()
        tabCtrl.SelectedIndex = ClsConst.TABIDX.LAYOUT
        Return True
    End Function

    ''' <summary>The grid row showing a candidate (the grid may be sorted).</summary>
    Private Function RowOf(ByVal id As Integer) As Integer
        For i As Integer = 0 To grdRecommend.Rows.Count - 1
            ' Finds the row whose number cell is id + 1: id 2 is the row showing "3"; 0 when none
            ' matches.
            If Utils.ToInt(Convert.ToString(grdRecommend.Rows(i).Cells(0).Value)) = id + 1 Then
                Return i
            End If
        Next
        Return 0
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' No candidates shows one message; candidates with none chosen show the other.
        If Recommend.RecommendID < 0 OrElse Recommend.GetCount() = 0 Then
            MeaageShow(If(Recommend.GetCount() = 0, ResourceMessage.MSG_030, ResourceMessage.MSG_032))
            Return
        End If
        If saveFileDialog.ShowDialog(Me) = DialogResult.OK Then
            SaveDesign(saveFileDialog.FileName)
        End If
    End Sub

    Public Function SaveDesign(ByVal fileName As String) As Boolean
        FileIO.OpenFileName = fileName
        ' A non-zero result from Save means the design was not written.
        If FileIO.Save() <> 0 Then
            MeaageShow(ResourceMessage.MSG_028)
            Return False
        End If
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Selects the whole text of the text box that got focus.
    ''' </summary>
    Public Shared Sub Select_All(ByVal sender As Object, ByVal e As EventArgs)
        ' Any other sender is ignored.
        If TypeOf sender Is TextBox Then
            CType(sender, TextBox).SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Combo box item: an id with the text shown.
    ''' </summary>
    Public Class CmbItem
        Private ReadOnly _Id As Integer
        Private ReadOnly _Text As String

        Public Sub New(ByVal id As Integer, ByVal text As String)
            _Id = id
            _Text = text
        End Sub

        Public ReadOnly Property Id() As Integer
            Get
                Return _Id
            End Get
        End Property

        ''' <summary>
        ''' A combo box shows an item through ToString, so the text appears while Id stays for
        ''' SelectedId and FindItem.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _Text
        End Function
    End Class

End Class
