''' <summary>
''' Signals that an item is absent, holding two caller-supplied values. All constructors leave the
''' base message empty, so Message always gives the fixed Japanese text.
''' </summary>
Public Class NoItemException
    Inherits Exception

    Private _Param1 As String
    Private _Param2 As String

    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        ' Both values become empty strings.
        MyClass.New("", "")
    End Sub

    Public Sub New(ByVal param1 As String, ByVal param2 As String)
        MyBase.New("")
        _Param1 = param1
        _Param2 = param2
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "項目がありません。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returned as Object because the property names no type.
    ''' </summary>
    Public ReadOnly Property Param1()
        Get
            Return _Param1
        End Get
    End Property

    Public ReadOnly Property Param2()
        Get
            Return _Param2
        End Get
    End Property

End Class
