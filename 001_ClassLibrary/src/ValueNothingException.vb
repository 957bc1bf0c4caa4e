''' <summary>セルが空、もしくは入力されていないことを表すクラス</summary>
''' <remarks>セルに<def>「無し」</def>が入力されている場合でも例外を発生する</remarks>
Public Class ValueNothingException
    Inherits Exception

#Region "メンバー変数"

    ''' <summary>(エクセル)ファイル名</summary>
    Private _FileNM As String

    ''' <summary>項目名</summary>
    Private _ItemNM As String

#End Region

#Region "コンスト"

    Public Sub New()
        MyClass.New("", "")
    End Sub

    ''' <summary>
    ''' A lone argument is taken as the item name, and the file name becomes an empty string.
    ''' </summary>
    Public Sub New(ByVal itemNm As String)
        MyClass.New("", itemNm)
    End Sub

    ''' <summary>
    ''' All three constructors end here with an empty base message, so Message returns the fixed
    ''' Japanese text.
    ''' </summary>
    Public Sub New(ByVal fNm As String, ByVal itemNm As String)
        MyBase.New("")
        _FileNM = fNm
        _ItemNM = itemNm
    End Sub

#End Region

#Region "メソッド"

    Public Overrides ReadOnly Property Message() As String
        Get
            ' VB's = treats Nothing as an empty string, so the fallback covers both cases.
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "値がありません。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>(エクセル)ファイル名</summary>
    Public ReadOnly Property FileNM()
        Get
            ' Returned as Object, since the property declares no type.
            Return _FileNM
        End Get
    End Property

    ''' <summary>項目名</summary>
    Public ReadOnly Property ItemNM()
        Get
            Return _ItemNM
        End Get
    End Property

#End Region

End Class
