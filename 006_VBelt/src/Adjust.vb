' Uses one Adjustments object as the backing store for the inherited GarneLor.Adjust properties,
' so nearly every property reads or writes a field of that object or of its LinearMove,
' RotationalMove or SpringMove members. crtStdBeltList fills StdBeltList from a spec class chosen
' by the recommendation's SpecID. NearlyStdBeltLength and MatchStdBeltLength then search that
' list, or a list passed in, from its last entry backwards, using config.GetConverge_V as the
' tolerance. FromXML re-expresses the stored lengths and tension between the unit settings passed
' in and the current config units, validates them, and reports the first failure through a
' message.
Imports System.Windows.Forms
Imports GarneLor
Imports ClassLibrary


<Serializable()> Public Class Adjust
    Inherits GarneLor.Adjust

#Region "õ¢"
    ''' <summary>
    ''' Holds almost all state of this class. Replacing it through the Adjustments property changes
    ''' what every delegating property below reads, including the four layout lists.
    ''' </summary>
    Private _Adjustments As New Adjustments
    ''' <summary>
    ''' Kept outside Adjustments, so swapping the Adjustments object leaves the standard belt list
    ''' untouched.
    ''' </summary>
    Private _StdBeltList As New List(Of StdBeltNames)
#End Region

#Region "±3Ü½Àó"
    ''' <summary>
    ''' ±3Ü½ÀóõV
    ''' </summary>
    Public Sub New()
        ' The four layout lists are created here, so a fresh instance returns empty lists from
        ' LayoutList, LayoutListW, LayoutListB and LayoutListF rather than whatever Adjustments
        ' starts with.
        With _Adjustments
            .LayoutList = New List(Of Layout)
            .LayoutListW = New List(Of Layout)
            .LayoutListB = New List(Of Layout)
            .LayoutListF = New List(Of Layout)
        End With
        ' NearlyStdBeltLength passes RecommendID to Main.Recommend.GetRecommend, so it has to be
        ' set to a real recommendation before that call. -1 is only the starting value.
        RecommendID = -1
        _Renew = False
    End Sub
#End Region

#Region "gèÝÓí½"
    Private _InputData As InputData
    Public Property InputData() As InputData
        Get
            Return _InputData
        End Get
        Set(ByVal Value As InputData)
            _InputData = Value
        End Set
    End Property
#End Region

#Region "±"
    ''' <summary>
    ''' Exposes LinearMove.FNo, so it reads through to whatever LinearMove object Adjustments
    ''' currently holds.
    ''' </summary>
    Public Overrides Property FLinearMove() As Integer
        Get
            Return _Adjustments.LinearMove.FNo
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.LinearMove.FNo = Value
        End Set
    End Property

    Public Overrides Property FRotationalMove() As Integer
        Get
            Return _Adjustments.RotationalMove.FNo
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.RotationalMove.FNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike FRotationalMove this is not an override. FromXML reads No to decide whether a zero or
    ''' negative rotational length is rejected.
    ''' </summary>
    Public Property RotationalMoveNo() As Integer
        Get
            Return _Adjustments.RotationalMove.No
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.RotationalMove.No = Value
        End Set
    End Property

    Public Property TargetLength() As Double
        Get
            Return _Adjustments.TargetLength
        End Get
        Set(ByVal Value As Double)
            _Adjustments.TargetLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by a field of this class rather than by Adjustments, unlike TargetLength and
    ''' FTargetLength, so it is unaffected when Adjustments is replaced.
    ''' </summary>
    Public Property WTargetLength() As Double
        Get
            Return _WTargetLength
        End Get
        Set(ByVal Value As Double)
            _WTargetLength = Value
        End Set
    End Property

    Public Property FTargetLength() As Double
        Get
            Return _Adjustments.FTargetLength
        End Get
        Set(ByVal Value As Double)
            _Adjustments.FTargetLength = Value
        End Set
    End Property

    Public Overrides Property CalcLength() As Double
        Get
            Return _Adjustments.CalcLength
        End Get
        Set(ByVal Value As Double)
            _Adjustments.CalcLength = Value
        End Set
    End Property

#Region "Å\¦"
    ''' <summary>
    ''' Å\¦
    ''' </summary>
    Public Property LayoutList() As List(Of Layout)
        Get
            Return _Adjustments.LayoutList
        End Get
        Set(ByVal Value As List(Of Layout))
            _Adjustments.LayoutList = Value
        End Set
    End Property
#End Region

