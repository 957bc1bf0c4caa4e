' Opens a PDF by launching acrobat.exe with the quoted path. Only when that launch throws
' Win32Exception does it retry with acrord32.exe. Any other failure shows message MSG_005.
Imports System
<Serializable()> _
Public Class FilePDF
    Public Shared Sub pdfFileOpen(ByVal fPath As String, Optional ByVal EnableRaisingEvents As Boolean = True)

        Try

            ' The quotes keep a path containing spaces as one argument.
            Dim Process As Process = System.Diagnostics.Process.Start("acrobat.exe", """" + fPath + """")
            Process.EnableRaisingEvents = EnableRaisingEvents
        Catch ex As System.ComponentModel.Win32Exception
            Try
                Dim Process As Process = System.Diagnostics.Process.Start("acrord32.exe", """" + fPath + """")
                Process.EnableRaisingEvents = EnableRaisingEvents
            Catch ex2 As Exception
                Message.MeaageShow(My.Resources.ResourceMessage.MSG_005)
            End Try
        Catch ex2 As Exception
            Message.MeaageShow(My.Resources.ResourceMessage.MSG_005)
        End Try

    End Sub
End Class
