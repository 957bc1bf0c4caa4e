''' <summary>
''' Divide by zero のエラー情報を表すクラス
''' </summary>
Public Class DivideByZeroException
    Inherits System.DivideByZeroException


    ''' <summary>種類(コメント)</summary>
    Private _SpecNM As String

    ''' <summary>形(コメント)</summary>
    Private _FormNM As String

    Public Sub New()
        MyClass.New("", "")
    End Sub

    ''' <summary>
    ''' Calls no base constructor explicitly, so the framework's parameterless constructor runs and
    ''' the base message is its default divide-by-zero text.
    ''' </summary>
    Public Sub New(ByVal sNm As String, ByVal fNm As String)
        _SpecNM = sNm
        _FormNM = fNm
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            ' Appends the names on a second line: with "A" and "B" it reads 種類：A  形B under the
            ' base text.
            Return MyBase.Message _
                & ControlChars.NewLine & "種類：" + _SpecNM & "  形" + _FormNM
        End Get
    End Property


    Public ReadOnly Property SpecNM()
        Get
            Return _SpecNM
        End Get
    End Property

    Public ReadOnly Property FormNM()
        Get
            Return _FormNM
        End Get
    End Property

End Class
