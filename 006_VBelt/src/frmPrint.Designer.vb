<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrint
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
        Me.lblPaperSize = New System.Windows.Forms.Label()
        Me.lblPaperSize.Name = "lblPaperSize"
        Me.lblPaperSize.Location = New System.Drawing.Point(12, 15)
        Me.lblPaperSize.Size = New System.Drawing.Size(110, 18)
        Me.Controls.Add(Me.lblPaperSize)
        Me.cboPaperSize = New System.Windows.Forms.ComboBox()
        Me.cboPaperSize.Name = "cboPaperSize"
        Me.cboPaperSize.Location = New System.Drawing.Point(130, 12)
        Me.cboPaperSize.Size = New System.Drawing.Size(150, 22)
        Me.cboPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.cboPaperSize)
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Location = New System.Drawing.Point(12, 45)
        Me.lblLanguage.Size = New System.Drawing.Size(110, 18)
        Me.Controls.Add(Me.lblLanguage)
        Me.cboLanguage = New System.Windows.Forms.ComboBox()
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Location = New System.Drawing.Point(130, 42)
        Me.cboLanguage.Size = New System.Drawing.Size(150, 22)
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.cboLanguage)
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Location = New System.Drawing.Point(12, 75)
        Me.lblCustomer.Size = New System.Drawing.Size(110, 18)
        Me.Controls.Add(Me.lblCustomer)
        Me.txtCustomer = New System.Windows.Forms.TextBox()
        Me.txtCustomer.Name = "txtCustomer"
        Me.txtCustomer.Location = New System.Drawing.Point(130, 72)
        Me.txtCustomer.Size = New System.Drawing.Size(300, 22)
        Me.Controls.Add(Me.txtCustomer)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Location = New System.Drawing.Point(12, 105)
        Me.lblTitle.Size = New System.Drawing.Size(110, 18)
        Me.Controls.Add(Me.lblTitle)
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Location = New System.Drawing.Point(130, 102)
        Me.txtTitle.Size = New System.Drawing.Size(300, 22)
        Me.Controls.Add(Me.txtTitle)
        Me.lblDocNumber = New System.Windows.Forms.Label()
        Me.lblDocNumber.Name = "lblDocNumber"
        Me.lblDocNumber.Location = New System.Drawing.Point(12, 135)
        Me.lblDocNumber.Size = New System.Drawing.Size(110, 18)
        Me.Controls.Add(Me.lblDocNumber)
        Me.txtDocNumber = New System.Windows.Forms.TextBox()
        Me.txtDocNumber.Name = "txtDocNumber"
        Me.txtDocNumber.Location = New System.Drawing.Point(130, 132)
        Me.txtDocNumber.Size = New System.Drawing.Size(300, 22)
        Me.Controls.Add(Me.txtDocNumber)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Location = New System.Drawing.Point(130, 170)
        Me.btnPrint.Size = New System.Drawing.Size(90, 28)
        Me.Controls.Add(Me.btnPrint)
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Location = New System.Drawing.Point(230, 170)
        Me.btnClear.Size = New System.Drawing.Size(90, 28)
        Me.Controls.Add(Me.btnClear)
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Location = New System.Drawing.Point(340, 170)
        Me.btnReturn.Size = New System.Drawing.Size(90, 28)
        Me.Controls.Add(Me.btnReturn)
        Me.ClientSize = New System.Drawing.Size(450, 212)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblPaperSize As System.Windows.Forms.Label
    Friend WithEvents cboPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents txtCustomer As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblDocNumber As System.Windows.Forms.Label
    Friend WithEvents txtDocNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnReturn As System.Windows.Forms.Button
End Class
