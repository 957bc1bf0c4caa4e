''' <summary>
''' Signals a non-integer value with two caller-supplied values. Since every constructor passes an
''' empty base message, Message always gives the fixed Japanese text.
''' </summary>
Public Class IntegerException
    Inherits Exception

    Private _Param1 As String

    Private _Param2 As String

    Public Sub New()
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

                Return "整数以外の値です。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>項目名</summary>
    Public ReadOnly Property Param1()
        Get
            ' Comes back as Object because the property declares no As type, so callers cast it
            ' under Option Strict On.
            Return _Param1
        End Get
    End Property

    ''' <summary>値</summary>
    Public ReadOnly Property Param2()
        Get
            Return _Param2
        End Get
    End Property

End Class