#Region "WÅ\¦"
    ''' <summary>
    ''' WÅ\¦
    ''' </summary>
    Public Property LayoutListW() As List(Of Layout)
        Get
            Return _Adjustments.LayoutListW
        End Get
        Set(ByVal Value As List(Of Layout))
            _Adjustments.LayoutListW = Value
        End Set
    End Property
#End Region

#Region "Å\¦"
    ''' <summary>
    ''' Å\¦
    ''' </summary>
    Public Property LayoutListB() As List(Of Layout)
        Get
            Return _Adjustments.LayoutListB
        End Get
        Set(ByVal Value As List(Of Layout))
            _Adjustments.LayoutListB = Value
        End Set
    End Property
#End Region

#Region "Å\¦"
    ''' <summary>
    ''' Å\¦
    ''' </summary>
    Public Property LayoutListF() As List(Of Layout)
        Get
            Return _Adjustments.LayoutListF
        End Get
        Set(ByVal Value As List(Of Layout))
            _Adjustments.LayoutListF = Value
        End Set
    End Property
#End Region

    Public Property StdBeltList() As List(Of StdBeltNames)
        Get
            Return _StdBeltList
        End Get
        Set(ByVal Value As List(Of StdBeltNames))
            ' The old list is emptied before the reference is swapped, so any other code still
            ' holding that list object sees it with no entries.
            _StdBeltList.Clear()
            _StdBeltList = Value
        End Set
    End Property

    Public Property Adjustments() As Adjustments
        Get
            Return _Adjustments
        End Get
        Set(ByVal Value As Adjustments)
            _Adjustments = Value
        End Set
    End Property

    Public Overrides Property LinearMove() As GarneLor.LinearMove
        Get
            Return _Adjustments.LinearMove
        End Get
        Set(ByVal Value As GarneLor.LinearMove)
            _Adjustments.LinearMove = Value
        End Set
    End Property

    Public Overrides Property RotationalMove() As GarneLor.RotationalMove
        Get
            Return _Adjustments.RotationalMove
        End Get
        Set(ByVal Value As GarneLor.RotationalMove)
            _Adjustments.RotationalMove = Value
        End Set
    End Property

    ''' <summary>
    ''' ArmView and ArmViewB are stored on RotationalMove, not on Adjustments itself, so they follow
    ''' whichever RotationalMove is assigned.
    ''' </summary>
    Public Overrides Property ArmView() As Integer
        Get
            Return _Adjustments.RotationalMove.ArmView
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.RotationalMove.ArmView = Value
        End Set
    End Property

    Public Overrides Property ArmViewB() As Integer
        Get
            Return _Adjustments.RotationalMove.ArmViewB
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.RotationalMove.ArmViewB = Value
        End Set
    End Property

    Public Overrides Property SpringMove() As GarneLor.SpringMove
        Get
            Return _Adjustments.SpringMove
        End Get
        Set(ByVal Value As GarneLor.SpringMove)
            _Adjustments.SpringMove = Value
        End Set
    End Property

    Public Overrides Property MoveType() As Integer
        Get
            Return _Adjustments.MoveType
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.MoveType = Value
        End Set
    End Property

    Public Overrides Property FMoveType() As Integer
        Get
            Return _Adjustments.FMoveType
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.FMoveType = Value
        End Set
    End Property

    ''' <summary>
    ''' SpringChk lives on SpringMove, so assigning a new SpringMove also replaces this value.
    ''' </summary>
    Public Overrides Property SpringChk() As Integer
        Get
            Return _Adjustments.SpringMove.SpringChk
        End Get
        Set(ByVal Value As Integer)
            _Adjustments.SpringMove.SpringChk = Value
        End Set
    End Property
#End Region

