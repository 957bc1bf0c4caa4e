''' <summary>有効なベルトが存在しない場合に出力されるエラー</summary>
''' <remarks>7/18データ読込のエラーNoが要るためそれを考慮</remarks>
Public Class NoAvailableBeltFixedException
    Inherits Exception

    ''' <summary>任意のエラーNo</summary>
    Private _ErrNo As Integer

    ''' <summary>任意のエラーメッセージ</summary>
    Private _ErrMsg As String


    Public Sub New()
        ' Defaults the error number to 0 and the error text to an empty string.
        MyClass.New(0, "")
    End Sub

    Public Sub New(ByVal No As Integer, ByVal errMsg As String)
        MyBase.New("")
        ' The number and text are kept apart from Message, which never returns them, so handlers
        ' read ErrNo and ErrMsg directly.
        _ErrNo = No

        _ErrMsg = errMsg
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "製造可能なベルトが存在しません。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the Integer boxed as Object, since no As clause is declared.
    ''' </summary>
    Public ReadOnly Property ErrNo()
        Get
            Return _ErrNo
        End Get
    End Property

    Public ReadOnly Property ErrMsg()
        Get
            Return _ErrMsg
        End Get
    End Property

End Class
