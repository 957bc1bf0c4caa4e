''' <summary>存在しない場合に出力されるエラー</summary>
Public Class NotExistsException
    Inherits Exception

    ''' <summary>
    ''' The initializer runs before the constructor body, which then overwrites it with the
    ''' argument.
    ''' </summary>
    Private _Param1 As String = ""


    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        MyClass.New("")
    End Sub

    ''' <summary>コンストラクタ</summary>
    ''' <param name="param1">デフォルト値</param>
    Public Sub New(ByVal param1 As String)
        MyBase.New("")
        _Param1 = param1
    End Sub


    ''' <summary>
    ''' Message is not overridden and stays empty; this method always returns the fixed Japanese
    ''' text because every constructor passes an empty base message.
    ''' </summary>
    Public Function GetMessage() As String
        If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

            Return "存在しません。"
        Else
            Return MyBase.Message
        End If
    End Function

    Public ReadOnly Property Param1()
        Get
            Return _Param1
        End Get
    End Property

End Class
