''' <summary>
''' Signals an invalid value, holding two caller-supplied names. Both constructors give the base an
''' empty message, so Message returns the fixed Japanese text.
''' </summary>
Public Class InvaildDataException
    Inherits Exception

    ''' <summary>ファイル名</summary>
    Private _FileNM As String

    ''' <summary>項目名</summary>
    Private _ItemNM As String

    Public Sub New()
        ' Delegates to the two-argument constructor, leaving both names as empty strings.
        MyClass.New("", "")
    End Sub

    Public Sub New(ByVal fNm As String, ByVal itemNm As String)
        MyBase.New("")
        _FileNM = fNm
        _ItemNM = itemNm
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "値が不正です。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>
    ''' Typed Object, since no As clause is given.
    ''' </summary>
    Public ReadOnly Property FileNM()
        Get
            Return _FileNM
        End Get
    End Property

    Public ReadOnly Property ItemNM()
        Get
            Return _ItemNM
        End Get
    End Property

End Class
