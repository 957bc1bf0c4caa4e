''' <summary>
''' Signals duplicate data with up to two caller-defined values. All constructors leave the base
''' message empty, so Message gives the fixed Japanese text; the one-argument form sets Param2 to an
''' empty string, not Nothing.
''' </summary>
Public Class DataDuplicateException
    Inherits Exception

    Private _Param1 As String
    Private _Param2 As String

    Public Sub New()
        MyClass.New("", "")
    End Sub

    Public Sub New(ByVal param1 As String)
        MyBase.New("")
        _Param1 = param1
        _Param2 = ""
    End Sub

    Public Sub New(ByVal param1 As String, ByVal param2 As String)
        MyBase.New("")
        _Param1 = param1
        _Param2 = param2
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            ' VB's = treats Nothing as an empty string, so this test also holds for a null
            ' message.
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "デーt重複です。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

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
