''' <summary>
''' Keeps the service factor settings in one ServiceFactorData record, and every property reads or
''' writes that record directly, with no copy. The constructor zeroes the total and the four integer
''' factors, and seeds NumberOfIdlers with four entries whose Idx runs from 1 to 4, each with Num 0.
''' SetNumberOfIdlers swaps in the passed entry wherever Idx matches. An Idx outside 1 to 4
''' therefore changes nothing, and the list never grows. GetNumberOfIdlers returns the live list.
''' </summary>
Public Class ServiceFactor
    Private _ServiceFactorData As ServiceFactorData

    Public Sub New()
        Dim i As Integer

        _ServiceFactorData = New ServiceFactorData
        _ServiceFactorData.NumberOfIdlers = New List(Of NumberOfIdlers)

        TotalSF = 0

        Application = 0
        DrivingUnit = 0
        RunningTime = 0
        SpeedRatio = 0

        For i = 1 To 4
            Dim Num = New NumberOfIdlers
            Num.Idx = i
            Num.Num = 0
            _ServiceFactorData.NumberOfIdlers.Add(Num)
        Next
    End Sub

    Public Property TotalSF() As Double
        Get
            TotalSF = _ServiceFactorData.TotalSF
        End Get
        Set(ByVal value As Double)
            _ServiceFactorData.TotalSF = value
        End Set
    End Property

    Public Property Application() As Integer
        Get
            Application = _ServiceFactorData.Application
        End Get
        Set(ByVal value As Integer)
            _ServiceFactorData.Application = value
        End Set
    End Property

    Public Property DrivingUnit() As Integer
        Get
            DrivingUnit = _ServiceFactorData.DrivingUnit
        End Get
        Set(ByVal value As Integer)
            _ServiceFactorData.DrivingUnit = value
        End Set
    End Property

    Public Property RunningTime() As Integer
        Get
            RunningTime = _ServiceFactorData.RunningTime
        End Get
        Set(ByVal value As Integer)
            _ServiceFactorData.RunningTime = value
        End Set
    End Property

    Public Property SpeedRatio() As Integer
        Get
            SpeedRatio = _ServiceFactorData.SpeedRatio
        End Get
        Set(ByVal value As Integer)
            _ServiceFactorData.SpeedRatio = value
        End Set
    End Property

    Public Sub SetNumberOfIdlers(ByVal NumberOfIdlers As NumberOfIdlers)
        Dim i As Integer

        For i = 0 To _ServiceFactorData.NumberOfIdlers.Count - 1
            If _ServiceFactorData.NumberOfIdlers(i).Idx = NumberOfIdlers.Idx Then
                _ServiceFactorData.NumberOfIdlers(i) = NumberOfIdlers
            End If
        Next
    End Sub

    Public Function GetNumberOfIdlers() As List(Of NumberOfIdlers)
        GetNumberOfIdlers = _ServiceFactorData.NumberOfIdlers
    End Function
End Class
