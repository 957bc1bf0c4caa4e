' Shows localized message boxes whose icon type and buttons are encoded in the message text
' itself. Each public call first runs MessageMake, which parses a bracketed "[Type:Buttons]" tag
' into shared caption, icon, button and text fields. It then replaces the $1 to $3 placeholders
' and shows or returns the text. Because those fields are shared, a tag value that matches no case
' keeps the setting from the previous call.
Imports System.Windows.Forms

Public Class Message

    Shared MsgCaption As String
    Shared MsgIcon As MessageBoxIcon
    Shared MsgButton As MessageBoxButtons
    Shared MsgString As String

    Private Shared Sub MessageMake(ByVal s As String)

        Dim strList() As String
        Dim I1 As Integer
        Dim I2 As Integer
        Dim s2 As String

        ' s must contain a bracket pair holding a type and a button name separated by a colon.
        I1 = InStr(s, "[")
        I2 = InStr(s, "]")
        s2 = Mid(s, I1 + 1, I2 - I1 - 1)
        strList = s2.Split(New [Char]() {":"c})
        Select Case strList(0)
            Case "Hand"
                MsgCaption = My.Resources.ResourceMessage.MSG_Error
                MsgIcon = MessageBoxIcon.Error
            Case "Question"
                MsgCaption = My.Resources.ResourceMessage.MSG_Question
                MsgIcon = MessageBoxIcon.Question
            Case "Asterisk"
                MsgCaption = My.Resources.ResourceMessage.MSG_Asterisk
                MsgIcon = MessageBoxIcon.Information
        End Select

        Select Case strList(1)
            Case "Ok"
                MsgButton = MessageBoxButtons.OK
            Case "YesNo"
                MsgButton = MessageBoxButtons.YesNo
        End Select
        ' Keeps the text before and after the tag. For example, "[Question:YesNo]Save $1?" yields
        ' "Save $1?" with the Question caption and Yes/No buttons; when I1 is 1 the first length
        ' is 0, so nothing precedes the tag.
        MsgString = Mid(s, 1, IIf(I1 - 1 < 0, 1, I1 - 1)) + Mid(s, I2 + 1, s.Length - 1)


    End Sub

    Public Shared Function MeaageShow(ByRef s As String) As DialogResult
        MessageMake(s)
        Return MessageBox.Show(Message.MsgString, Message.MsgCaption, Message.MsgButton, Message.MsgIcon)

    End Function

    Public Shared Function MeaageShow(ByRef s As String, ByRef r1 As String) As DialogResult
        MessageMake(s)
        ' Replacement is literal and applies to every occurrence of $1.
        MsgString = MsgString.Replace("$1", r1)
        Return MessageBox.Show(Message.MsgString, Message.MsgCaption, Message.MsgButton, Message.MsgIcon)

    End Function
    Public Shared Function MeaageShow(ByRef s As String, ByRef r1 As String, ByRef r2 As String) As DialogResult

        MessageMake(s)
        MsgString = MsgString.Replace("$1", r1)
        MsgString = MsgString.Replace("$2", r2)
        Return MessageBox.Show(Message.MsgString, Message.MsgCaption, Message.MsgButton, Message.MsgIcon)

    End Function
    Public Shared Function MeaageShow(ByRef s As String, ByRef r1 As String, ByRef r2 As String, ByRef r3 As String) As DialogResult
        MessageMake(s)
        MsgString = MsgString.Replace("$1", r1)
        MsgString = MsgString.Replace("$2", r2)
        MsgString = MsgString.Replace("$3", r3)
        Return MessageBox.Show(Message.MsgString, Message.MsgCaption, Message.MsgButton, Message.MsgIcon)

    End Function
    Public Shared Function GetMessageOnly(ByVal s As String, ByVal r1 As String) As String
        MessageMake(s)
        MsgString = MsgString.Replace("$1", r1)
        Return Message.MsgString
    End Function
    Public Shared Function GetMessageOnly(ByVal s As String) As String
        MessageMake(s)
        Return Message.MsgString
    End Function

End Class
