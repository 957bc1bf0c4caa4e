<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServiceFactor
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
        Me.SuspendLayout()
        Me.lblUseMachine = New System.Windows.Forms.Label()
        Me.lblUseMachine.Name = "lblUseMachine"
        Me.lblUseMachine.Location = New System.Drawing.Point(12, 15)
        Me.lblUseMachine.Size = New System.Drawing.Size(110, 22)
        Me.Controls.Add(Me.lblUseMachine)
        Me.cboUseMachine = New System.Windows.Forms.ComboBox()
        Me.cboUseMachine.Name = "cboUseMachine"
        Me.cboUseMachine.Location = New System.Drawing.Point(126, 12)
        Me.cboUseMachine.Size = New System.Drawing.Size(260, 22)
        Me.cboUseMachine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.cboUseMachine)
        Me.lblApplication = New System.Windows.Forms.Label()
        Me.lblApplication.Name = "lblApplication"
        Me.lblApplication.Location = New System.Drawing.Point(12, 45)
        Me.lblApplication.Size = New System.Drawing.Size(110, 22)
        Me.Controls.Add(Me.lblApplication)
        Me.cboApplication = New System.Windows.Forms.ComboBox()
        Me.cboApplication.Name = "cboApplication"
        Me.cboApplication.Location = New System.Drawing.Point(126, 42)
        Me.cboApplication.Size = New System.Drawing.Size(260, 22)
        Me.cboApplication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.cboApplication)
        Me.grpDrivingUnit = New System.Windows.Forms.GroupBox()
        Me.grpDrivingUnit.Name = "grpDrivingUnit"
        Me.grpDrivingUnit.Location = New System.Drawing.Point(12, 74)
        Me.grpDrivingUnit.Size = New System.Drawing.Size(374, 52)
        Me.Controls.Add(Me.grpDrivingUnit)
        Me.optDrivingUnit1 = New System.Windows.Forms.RadioButton()
        Me.optDrivingUnit1.Name = "optDrivingUnit1"
        Me.optDrivingUnit1.Location = New System.Drawing.Point(8, 20)
        Me.optDrivingUnit1.Size = New System.Drawing.Size(180, 22)
        Me.grpDrivingUnit.Controls.Add(Me.optDrivingUnit1)
        Me.optDrivingUnit2 = New System.Windows.Forms.RadioButton()
        Me.optDrivingUnit2.Name = "optDrivingUnit2"
        Me.optDrivingUnit2.Location = New System.Drawing.Point(190, 20)
        Me.optDrivingUnit2.Size = New System.Drawing.Size(180, 22)
        Me.grpDrivingUnit.Controls.Add(Me.optDrivingUnit2)
        Me.grpRunningTime = New System.Windows.Forms.GroupBox()
        Me.grpRunningTime.Name = "grpRunningTime"
        Me.grpRunningTime.Location = New System.Drawing.Point(12, 130)
        Me.grpRunningTime.Size = New System.Drawing.Size(374, 52)
        Me.Controls.Add(Me.grpRunningTime)
        Me.optRunningTime1 = New System.Windows.Forms.RadioButton()
        Me.optRunningTime1.Name = "optRunningTime1"
        Me.optRunningTime1.Location = New System.Drawing.Point(8, 20)
        Me.optRunningTime1.Size = New System.Drawing.Size(120, 22)
        Me.grpRunningTime.Controls.Add(Me.optRunningTime1)
        Me.optRunningTime2 = New System.Windows.Forms.RadioButton()
        Me.optRunningTime2.Name = "optRunningTime2"
        Me.optRunningTime2.Location = New System.Drawing.Point(128, 20)
        Me.optRunningTime2.Size = New System.Drawing.Size(120, 22)
        Me.grpRunningTime.Controls.Add(Me.optRunningTime2)
        Me.optRunningTime3 = New System.Windows.Forms.RadioButton()
        Me.optRunningTime3.Name = "optRunningTime3"
        Me.optRunningTime3.Location = New System.Drawing.Point(248, 20)
        Me.optRunningTime3.Size = New System.Drawing.Size(120, 22)
        Me.grpRunningTime.Controls.Add(Me.optRunningTime3)
        Me.grpUseEnv = New System.Windows.Forms.GroupBox()
        Me.grpUseEnv.Name = "grpUseEnv"
        Me.grpUseEnv.Location = New System.Drawing.Point(12, 186)
        Me.grpUseEnv.Size = New System.Drawing.Size(374, 100)
        Me.Controls.Add(Me.grpUseEnv)
        Me.chkUseEnv1 = New System.Windows.Forms.CheckBox()
        Me.chkUseEnv1.Name = "chkUseEnv1"
        Me.chkUseEnv1.Location = New System.Drawing.Point(8, 20)
        Me.chkUseEnv1.Size = New System.Drawing.Size(176, 22)
        Me.grpUseEnv.Controls.Add(Me.chkUseEnv1)
        Me.chkUseEnv2 = New System.Windows.Forms.CheckBox()
        Me.chkUseEnv2.Name = "chkUseEnv2"
        Me.chkUseEnv2.Location = New System.Drawing.Point(188, 20)
        Me.chkUseEnv2.Size = New System.Drawing.Size(176, 22)
        Me.grpUseEnv.Controls.Add(Me.chkUseEnv2)
        Me.chkUseEnv3 = New System.Windows.Forms.CheckBox()
        Me.chkUseEnv3.Name = "chkUseEnv3"
        Me.chkUseEnv3.Location = New System.Drawing.Point(8, 44)
        Me.chkUseEnv3.Size = New System.Drawing.Size(176, 22)
        Me.grpUseEnv.Controls.Add(Me.chkUseEnv3)
        Me.chkUseEnv4 = New System.Windows.Forms.CheckBox()
        Me.chkUseEnv4.Name = "chkUseEnv4"
        Me.chkUseEnv4.Location = New System.Drawing.Point(188, 44)
        Me.chkUseEnv4.Size = New System.Drawing.Size(176, 22)
        Me.grpUseEnv.Controls.Add(Me.chkUseEnv4)
        Me.chkUseEnv5 = New System.Windows.Forms.CheckBox()
        Me.chkUseEnv5.Name = "chkUseEnv5"
        Me.chkUseEnv5.Location = New System.Drawing.Point(8, 68)
        Me.chkUseEnv5.Size = New System.Drawing.Size(176, 22)
        Me.grpUseEnv.Controls.Add(Me.chkUseEnv5)
        Me.grpIdlers = New System.Windows.Forms.GroupBox()
        Me.grpIdlers.Name = "grpIdlers"
        Me.grpIdlers.Location = New System.Drawing.Point(12, 290)
        Me.grpIdlers.Size = New System.Drawing.Size(374, 126)
        Me.Controls.Add(Me.grpIdlers)
        Me.lblIdler1 = New System.Windows.Forms.Label()
        Me.lblIdler1.Name = "lblIdler1"
        Me.lblIdler1.Location = New System.Drawing.Point(8, 24)
        Me.lblIdler1.Size = New System.Drawing.Size(240, 18)
        Me.grpIdlers.Controls.Add(Me.lblIdler1)
        Me.nudIdler1 = New System.Windows.Forms.NumericUpDown()
        Me.nudIdler1.Name = "nudIdler1"
        Me.nudIdler1.Location = New System.Drawing.Point(260, 20)
        Me.nudIdler1.Size = New System.Drawing.Size(60, 22)
        Me.nudIdler1.Maximum = 20
        Me.grpIdlers.Controls.Add(Me.nudIdler1)
        Me.lblIdler2 = New System.Windows.Forms.Label()
        Me.lblIdler2.Name = "lblIdler2"
        Me.lblIdler2.Location = New System.Drawing.Point(8, 48)
        Me.lblIdler2.Size = New System.Drawing.Size(240, 18)
        Me.grpIdlers.Controls.Add(Me.lblIdler2)
        Me.nudIdler2 = New System.Windows.Forms.NumericUpDown()
        Me.nudIdler2.Name = "nudIdler2"
        Me.nudIdler2.Location = New System.Drawing.Point(260, 44)
        Me.nudIdler2.Size = New System.Drawing.Size(60, 22)
        Me.nudIdler2.Maximum = 20
        Me.grpIdlers.Controls.Add(Me.nudIdler2)
        Me.lblIdler3 = New System.Windows.Forms.Label()
        Me.lblIdler3.Name = "lblIdler3"
        Me.lblIdler3.Location = New System.Drawing.Point(8, 72)
        Me.lblIdler3.Size = New System.Drawing.Size(240, 18)
        Me.grpIdlers.Controls.Add(Me.lblIdler3)
        Me.nudIdler3 = New System.Windows.Forms.NumericUpDown()
        Me.nudIdler3.Name = "nudIdler3"
        Me.nudIdler3.Location = New System.Drawing.Point(260, 68)
        Me.nudIdler3.Size = New System.Drawing.Size(60, 22)
        Me.nudIdler3.Maximum = 20
        Me.grpIdlers.Controls.Add(Me.nudIdler3)
        Me.lblIdler4 = New System.Windows.Forms.Label()
        Me.lblIdler4.Name = "lblIdler4"
        Me.lblIdler4.Location = New System.Drawing.Point(8, 96)
        Me.lblIdler4.Size = New System.Drawing.Size(240, 18)
        Me.grpIdlers.Controls.Add(Me.lblIdler4)
        Me.nudIdler4 = New System.Windows.Forms.NumericUpDown()
        Me.nudIdler4.Name = "nudIdler4"
        Me.nudIdler4.Location = New System.Drawing.Point(260, 92)
        Me.nudIdler4.Size = New System.Drawing.Size(60, 22)
        Me.nudIdler4.Maximum = 20
        Me.grpIdlers.Controls.Add(Me.nudIdler4)
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Location = New System.Drawing.Point(12, 428)
        Me.lblTotal.Size = New System.Drawing.Size(150, 18)
        Me.Controls.Add(Me.lblTotal)
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Location = New System.Drawing.Point(196, 422)
        Me.btnOK.Size = New System.Drawing.Size(90, 28)
        Me.Controls.Add(Me.btnOK)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Location = New System.Drawing.Point(296, 422)
        Me.btnCancel.Size = New System.Drawing.Size(90, 28)
        Me.Controls.Add(Me.btnCancel)
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(400, 462)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServiceFactor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblUseMachine As System.Windows.Forms.Label
    Friend WithEvents cboUseMachine As System.Windows.Forms.ComboBox
    Friend WithEvents lblApplication As System.Windows.Forms.Label
    Friend WithEvents cboApplication As System.Windows.Forms.ComboBox
    Friend WithEvents grpDrivingUnit As System.Windows.Forms.GroupBox
    Friend WithEvents optDrivingUnit1 As System.Windows.Forms.RadioButton
    Friend WithEvents optDrivingUnit2 As System.Windows.Forms.RadioButton
    Friend WithEvents grpRunningTime As System.Windows.Forms.GroupBox
    Friend WithEvents optRunningTime1 As System.Windows.Forms.RadioButton
    Friend WithEvents optRunningTime2 As System.Windows.Forms.RadioButton
    Friend WithEvents optRunningTime3 As System.Windows.Forms.RadioButton
    Friend WithEvents grpUseEnv As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseEnv1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseEnv2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseEnv3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseEnv4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseEnv5 As System.Windows.Forms.CheckBox
    Friend WithEvents grpIdlers As System.Windows.Forms.GroupBox
    Friend WithEvents lblIdler1 As System.Windows.Forms.Label
    Friend WithEvents nudIdler1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIdler2 As System.Windows.Forms.Label
    Friend WithEvents nudIdler2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIdler3 As System.Windows.Forms.Label
    Friend WithEvents nudIdler3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIdler4 As System.Windows.Forms.Label
    Friend WithEvents nudIdler4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
