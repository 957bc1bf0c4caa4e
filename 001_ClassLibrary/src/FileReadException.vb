''' <summary>
''' Signals a file read failure with one caller-supplied value. Both constructors leave the base
''' message empty, so Message gives the fixed Japanese text.
''' </summary>
Public Class FileReadException
    Inherits Exception

    Private _Param1 As String

    ''' <summary>
    ''' Defers to the one-argument constructor, so Param1 is an empty string rather than Nothing.
    ''' </summary>
    Public Sub New()
        MyClass.New("")
    End Sub

    Public Sub New(ByVal param1 As String)
        MyBase.New("")
        _Param1 = param1
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "ファイル読込エラーです。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>項目名や列名</summary>
    Public ReadOnly Property Param1()
        Get
            Return _Param1
        End Get
    End Property

End Class
