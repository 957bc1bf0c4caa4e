<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LCPrint
    Inherits System.Windows.Forms.Form

    'Form は、コンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LCPrint))
        Me.lblLCPaperSize = New System.Windows.Forms.Label()
        Me.cboLCPaperSize = New System.Windows.Forms.ComboBox()
        Me.lblLCLanguage = New System.Windows.Forms.Label()
        Me.cboLCLanguage = New System.Windows.Forms.ComboBox()
        Me.lblLCCustomer = New System.Windows.Forms.Label()
        Me.lblLCTitle = New System.Windows.Forms.Label()
        Me.lblLCDocNumber = New System.Windows.Forms.Label()
        Me.txtLCCustomer = New System.Windows.Forms.TextBox()
        Me.txtLCTitle = New System.Windows.Forms.TextBox()
        Me.txtLCDocNumber = New System.Windows.Forms.TextBox()
        Me.btnLCReturn = New System.Windows.Forms.Button()
        Me.btnLCClear2 = New System.Windows.Forms.Button()
        Me.btnLCPrint2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLCPaperSize
        '
        resources.ApplyResources(Me.lblLCPaperSize, "lblLCPaperSize")
        Me.lblLCPaperSize.Name = "lblLCPaperSize"
        '
        'cboLCPaperSize
        '
        resources.ApplyResources(Me.cboLCPaperSize, "cboLCPaperSize")
        Me.cboLCPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLCPaperSize.FormattingEnabled = True
        Me.cboLCPaperSize.Name = "cboLCPaperSize"
        '
        'lblLCLanguage
        '
        resources.ApplyResources(Me.lblLCLanguage, "lblLCLanguage")
        Me.lblLCLanguage.Name = "lblLCLanguage"
        '
        'cboLCLanguage
        '
        resources.ApplyResources(Me.cboLCLanguage, "cboLCLanguage")
        Me.cboLCLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLCLanguage.FormattingEnabled = True
        Me.cboLCLanguage.Name = "cboLCLanguage"
        '
        'lblLCCustomer
        '
        resources.ApplyResources(Me.lblLCCustomer, "lblLCCustomer")
        Me.lblLCCustomer.Name = "lblLCCustomer"
        '
        'lblLCTitle
        '
        resources.ApplyResources(Me.lblLCTitle, "lblLCTitle")
        Me.lblLCTitle.Name = "lblLCTitle"
        '
        'lblLCDocNumber
        '
        resources.ApplyResources(Me.lblLCDocNumber, "lblLCDocNumber")
        Me.lblLCDocNumber.Name = "lblLCDocNumber"
        '
        'txtLCCustomer
        '
        resources.ApplyResources(Me.txtLCCustomer, "txtLCCustomer")
        Me.txtLCCustomer.Name = "txtLCCustomer"
        '
        'txtLCTitle
        '
        resources.ApplyResources(Me.txtLCTitle, "txtLCTitle")
        Me.txtLCTitle.Name = "txtLCTitle"
        '
        'txtLCDocNumber
        '
        resources.ApplyResources(Me.txtLCDocNumber, "txtLCDocNumber")
        Me.txtLCDocNumber.Name = "txtLCDocNumber"
        '
        'btnLCReturn
        '
        resources.ApplyResources(Me.btnLCReturn, "btnLCReturn")
        Me.btnLCReturn.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnLCReturn.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnLCReturn.Name = "btnLCReturn"
        Me.btnLCReturn.UseVisualStyleBackColor = False
        '
        'btnLCClear2
        '
        resources.ApplyResources(Me.btnLCClear2, "btnLCClear2")
        Me.btnLCClear2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnLCClear2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnLCClear2.Name = "btnLCClear2"
        Me.btnLCClear2.UseVisualStyleBackColor = False
        '
        'btnLCPrint2
        '
        resources.ApplyResources(Me.btnLCPrint2, "btnLCPrint2")
        Me.btnLCPrint2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnLCPrint2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnLCPrint2.Name = "btnLCPrint2"
        Me.btnLCPrint2.UseVisualStyleBackColor = False
        '
        'LCPrint
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblLCDocNumber)
        Me.Controls.Add(Me.lblLCTitle)
        Me.Controls.Add(Me.lblLCCustomer)
        Me.Controls.Add(Me.lblLCLanguage)
        Me.Controls.Add(Me.lblLCPaperSize)
        Me.Controls.Add(Me.btnLCPrint2)
        Me.Controls.Add(Me.btnLCClear2)
        Me.Controls.Add(Me.btnLCReturn)
        Me.Controls.Add(Me.txtLCDocNumber)
        Me.Controls.Add(Me.txtLCTitle)
        Me.Controls.Add(Me.txtLCCustomer)
        Me.Controls.Add(Me.cboLCLanguage)
        Me.Controls.Add(Me.cboLCPaperSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LCPrint"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLCPaperSize As System.Windows.Forms.Label
    Friend WithEvents cboLCPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblLCLanguage As System.Windows.Forms.Label
    Friend WithEvents cboLCLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblLCCustomer As System.Windows.Forms.Label
    Friend WithEvents lblLCTitle As System.Windows.Forms.Label
    Friend WithEvents lblLCDocNumber As System.Windows.Forms.Label
    Friend WithEvents txtLCCustomer As System.Windows.Forms.TextBox
    Friend WithEvents txtLCTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtLCDocNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnLCReturn As System.Windows.Forms.Button
    Friend WithEvents btnLCClear2 As System.Windows.Forms.Button
    Friend WithEvents btnLCPrint2 As System.Windows.Forms.Button
End Class
