' Draws X/Y axis arrows into a new bitmap sized to the PictureBox, starting 10 pixels in from the
' bottom-left; a 100-high box gets its origin at (10, 90).
Imports System.Windows.Forms
Imports system.drawing
Imports System.Drawing.Drawing2D
Public Class Picture

    Public Shared Sub InitAllowLine(ByVal pcb As PictureBox)

        Dim bm As New Bitmap(pcb.Width, pcb.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim p As New Pen(Color.Black, 1)
        g.SmoothingMode = SmoothingMode.AntiAlias
        p.CustomEndCap = New AdjustableArrowCap(3, 3)
        g.DrawLine(p, 10, pcb.Height - 10, 60, pcb.Height - 10)
        g.DrawLine(p, 10, pcb.Height - 10, 10, pcb.Height - 50)

        Dim font As New Font("Source Code Pro", 6)

        g.DrawString("Y", font, Brushes.Black, 1, pcb.Height - 30)
        g.DrawString("X", font, Brushes.Black, 30, pcb.Height - 10)
        p.Dispose()
        g.Dispose() '描画先とPenのリソースを解放する
        font.Dispose()
        ' The previous image is disposed only after the new one is assigned.
        Dim oldImage As Image = pcb.Image
        pcb.Image = bm
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

End Class
