<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabCtrl = New System.Windows.Forms.TabControl()
        Me.tabInput = New System.Windows.Forms.TabPage()
        Me.tabRecommend = New System.Windows.Forms.TabPage()
        Me.tabLayout = New System.Windows.Forms.TabPage()
        Me.tabResult = New System.Windows.Forms.TabPage()
        Me.tabLayoutDesign = New System.Windows.Forms.TabPage()
        Me.openFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'input tab
        '
        Me.lblSpec = Lbl(tabInput, 10, 12, 90)
        Me.cboSpec = Cbo(tabInput, 104, 8, 180)
        Me.lblForm = Lbl(tabInput, 294, 12, 60)
        Me.cboForm = Cbo(tabInput, 358, 8, 120)
        Me.lblRotation = Lbl(tabInput, 488, 12, 70)
        Me.cboRotation = Cbo(tabInput, 562, 8, 150)
        Me.lblPulleyCount = Lbl(tabInput, 10, 42, 90)
        Me.nudPulleyCount = New System.Windows.Forms.NumericUpDown()
        Me.nudPulleyCount.Location = New System.Drawing.Point(104, 38)
        Me.nudPulleyCount.Size = New System.Drawing.Size(60, 22)
        Me.nudPulleyCount.Minimum = 2
        Me.nudPulleyCount.Maximum = 20
        Me.tabInput.Controls.Add(Me.nudPulleyCount)
        Me.grdLayout = New UserDataGridView()
        Me.grdLayout.Location = New System.Drawing.Point(10, 70)
        Me.grdLayout.Size = New System.Drawing.Size(520, 250)
        Grid(Me.grdLayout, tabInput)
        Me.lblPowerUnit = Lbl(tabInput, 546, 74, 90)
        Me.cboPowerUnit = Cbo(tabInput, 640, 70, 90)
        Me.optActual = Opt(tabInput, 546, 100, 190)
        Me.optActual.Checked = True
        Me.optMotor = Opt(tabInput, 546, 124, 190)
        Me.btnServiceFactor = Btn(tabInput, 546, 160, 150)
        Me.lblSF = Lbl(tabInput, 546, 198, 90)
        Me.txtSF = Txt(tabInput, 640, 194, 60)
        Me.lblCondCount = Lbl(tabInput, 546, 232, 90)
        Me.nudCondCount = New System.Windows.Forms.NumericUpDown()
        Me.nudCondCount.Location = New System.Drawing.Point(640, 228)
        Me.nudCondCount.Size = New System.Drawing.Size(60, 22)
        Me.nudCondCount.Minimum = 1
        Me.nudCondCount.Maximum = 10
        Me.tabInput.Controls.Add(Me.nudCondCount)
        Me.btnCalculation = Btn(tabInput, 546, 290, 150)
        Me.grdTransmission = New UserDataGridView2()
        Me.grdTransmission.Location = New System.Drawing.Point(10, 330)
        Me.grdTransmission.Size = New System.Drawing.Size(520, 220)
        Grid(Me.grdTransmission, tabInput)
        '
        'recommend tab
        '
        Me.grdRecommend = New System.Windows.Forms.DataGridView()
        Me.grdRecommend.Location = New System.Drawing.Point(10, 10)
        Me.grdRecommend.Size = New System.Drawing.Size(770, 500)
        Grid(Me.grdRecommend, tabRecommend)
        Me.grdRecommend.ReadOnly = True
        Me.grdRecommend.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdRecommend.MultiSelect = False
        Me.btnSelect = Btn(tabRecommend, 630, 518, 150)
        '
        'layout tab
        '
        Me.pctAdjust = New System.Windows.Forms.PictureBox()
        Me.pctAdjust.Location = New System.Drawing.Point(10, 10)
        Me.pctAdjust.Size = New System.Drawing.Size(440, 380)
        Me.pctAdjust.BackColor = System.Drawing.Color.White
        Me.pctAdjust.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabLayout.Controls.Add(Me.pctAdjust)
        Me.lblStdBelt = Lbl(tabLayout, 460, 14, 100)
        Me.cboStdBelt = Cbo(tabLayout, 564, 10, 210)
        Me.lblMovePulley = Lbl(tabLayout, 460, 44, 100)
        Me.nudMovePulley = New System.Windows.Forms.NumericUpDown()
        Me.nudMovePulley.Location = New System.Drawing.Point(564, 40)
        Me.nudMovePulley.Size = New System.Drawing.Size(60, 22)
        Me.nudMovePulley.Minimum = 1
        Me.nudMovePulley.Maximum = 20
        Me.tabLayout.Controls.Add(Me.nudMovePulley)
        Me.optLinear = Opt(tabLayout, 460, 70, 100)
        Me.optLinear.Checked = True
        Me.optRotational = Opt(tabLayout, 460, 96, 100)
        Me.txtDirection = Txt(tabLayout, 564, 70, 60)
        Me.txtArmX = Txt(tabLayout, 564, 96, 60)
        Me.txtArmY = Txt(tabLayout, 628, 96, 60)
        Me.cboArmRotation = Cbo(tabLayout, 692, 96, 82)
        Me.chkSpring = New System.Windows.Forms.CheckBox()
        Me.chkSpring.Location = New System.Drawing.Point(460, 124)
        Me.chkSpring.Size = New System.Drawing.Size(100, 22)
        Me.tabLayout.Controls.Add(Me.chkSpring)
        Me.txtSpringLength = Txt(tabLayout, 564, 124, 60)
        Me.txtSpringTension = Txt(tabLayout, 628, 124, 60)
        Me.btnAdjust = Btn(tabLayout, 564, 154, 120)
        Me.lblAdjustInfo = Lbl(tabLayout, 460, 190, 320)
        Me.lblAdjustInfo.Size = New System.Drawing.Size(320, 60)
        Me.btnGoToResult = Btn(tabLayout, 630, 360, 150)
        Me.grdLayoutResult = New System.Windows.Forms.DataGridView()
        Me.grdLayoutResult.Location = New System.Drawing.Point(10, 400)
        Me.grdLayoutResult.Size = New System.Drawing.Size(770, 150)
        Grid(Me.grdLayoutResult, tabLayout)
        Me.grdLayoutResult.ReadOnly = True
        '
        'result tab
        '
        Me.lblBeltSize = Lbl(tabResult, 10, 12, 500)
        Me.pctBelt = New System.Windows.Forms.PictureBox()
        Me.pctBelt.Location = New System.Drawing.Point(580, 10)
        Me.pctBelt.Size = New System.Drawing.Size(200, 80)
        Me.pctBelt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctBelt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.tabResult.Controls.Add(Me.pctBelt)
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DataGridView6.Location = New System.Drawing.Point(10, 36)
        Me.DataGridView6.Size = New System.Drawing.Size(560, 300)
        Grid(Me.DataGridView6, tabResult)
        Me.DataGridView6.ReadOnly = True
        Me.optTension0 = Opt(tabResult, 580, 100, 200)
        Me.optTension0.Checked = True
        Me.optTension1 = Opt(tabResult, 580, 124, 200)
        Me.optTension2 = Opt(tabResult, 580, 148, 200)
        Me.optTension3 = Opt(tabResult, 580, 172, 200)
        Me.lblInitTension = Lbl(tabResult, 580, 204, 120)
        Me.txtInitTension = Txt(tabResult, 704, 200, 70)
        Me.lblSpringNo = Lbl(tabResult, 580, 232, 120)
        Me.txtSpringNo = Txt(tabResult, 704, 228, 70)
        Me.lblNumber = Lbl(tabResult, 580, 260, 120)
        Me.txtNumber = Txt(tabResult, 704, 256, 70)
        Me.btnRecalc = Btn(tabResult, 580, 290, 95)
        Me.btnPrint = Btn(tabResult, 685, 290, 95)
        Me.txtWarning = New System.Windows.Forms.TextBox()
        Me.txtWarning.Location = New System.Drawing.Point(10, 346)
        Me.txtWarning.Size = New System.Drawing.Size(770, 200)
        Me.txtWarning.Multiline = True
        Me.txtWarning.ReadOnly = True
        Me.txtWarning.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tabResult.Controls.Add(Me.txtWarning)
        '
        'layout design tab
        '
        Me.cboLCSpec = Cbo(tabLayoutDesign, 10, 10, 200)
        Me.cboLCForm = Cbo(tabLayoutDesign, 220, 10, 120)
        Me.nudLCPulleyCount = New System.Windows.Forms.NumericUpDown()
        Me.nudLCPulleyCount.Location = New System.Drawing.Point(350, 10)
        Me.nudLCPulleyCount.Size = New System.Drawing.Size(60, 22)
        Me.nudLCPulleyCount.Minimum = 2
        Me.nudLCPulleyCount.Maximum = 20
        Me.tabLayoutDesign.Controls.Add(Me.nudLCPulleyCount)
        Me.btnLCCalc = Btn(tabLayoutDesign, 420, 8, 110)
        Me.btnLCPrint = Btn(tabLayoutDesign, 540, 8, 110)
        Me.grdLCLayout = New UserDataGridView()
        Me.grdLCLayout.Location = New System.Drawing.Point(10, 40)
        Me.grdLCLayout.Size = New System.Drawing.Size(310, 250)
        Me.grdLCLayout.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Grid(Me.grdLCLayout, tabLayoutDesign)
        Me.pctLCAdjust = New System.Windows.Forms.PictureBox()
        Me.pctLCAdjust.Location = New System.Drawing.Point(330, 36)
        Me.pctLCAdjust.Size = New System.Drawing.Size(450, 256)
        Me.pctLCAdjust.BackColor = System.Drawing.Color.White
        Me.pctLCAdjust.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabLayoutDesign.Controls.Add(Me.pctLCAdjust)
        Me.lblLCMove = Lbl(tabLayoutDesign, 10, 300, 90)
        Me.nudLCMovePulley = New System.Windows.Forms.NumericUpDown()
        Me.nudLCMovePulley.Location = New System.Drawing.Point(104, 296)
        Me.nudLCMovePulley.Size = New System.Drawing.Size(60, 22)
        Me.nudLCMovePulley.Minimum = 1
        Me.nudLCMovePulley.Maximum = 20
        Me.tabLayoutDesign.Controls.Add(Me.nudLCMovePulley)
        Me.optLCLinear = Opt(tabLayoutDesign, 174, 296, 90)
        Me.optLCLinear.Checked = True
        Me.optLCRotational = Opt(tabLayoutDesign, 174, 320, 90)
        Me.txtLCDirection = Txt(tabLayoutDesign, 268, 296, 50)
        Me.txtLCArmX = Txt(tabLayoutDesign, 268, 320, 50)
        Me.txtLCArmY = Txt(tabLayoutDesign, 322, 320, 50)
        Me.cboLCArmRotation = Cbo(tabLayoutDesign, 376, 320, 74)
        Me.txtLCTarget = Txt(tabLayoutDesign, 322, 296, 50)
        Me.btnLCAdjust = Btn(tabLayoutDesign, 376, 292, 74)
        Me.txtLCResult = New System.Windows.Forms.TextBox()
        Me.txtLCResult.Location = New System.Drawing.Point(10, 350)
        Me.txtLCResult.Size = New System.Drawing.Size(770, 190)
        Me.txtLCResult.Multiline = True
        Me.txtLCResult.ReadOnly = True
        Me.tabLayoutDesign.Controls.Add(Me.txtLCResult)
        '
        'tabs and buttons
        '
        Me.tabCtrl.Location = New System.Drawing.Point(8, 8)
        Me.tabCtrl.Size = New System.Drawing.Size(800, 590)
        Me.tabCtrl.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.tabInput, Me.tabRecommend, Me.tabLayout, Me.tabResult, Me.tabLayoutDesign})
        Me.btnOpen = Btn(Me, 816, 30, 110)
        Me.btnSave = Btn(Me, 816, 64, 110)
        Me.btnHelp = Btn(Me, 816, 98, 110)
        Me.btnReturn = Btn(Me, 816, 520, 110)
        Me.btnExit = Btn(Me, 816, 554, 110)
        Me.Controls.Add(Me.tabCtrl)
        '
        'Main
        '
        Me.ClientSize = New System.Drawing.Size(936, 606)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "Main"
        Me.ResumeLayout(False)
    End Sub

    Private Shared Function Lbl(ByVal parent As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As System.Windows.Forms.Label
        Dim l As New System.Windows.Forms.Label()
        l.Location = New System.Drawing.Point(x, y)
        l.Size = New System.Drawing.Size(w, 18)
        parent.Controls.Add(l)
        Return l
    End Function

    Private Shared Function Cbo(ByVal parent As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As System.Windows.Forms.ComboBox
        Dim c As New System.Windows.Forms.ComboBox()
        c.Location = New System.Drawing.Point(x, y)
        c.Size = New System.Drawing.Size(w, 22)
        c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        parent.Controls.Add(c)
        Return c
    End Function

    Private Shared Function Txt(ByVal parent As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As System.Windows.Forms.TextBox
        Dim t As New System.Windows.Forms.TextBox()
        t.Location = New System.Drawing.Point(x, y)
        t.Size = New System.Drawing.Size(w, 22)
        parent.Controls.Add(t)
        Return t
    End Function

    Private Shared Function Btn(ByVal parent As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As System.Windows.Forms.Button
        Dim b As New System.Windows.Forms.Button()
        b.Location = New System.Drawing.Point(x, y)
        b.Size = New System.Drawing.Size(w, 28)
        parent.Controls.Add(b)
        Return b
    End Function

    Private Shared Function Opt(ByVal parent As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As System.Windows.Forms.RadioButton
        Dim o As New System.Windows.Forms.RadioButton()
        o.Location = New System.Drawing.Point(x, y)
        o.Size = New System.Drawing.Size(w, 22)
        parent.Controls.Add(o)
        Return o
    End Function

    Private Shared Sub Grid(ByVal g As System.Windows.Forms.DataGridView, ByVal parent As System.Windows.Forms.Control)
        g.AllowUserToAddRows = False
        g.AllowUserToDeleteRows = False
        g.RowHeadersVisible = False
        ' Mono's AutoSize keeps one text line: the second line of a header holds its unit.
        g.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        g.ColumnHeadersHeight = 34
        parent.Controls.Add(g)
    End Sub

    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents tabInput, tabRecommend, tabLayout, tabResult, tabLayoutDesign As System.Windows.Forms.TabPage
    Friend WithEvents btnOpen, btnSave, btnHelp, btnReturn, btnExit As System.Windows.Forms.Button
    Friend WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblSpec, lblForm, lblRotation, lblPulleyCount, lblPowerUnit, lblSF, lblCondCount As System.Windows.Forms.Label
    Friend WithEvents cboSpec, cboForm, cboRotation, cboPowerUnit As System.Windows.Forms.ComboBox
    Friend WithEvents nudPulleyCount, nudCondCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents grdLayout As UserDataGridView
    Friend WithEvents grdTransmission As UserDataGridView2
    Friend WithEvents optActual, optMotor As System.Windows.Forms.RadioButton
    Friend WithEvents btnServiceFactor, btnCalculation As System.Windows.Forms.Button
    Friend WithEvents txtSF As System.Windows.Forms.TextBox
    Friend WithEvents grdRecommend As System.Windows.Forms.DataGridView
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents pctAdjust As System.Windows.Forms.PictureBox
    Friend WithEvents lblStdBelt, lblMovePulley, lblAdjustInfo As System.Windows.Forms.Label
    Friend WithEvents cboStdBelt, cboArmRotation As System.Windows.Forms.ComboBox
    Friend WithEvents nudMovePulley As System.Windows.Forms.NumericUpDown
    Friend WithEvents optLinear, optRotational As System.Windows.Forms.RadioButton
    Friend WithEvents txtDirection, txtArmX, txtArmY, txtSpringLength, txtSpringTension As System.Windows.Forms.TextBox
    Friend WithEvents chkSpring As System.Windows.Forms.CheckBox
    Friend WithEvents btnAdjust, btnGoToResult As System.Windows.Forms.Button
    Friend WithEvents grdLayoutResult As System.Windows.Forms.DataGridView
    Friend WithEvents lblBeltSize, lblInitTension, lblSpringNo, lblNumber As System.Windows.Forms.Label
    Friend WithEvents pctBelt As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView6 As System.Windows.Forms.DataGridView
    Friend WithEvents optTension0, optTension1, optTension2, optTension3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtInitTension, txtSpringNo, txtNumber, txtWarning As System.Windows.Forms.TextBox
    Friend WithEvents btnRecalc, btnPrint As System.Windows.Forms.Button
    Friend WithEvents cboLCSpec, cboLCForm, cboLCArmRotation As System.Windows.Forms.ComboBox
    Friend WithEvents nudLCPulleyCount, nudLCMovePulley As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnLCCalc, btnLCPrint, btnLCAdjust As System.Windows.Forms.Button
    Friend WithEvents grdLCLayout As UserDataGridView
    Friend WithEvents pctLCAdjust As System.Windows.Forms.PictureBox
    Friend WithEvents lblLCMove As System.Windows.Forms.Label
    Friend WithEvents optLCLinear, optLCRotational As System.Windows.Forms.RadioButton
    Friend WithEvents txtLCDirection, txtLCArmX, txtLCArmY, txtLCTarget, txtLCResult As System.Windows.Forms.TextBox
End Class