#Region "W§û"
    ''' <summary>
    ''' WÐìêðnðàÁë
    ''' </summary>
    ''' <param name="BeltRecommend">¡Á·åªÌðn</param>
    ''' <remarks>½¬/1ô/2ô</remarks>
    Public Sub crtStdBeltList(ByVal BeltRecommend As BeltRecommend)
        ' Each SpecID from 1 to 19 picks one spec class, built from Main.VBelt.GetSpecs, and
        ' passes "1" as the third argument for IDs 6, 7 and 12 and "2" for the rest. With no Case
        ' Else, any other SpecID leaves StdBeltList as it was. For example, SpecID 6 uses Narrow
        ' with "1".
        Select Case BeltRecommend.SpecID
            Case 1
                StdBeltList = New Standard(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 2
                StdBeltList = New Red(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 3
                StdBeltList = New Sgc(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 4
                StdBeltList = New Sgi(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 5
                StdBeltList = New Sgu(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 6
                StdBeltList = New Narrow(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "1")
            Case 7
                StdBeltList = New MaxstarPower(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "1")
            Case 8
                StdBeltList = New MaxstarWedge(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 9
                StdBeltList = New SuperWedge2(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 10
                StdBeltList = New E_PowerCog(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 11
                StdBeltList = New Triplex(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 12
                StdBeltList = New NarrowCog(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "1")
            Case 13
                StdBeltList = New Supreme(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 14
                StdBeltList = New MaxstarPowerEpX(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 15
                StdBeltList = New MaxstarPowerRedPlus(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 16
                StdBeltList = New MaxstarPowerBluePlus(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 17
                StdBeltList = New E_PowerNotched(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 18
                StdBeltList = New E_PowerNX(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
            Case 19
                StdBeltList = New E_PowerWedge(Main.VBelt.GetSpecs).GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID, "2")
        End Select
    End Sub
#End Region

#Region "WÔ¨lÅ·åªÌð"
    ''' <summary>
    ''' WÔ¨lÅ·åªÌð
    ''' </summary>
    Public Function NearlyStdBeltLength() As StdBeltNames
        Dim Converge As Double
        ' The same tolerance is used by MatchStdBeltLength, so changing it shifts both searches.
        Converge = config.GetConverge_V()
        Dim _targetLength As Double
        _targetLength = Main.Recommend.GetRecommend(RecommendID).BeltLength
        Dim intCnt As Integer
        ' Walks from the last entry down and returns the first entry that is not longer than the
        ' target, or that lies within Converge of it. Example with lengths 1000, 1100, 1200 in
        ' that order and Converge 5: a target of 1198 returns 1200 (difference 2), a target of
        ' 1150 returns 1100, and a target of 900 matches nothing.
        For intCnt = StdBeltList.Count - 1 To 0 Step -1
            If _targetLength >= StdBeltList(intCnt).StdBeltLength _
                                            Or Math.Abs(StdBeltList(intCnt).StdBeltLength - _targetLength) < Converge Then
                Return StdBeltList(intCnt)
            End If
        Next
        ' When no entry matches, the loop leaves intCnt at -1 and the first entry is returned. An
        ' empty list also leaves intCnt at -1, and index 0 is then out of range, so the list needs
        ' at least one entry.
        If intCnt < 0 Then
            Return StdBeltList(0)
        End If
        '' Å·åªÌððoµÄs¤
        Return StdBeltList(intCnt)
    End Function
#End Region

