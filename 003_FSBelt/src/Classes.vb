''' <summary>
''' One drive condition of a calculation, with the results of each shaft under it.
''' </summary>
<Serializable()> _
Public Structure Conds
    Dim Cond As Integer
    Dim Velocity As Double
    Dim ResultList As List(Of Results)
    Dim CentTension As Double
End Structure

''' <summary>
''' The result of one shaft.
''' </summary>
<Serializable()> _
Public Structure Results
    Dim No As Integer
End Structure

Public Structure NumberOfIdlers
    Dim Idx As Integer
    Dim Num As Integer
End Structure

Public Structure ServiceFactorData
    Dim TotalSF As Double
    Dim Application As Integer
    Dim DrivingUnit As Integer
    Dim RunningTime As Integer
    Dim SpeedRatio As Integer
    Dim NumberOfIdlers As List(Of NumberOfIdlers)
End Structure
