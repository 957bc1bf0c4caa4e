''' <summary>
''' Paints its own border over the combo box. After the base class handles each WM_PAINT,
''' DrawRectangle outlines the client area in Bordercolor, which defaults to
''' SystemColors.ControlText. It adds a second rectangle of width r.Width - 18, whose right side
''' marks off the drop-down button. Drawing errors are swallowed, and the pen and Graphics are
''' disposed in Finally. Setting Bordercolor does not repaint, so a new colour appears on the next
''' paint.
''' </summary>
Public Class UserComboBoxEx

#Region "Private Variables"
    Private Const WM_PAINT As Integer = &HF
    Private _Bordercolor As Color = SystemColors.ControlText
#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

#End Region

#Region "Protected Methods"

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        Select Case m.Msg

            Case WM_PAINT
                MyBase.WndProc(m)
                DrawRectangle()

            Case Else
                MyBase.WndProc(m)

        End Select

    End Sub

    Protected Overridable Sub DrawRectangle()
        Dim g As Graphics = Me.CreateGraphics()
        Dim r As Rectangle = Me.ClientRectangle
        Dim p As New Pen(Me.Bordercolor)

        Try
            ' Comboboxの枠を描く
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            ' ドロップダウンボタンの枠を描く
            g.DrawRectangle(p, r.X, r.Y, r.Width - 18, r.Height - 1)
        Catch ex As Exception
        Finally
            p.Dispose()
            g.Dispose()
        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Property Bordercolor() As Color
        Get
            Return Me._Bordercolor
        End Get

        Set(ByVal value As Color)
            Me._Bordercolor = value
        End Set
    End Property

#End Region

End Class