#Region "Abv"
    ''' <summary>
    ''' AbvÚ
    ''' </summary>
    Public Function MatchStdBeltLength(ByVal wCalcLength As Double, ByVal wStdBeltList As List(Of StdBeltNames)) As StdBeltNames
        Dim Converge As Double
        Converge = config.GetConverge_V()
        ' Unlike NearlyStdBeltLength, only closeness within Converge counts. Scanning from the end
        ' means that when several entries are within tolerance, the one with the highest index
        ' wins.
        For intCnt As Integer = wStdBeltList.Count - 1 To 0 Step -1
            If Math.Abs(wCalcLength - wStdBeltList(intCnt).StdBeltLength) < Converge Then
                Return wStdBeltList(intCnt)
            End If
        Next
        ' No match is signalled by a new StdBeltNames whose StdBeltLength is 0, so callers test
        ' that length rather than checking for Nothing.
        Dim wStdBelt As New StdBeltNames
        wStdBelt.StdBeltLength = 0
        Return wStdBelt
    End Function
#End Region

#Region "³L±LbN"
    Public Function FromXML(ByVal UILength As String, ByVal UIForce As String) As Integer

        Dim wOldUILength As String
        Dim wOldUIForce As String
        wOldUILength = config.UILength
        wOldUIForce = config.UIForce
        ' The passed-in units are active only for the ToLength and ToTension calls below. The
        ' original units are restored before the values are converted back, so each stored value
        ' becomes FromLength in the old units applied to ToLength in the new units.
        config.UILength = UILength
        config.UIForce = UIForce

        ' X, Y and the Length fields keep the values computed under the passed-in units. Only the
        ' D* fields are recomputed afterwards.
        _Adjustments.RotationalMove.X = config.ToLength(_Adjustments.RotationalMove.DX)
        _Adjustments.RotationalMove.Y = config.ToLength(_Adjustments.RotationalMove.DY)
        _Adjustments.RotationalMove.Length = config.ToLength(_Adjustments.RotationalMove.DLength)
        _Adjustments.SpringMove.Length = config.ToLength(_Adjustments.SpringMove.DLength)
        _Adjustments.SpringMove.Tension = config.ToTension(_Adjustments.SpringMove.DTension)
        _Adjustments.TargetLength = config.ToLength(_Adjustments.TargetLength)
        config.UILength = wOldUILength
        config.UIForce = wOldUIForce
        ' _Message always names the XML path of the field being checked, so the message shown in
        ' the Catch block points at the first field that failed.
        Dim _IntValue As Decimal = 0
        Dim _Message As String = ""
        Try
            ' Each field is rewritten and its F* copy set before the next one is checked. On a
            ' failure, the fields checked earlier are already updated, while later D* fields keep
            ' their values from before this call.
            _Adjustments.RotationalMove.DX = config.FromLength(_Adjustments.RotationalMove.X)
            _IntValue = Truncate(_Adjustments.RotationalMove.DX, 2)
            _Message = "Adjustments/RotationalMove/X"
            ' The check runs on the value returned by Truncate with 2, not on the raw converted
            ' coordinate.
            If chkCoordinates(_IntValue) = False Then
                Throw New InvaildDataException
            Else
                _Adjustments.RotationalMove.FDX = _Adjustments.RotationalMove.DX
            End If
            _Adjustments.RotationalMove.DY = config.FromLength(_Adjustments.RotationalMove.Y)
            _IntValue = Truncate(_Adjustments.RotationalMove.DY, 2)
            _Message = "Adjustments/RotationalMove/Y"
            If chkCoordinates(_IntValue) = False Then
                Throw New InvaildDataException
            Else
                _Adjustments.RotationalMove.FDY = _Adjustments.RotationalMove.DY
            End If
            _Adjustments.RotationalMove.DLength = _
            config.FromLength(_Adjustments.RotationalMove.Length)
            _IntValue = Truncate(_Adjustments.RotationalMove.DLength, 2)
            _Message = "Adjustments/RotationalMove/Length"
            ' A zero or negative rotational length is rejected only when RotationalMove.No is
            ' nonzero. VB's And evaluates both sides.
            If _Adjustments.RotationalMove.No <> 0 And _
            _IntValue <= Decimal.Zero Then
                Throw New InvaildDataException
            Else
                _Adjustments.RotationalMove.FDLength = _Adjustments.RotationalMove.DLength
            End If
            _Adjustments.SpringMove.DLength = config.FromLength(_Adjustments.SpringMove.Length)
            _IntValue = Truncate(_Adjustments.SpringMove.DLength, 2)
            _Message = "Adjustments/SpringMove/Pivot"
            ' The spring pivot must be at least zero and no longer than the rotational length,
            ' both compared after Truncate with 2. For example, a rotational length of 100 with a
            ' pivot of 120 is rejected.
            If _IntValue < Decimal.Zero Or
                Truncate(_Adjustments.RotationalMove.DLength, 2) < _IntValue Then
                Throw New InvaildDataException
            Else
                ' Spring tension is converted back only when the pivot check passes. Target length
                ' is converted back here or in the Catch block.
                _Adjustments.SpringMove.FDLength = config.FromLength(_Adjustments.SpringMove.Length)
                _Adjustments.SpringMove.DTension = config.FromTension(_Adjustments.SpringMove.Tension)
                _Adjustments.SpringMove.FDTension = config.FromTension(_Adjustments.SpringMove.Tension)
                _Adjustments.TargetLength = config.FromLength(_Adjustments.TargetLength)

            End If
        Catch ex As InvaildDataException
            ' TargetLength was converted with ToLength before the Try, so it is converted back on
            ' failure too, keeping it in the same units as on success.
            _Adjustments.TargetLength = config.FromLength(_Adjustments.TargetLength)
            MeaageShow(My.Resources.ResourceMessage.MSG_009, _Message)
            ' -1 means a field failed validation and a message was already shown, and 0 means all
            ' checks passed. The caller does not need to show its own message.
            Return -1
        End Try
        Return 0
    End Function
#End Region
    ''' <summary>
    ''' Set to False by the constructor.
    ''' </summary>
    Private _Renew As Boolean
    Private _WTargetLength As Double
    Private _Flg As Boolean

End Class
