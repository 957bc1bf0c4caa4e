''' <summary>
''' Signals that an area and a standard differ, carrying both IDs for the handler. Both constructors
''' leave the base message empty, so Message always yields the fixed Japanese text.
''' </summary>
Public Class AreaDifferentException
    Inherits Exception

    ''' <summary>地域</summary>
    Private _AreaID As String

    ''' <summary>規格</summary>
    Private _StandardID As String

    Public Sub New()
        MyClass.New("", "")
    End Sub

    Public Sub New(ByVal AreaID As String, ByVal StandardID As String)
        MyBase.New("")
        _AreaID = AreaID
        _StandardID = StandardID
    End Sub

    Public Overrides ReadOnly Property Message() As String
        Get
            If MyBase.Message Is Nothing _
                Or MyBase.Message = "" Then

                Return "地域または規格が異なります。"
            Else
                Return MyBase.Message
            End If
        End Get
    End Property

    ''' <summary>
    ''' Declared without an As clause, so the ID comes back typed as Object and callers must cast
    ''' it.
    ''' </summary>
    Public ReadOnly Property AreaID()
        Get
            Return _AreaID
        End Get
    End Property

    Public ReadOnly Property StandardID()
        Get
            Return _StandardID
        End Get
    End Property

End Class
