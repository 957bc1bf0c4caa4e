''' <summary>
''' Signals a file save failure with two caller-supplied values. The constructors leave the base
''' message empty, so Message always returns the fixed Japanese text.
''' </summary>
Public Class FileSaveException
    Inherits Exception

    Private _Param1 As String
    Private _Param2 As String

    ''' <summary>
    ''' Routes through the two-argument constructor so both values are empty strings, never Nothing.
    ''' </summary>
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

                Return "ファイル保存エラーです。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>項目名</summary>
    Public ReadOnly Property Param1()
        Get
            ' Returned as Object because the property has no As clause.
            Return _Param1
        End Get
    End Property

    ''' <summary>ファイル名</summary>
    Public ReadOnly Property Param2()
        Get
            Return _Param2
        End Get
    End Property

End Class
