''' <summary>
''' Signals a value that is not a positive number, carrying two caller-supplied values. The
''' constructors pass an empty base message, so Message yields the fixed Japanese text.
''' </summary>
Public Class PositiveNumException
    Inherits Exception

    Private _Param1 As String

    Private _Param2 As String


    Public Sub New()
        ' Delegates so that a parameterless exception holds empty strings, not Nothing.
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

                Return "正数以外の値です。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>項目名</summary>
    Public ReadOnly Property Param1()
        Get
            ' Typed Object, as the property has no As clause.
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
