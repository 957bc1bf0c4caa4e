''' <summary>
''' Signals a missing input, carrying two caller-supplied values. Both constructors leave the base
''' message empty, so Message returns the fixed Japanese text.
''' </summary>
Public Class NoInputException
    Inherits Exception

    Private _Param1 As String
    Private _Param2 As String


    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        ' Chains to the two-argument constructor, so both values default to empty strings.
        MyClass.New("", "")
    End Sub

    ''' <summary>コンストラクタ</summary>
    Public Sub New(ByVal param1 As String, ByVal param2 As String)
        MyBase.New("")
        _Param1 = param1
        _Param2 = param2
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            ' VB's = counts Nothing as empty, so both a null and an empty base message fall back.
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "未入力です。"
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

    ''' <summary>引数が未入力の場合に必須セルを黄色に塗る為に使用する名前を受取る引数</summary>
    Public ReadOnly Property Param2()
        Get
            Return _Param2
        End Get
    End Property

End Class
