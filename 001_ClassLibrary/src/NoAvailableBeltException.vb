''' <summary>有効なベルトが存在しない場合に出力されるエラー</summary>
Public Class NoAvailableBeltException
    Inherits Exception

    Public Sub New()
        MyBase.New("")
    End Sub

    ''' <summary>
    ''' Message is not overridden and stays empty; this method always returns the fixed Japanese
    ''' text instead.
    ''' </summary>
    Public Function GetMessage() As String
        If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

            Return "製造可能なベルトが存在しません。"
        Else
            Return MyBase.Message
        End If
    End Function

End Class
