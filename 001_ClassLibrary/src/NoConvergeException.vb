Public Class NoConvergeException
    Inherits Exception

    ''' <summary>
    ''' Holds the same text as the base message; Message returns it with no fallback.
    ''' </summary>
    Private _Message As String

    ''' <summary>コンストラクタ</summary>
    ''' <remarks>標準メッセージ</remarks>
    Public Sub New()
        MyBase.New("収束しません。")
        _Message = "収束しません。"
    End Sub

    ''' <summary>コンストラクタ</summary>
    ''' <param name="val"> メッセージ</param>
    Public Sub New(ByVal val As String)
        MyBase.New(val)
        _Message = val
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Public Function GetMessage() As String
        If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

            ' Both sources hold the same text, so this differs from Message only when built with
            ' Nothing: then the base supplies its default text while Message returns Nothing.
            Return _Message
        Else
            Return MyBase.Message
        End If
    End Function

End Class
