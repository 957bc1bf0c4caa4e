<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuSelect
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
        Me.lblAppli = New System.Windows.Forms.Label()
        Me.cboAppli = New System.Windows.Forms.ComboBox()
        Me.lblDesign = New System.Windows.Forms.Label()
        Me.cboDesign = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAppli
        '
        Me.lblAppli.AutoSize = True
        Me.lblAppli.Location = New System.Drawing.Point(12, 15)
        Me.lblAppli.Name = "lblAppli"
        Me.lblAppli.Text = "Application"
        '
        'cboAppli  (items in CST_FS_APPLI order)
        '
        Me.cboAppli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppli.Items.AddRange(New Object() {"Power transmission", "Conveying", "Linear drive", "Omega / walking", "Lifter"})
        Me.cboAppli.Location = New System.Drawing.Point(120, 12)
        Me.cboAppli.Name = "cboAppli"
        Me.cboAppli.Size = New System.Drawing.Size(180, 20)
        Me.cboAppli.TabIndex = 0
        '
        'lblDesign
        '
        Me.lblDesign.AutoSize = True
        Me.lblDesign.Location = New System.Drawing.Point(12, 45)
        Me.lblDesign.Name = "lblDesign"
        Me.lblDesign.Text = "Design basis"
        '
        'cboDesign  (items in CST_FS_DESIGN order)
        '
        Me.cboDesign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDesign.Items.AddRange(New Object() {"Rated power", "Actual load", "Mass", "Moment of inertia"})
        Me.cboDesign.Location = New System.Drawing.Point(120, 42)
        Me.cboDesign.Name = "cboDesign"
        Me.cboDesign.Size = New System.Drawing.Size(180, 20)
        Me.cboDesign.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(120, 78)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 25)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(215, 78)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(85, 25)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "End"
        '
        'frmMenuSelect
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(314, 115)
        Me.Controls.Add(Me.lblAppli)
        Me.Controls.Add(Me.cboAppli)
        Me.Controls.Add(Me.lblDesign)
        Me.Controls.Add(Me.cboDesign)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMenuSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FS belt"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblAppli As System.Windows.Forms.Label
    Friend WithEvents cboAppli As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesign As System.Windows.Forms.Label
    Friend WithEvents cboDesign As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
End Class
