<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPleaseWait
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
        Me.lblWait = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblWait
        '
        Me.lblWait.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Text = Global.V_Belt.My.Resources.ResourceNames1.PleaseWait
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmPleaseWait
        '
        Me.ClientSize = New System.Drawing.Size(240, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblWait)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPleaseWait"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblWait As System.Windows.Forms.Label
End Class
