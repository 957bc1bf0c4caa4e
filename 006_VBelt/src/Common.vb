' Holds one belt-calculation outcome and fills in its per-condition, per-shaft figures. CalcResult
' takes a recommendation in one of two ways: if it has no conditions yet, it runs the design study
' and tension calculation first; otherwise it reuses the conditions it already has. It then
' applies the selected tension mode to each condition and computes deflection, deflection loads,
' frequencies, pulley loads and the smallest safety factor for every shaft. That factor is kept in
' the inherited SafeFact and read later by ViewWarningMsg, so CalcResult has to run first for that
' check to match the current data. GetBeltSize rebuilds the standard belt list that SetBeltImage
' then matches against, and the FlashLog methods turn the state into text.
Imports ClassLibrary
Imports ClassLibrary.config
Imports ClassLibrary.Utils

''' <summary>
''' 計算結果
''' </summary>
''' <remarks></remarks>
<Serializable()> Public Class Result
    Inherits GarneLor.Result

    ''' <summary>
    ''' 型ID
    ''' </summary>
    ''' <remarks></remarks>
    Private _FormID As Integer

    ''' <summary>
    ''' 本数
    ''' </summary>
    ''' <remarks></remarks>
    Private _Number As Double

    ''' <summary>
    ''' 本数指定
    ''' </summary>
    ''' <remarks></remarks>
    Private _FNumber As Double

    ''' <summary>
    ''' 必要本数
    ''' </summary>
    ''' <remarks></remarks>
    Private _NeedNumber As Double

    ''' <summary>
    ''' ベルト寿命
    ''' </summary>
    ''' <remarks></remarks>
    Private _Life As Double

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' ResetAll is overridden below, so construction runs the base reset and then zeroes this
        ' class's own IDs and counts.
        ResetAll()
    End Sub

    ''' <summary>
    ''' 型ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FormID() As Integer
        Get
            Return _FormID
        End Get
        Set(ByVal value As Integer)
            _FormID = value
        End Set
    End Property

    ''' <summary>
    ''' 本数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Number() As Double
        Get
            Return _Number
        End Get
        Set(ByVal value As Double)
            _Number = value
        End Set
    End Property

    ''' <summary>
    ''' 本数指定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FNumber() As Double
        Get
            Return _FNumber
        End Get
        Set(ByVal value As Double)
            _FNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the need number.
    ''' </summary>
    ''' <value>The need number.</value>
    Public Property NeedNumber() As Double
        Get
            Return _NeedNumber
        End Get
        Set(ByVal value As Double)
            _NeedNumber = value
        End Set
    End Property

    ''' <summary>
    ''' ベルト寿命
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Life() As Double
        Get
            Return _Life
        End Get
        Set(ByVal value As Double)
            _Life = value
        End Set
    End Property

    ''' <summary>
    ''' 計算結果を返す
    ''' </summary>
    ''' <param name="BeltRecommend">Object Of BeltRecommend</param>
    ''' <returns>List of Conds</returns>
    ''' <remarks></remarks>
    Public Function CalcResult(ByVal BeltRecommend As BeltRecommend) As List(Of Conds)
        Dim ResultList As List(Of Layout)
        Dim calc As Calc
        Dim Number As Integer
        Dim VBeltBean As New VBeltBean
        Dim weight As Double
        Dim SafeFact2 As Double
        Dim recommendData As BeltRecommend
        Dim CondList As List(Of Conds)
        Dim CondListRet As List(Of Conds)
        Dim Conds As Conds
        Dim ResultDic As Dictionary(Of Integer, Results)
        Dim IdxI As Integer
        Dim Results As Results
        Dim ResultDic2 As Dictionary(Of Integer, Results)
        Dim Conds2 As Conds
        Dim IdxK As Integer
        Dim Results2 As Results
        Dim initialTension0 As Double

        ' Shaft keys in each ResultList map to this list at key - 1, so key 1 reads the first
        ' layout.
        ResultList = BeltRecommend.LayoutList
        calc = New Calc()
        calc.VBelt = Main.VBelt
        VBeltBean.SpecID = BeltRecommend.SpecID
        VBeltBean.FormID = BeltRecommend.FormID

        ' Spec and Form are looked up only to read ValueY, which every deflection-load call below
        ' takes.
        Dim Spec As Spec = Main.VBelt.GetSpecs().Item(VBeltBean.SpecID)
        Dim Form As Form = Spec.Forms.Item(VBeltBean.FormID)
        Dim ValueY As Double = Form.ValueY

        ' The belt weight for this spec and form feeds only the frequency calculations.
        weight = Main.VBelt.BeltWeight(VBeltBean)

        ' An empty CondList means the design study has not been run for this recommendation. It is
        ' computed here, each condition and each shaft result is stamped with the selected belt
        ' count SelNum, and then the tension step runs on the stamped data.
        If (BeltRecommend.CondList.Count <= 0) Then
            recommendData = calc.CalcDesignStudy(Main.Inputc, BeltRecommend)
            CondList = New List(Of Conds)
            For Each Conds In recommendData.CondList
                ' Each result dictionary is rebuilt in the same key order, so the stamped
                ' SelectNumber values stay under their original shaft keys.
                ResultDic = New Dictionary(Of Integer, Results)
                For Each IdxI In Conds.ResultList.Keys
                    Results = Conds.ResultList.Item(IdxI)
                    Results.SelectNumber = BeltRecommend.SelNum

                    ResultDic(IdxI) = Results
                Next
                Conds.ResultList = ResultDic
                Conds.SelectNumber = BeltRecommend.SelNum
                CondList.Add(Conds)
            Next

            ' The old list is emptied and then replaced by the new list, which holds the same
            ' Conds objects now stamped with SelNum.
            recommendData.CondList.Clear()
            recommendData.CondList = CondList
            recommendData.SelNum = BeltRecommend.SelNum

            ' The tension calculation runs only after the stamping, so it sees SelNum on every
            ' condition and shaft.
            recommendData = calc.CalcDesignTension(Main.Inputc, recommendData)
        Else
            ' A recommendation that already carries conditions skips the study and tension steps
            ' entirely.
            recommendData = BeltRecommend
        End If

        ' Number is the recommendation's SelNum and is used by every deflection-load and
        ' safety-factor call below.
        Number = recommendData.SelNum
        SafeFact2 = 0
        ' SafeFact holds the minimum safety factor, and 0 means no shaft has produced one yet, so
        ' it must be reset before the loop starts.
        SafeFact = 0

        ' MaxInitTension is handed to the recommendation holder before the loop; modes 0 and 2
        ' below also base their figures on it.
        Main.Recommend.SetMaxInitTension(recommendData.MaxInitTension)
        CondListRet = New List(Of Conds)

        For Each Conds2 In recommendData.CondList
            '初張力条件
            Select Case SelectTension
                ' Mode 0 zeroes InitialTension, and the figures below use the converted
                ' MaxInitTension instead.
                Case 0
                    InitialTension = 0

                Case 1
                    ' Mode 1 divides the user's InitialTension by 0.9 before the span tension
                    ' calculation, so 90 becomes 100.
                    Conds2 = calc.SpanTensionCalcWithout(recommendData, Conds2, InitialTension / 0.9, Main.Input.Rotation)

                Case 2
                    ' Mode 2 uses the spring number alone; InitialTension is zeroed and
                    ' MaxInitTension drives the figures below.
                    InitialTension = 0
                    Conds2 = calc.SpanTensionCalcWith(recommendData, Conds2, SpringNo)

                Case 3
                    ' Mode 3 uses the spring plus the scaled tension. CInt rounds to the nearest
                    ' integer with halves going to even, so 95 / 0.9 = 105.55… becomes 106. Any
                    ' mode other than 0 to 3 leaves Conds2 as it came.
                    Conds2 = calc.SpanTensionCalcWith(Conds2, SpringNo, CInt(InitialTension / 0.9))
            End Select

            ' Each condition gets a fresh dictionary, filled in the original key order.
            ResultDic2 = New Dictionary(Of Integer, Results)
            For Each IdxK In Conds2.ResultList.Keys
                Results2 = Conds2.ResultList.Item(IdxK)

                'たわみ量計算
                Results2.Deflection = calc.CalcDeflection(ResultList(IdxK - 1).SpanLen)

                ' Modes 0 and 2 base every load and frequency on ToCatalogVal(MaxInitTension),
                ' while modes 1 and 3 use InitialTension unconverted. Any other mode leaves all of
                ' these fields untouched.
                Select Case SelectTension
                    Case 0, 2
                        initialTension0 = ToCatalogVal(recommendData.MaxInitTension)

                        'DeflectionLoad0
                        Results2.DeflectionLoadMin = calc.CalcDeflectionLoadMin(initialTension0, ResultList(IdxK - 1).SpanLen, _
                                                                            recommendData.CalcLength, ValueY, Number)
                        'DeflectionLoad1
                        Results2.DeflectionLoadNew = calc.CalcDeflectionLoadNew(initialTension0, ResultList(IdxK - 1).SpanLen, _
                                                                            recommendData.CalcLength, ValueY, Number)
                        'DeflectionLoad2
                        Results2.DeflectionLoadRe = calc.CalcDeflectionLoadRe(initialTension0, ResultList(IdxK - 1).SpanLen, _
                                                                            recommendData.CalcLength, ValueY, Number)
                        'Frequency0
                        Results2.FrequencyMin = calc.CalcFrequencyMin(initialTension0, ResultList(IdxK - 1).SpanLen, weight)

                        'Frequency1
                        Results2.FrequencyNew = calc.CalcFrequencyNew(initialTension0, ResultList(IdxK - 1).SpanLen, weight)

                        'Frequency2
                        Results2.FrequencyRe = calc.CalcFrequencyRe(initialTension0, ResultList(IdxK - 1).SpanLen, weight)
                        ' Static load uses the condition's own SelectNumber, whereas the
                        ' deflection loads above use Number taken from SelNum.
                        Results2.PullyLoadStatic = calc.CalcStaticLoad(initialTension0, Conds2.SelectNumber, ResultList(IdxK - 1).ContactAngle)

                    Case 1, 3
                        Results2.DeflectionLoadMin = calc.CalcDeflectionLoadMin(InitialTension, ResultList(IdxK - 1).SpanLen, _
                                                                           recommendData.CalcLength, ValueY, Number)
                        Results2.DeflectionLoadNew = calc.CalcDeflectionLoadNew(InitialTension, ResultList(IdxK - 1).SpanLen, _
                                                                           recommendData.CalcLength, ValueY, Number)
                        Results2.DeflectionLoadRe = calc.CalcDeflectionLoadRe(InitialTension, ResultList(IdxK - 1).SpanLen, _
                                                                           recommendData.CalcLength, ValueY, Number)
                        Results2.FrequencyMin = calc.CalcFrequencyMin(InitialTension, ResultList(IdxK - 1).SpanLen, weight)
                        Results2.FrequencyNew = calc.CalcFrequencyNew(InitialTension, ResultList(IdxK - 1).SpanLen, weight)
                        Results2.FrequencyRe = calc.CalcFrequencyRe(InitialTension, ResultList(IdxK - 1).SpanLen, weight)
                        Results2.PullyLoadStatic = calc.CalcStaticLoad(InitialTension, Conds2.SelectNumber, ResultList(IdxK - 1).ContactAngle)

                End Select

                ' Dynamic load pairs each span tension with the previous shaft's span tension,
                ' wrapping round. With shafts 1, 2 and 3, shaft 1 pairs with 3, 2 with 1, and 3
                ' with 2. Last.Value is the last entry in enumeration order, and key IdxK - 1 has
                ' to exist for every shaft after the first.
                Dim _NowSpanTension As Double = 0.0
                If (IdxK = 1) Then
                    _NowSpanTension = Conds2.ResultList.Last.Value.SpanTension
                Else
                    _NowSpanTension = Conds2.ResultList.Item(IdxK - 1).SpanTension
                End If

                ' Both tensions pass through ToCatalogVal before the dynamic load is computed.
                Results2.PullyLoadDynamic = calc.CalcDynamicLoad(ToCatalogVal(Results2.SpanTension), _
                                                                 ToCatalogVal(_NowSpanTension), Conds2.SelectNumber, ResultList(IdxK - 1).ContactAngle)

                ' Shafts with zero transmitted power contribute no safety factor.
                If (Not (Results2.TransPower = 0)) Then

                    SafeFact2 = calc.CalcSafeFact(Results2.AKWBean.CorrAKW, Number, Results2.TransPower)
                    ' Keeps the smallest factor across every shaft of every condition, so 1.8, 1.4
                    ' and 1.6 give 1.4. If no shaft qualifies, SafeFact stays 0.
                    If ((SafeFact = 0) Or (SafeFact2 < SafeFact)) Then
                        SafeFact = SafeFact2
                    End If
                End If

                ' Add cannot meet a duplicate here, because the keys come from an existing
                ' dictionary.
                ResultDic2.Add(IdxK, Results2)
            Next
            Conds2.ResultList = ResultDic2
            CondListRet.Add(Conds2)
        Next

        ' The conditions come back in input order, each with its rebuilt shaft dictionary.
        Return CondListRet

    End Function

    ''' <summary>
    ''' ベルトサイズを返す
    ''' </summary>
    ''' <param name="BeltRecommend">Object Of BeltRecommend</param>
    ''' <returns>Bel tSize</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetBeltSize(ByVal BeltRecommend As BeltRecommend) As String

        Dim Spec As Object = Nothing
        Dim StdBeltsName As StdBeltNames
        ' Rebuilds Main.Adjust.StdBeltList for this recommendation; SetBeltImage later reads that
        ' list without rebuilding it.
        Main.Adjust.crtStdBeltList(BeltRecommend)
        StdBeltsName = Main.Adjust.MatchStdBeltLength(BeltRecommend.CalcLength, Main.Adjust.StdBeltList)

        ' A StdBeltLength of 0 means no standard belt matched CalcLength, and the resource message
        ' MSG_031 is returned in place of a name.
        If (StdBeltsName.StdBeltLength <> 0) Then
            Return StdBeltsName.StdBeltName
        Else
            Return My.Resources.ResourceMessage.MSG_031
        End If
    End Function

    ''' <summary>
    ''' ベルトイラストを設定
    ''' </summary>
    ''' <param name="BeltRecommend">Object Of BeltRecommend</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetBeltImage(ByVal BeltRecommend As BeltRecommend)

        Dim Spec As Object = Nothing
        Dim StdBeltsName As StdBeltNames

        ' SpecIDs 1 to 19 each map to their own class built from the shared spec set, and any
        ' other ID falls back to Main.VBelt. Spec is typed Object, so GetBeltImage below is bound
        ' at run time and must exist on whichever object is chosen.
        Select Case BeltRecommend.SpecID
            Case 1
                Spec = New Standard(Main.VBelt.GetSpecs())
                Exit Select

            Case 2
                Spec = New Red(Main.VBelt.GetSpecs())
                Exit Select

            Case 3
                Spec = New Sgc(Main.VBelt.GetSpecs())
                Exit Select

            Case 4
                Spec = New Sgi(Main.VBelt.GetSpecs())
                Exit Select

            Case 5
                Spec = New Sgu(Main.VBelt.GetSpecs())
                Exit Select

            Case 6
                Spec = New Narrow(Main.VBelt.GetSpecs())
                Exit Select

            Case 7
                Spec = New MaxstarPower(Main.VBelt.GetSpecs())
                Exit Select

            Case 8
                Spec = New MaxstarWedge(Main.VBelt.GetSpecs())
                Exit Select

            Case 9
                Spec = New SuperWedge2(Main.VBelt.GetSpecs())
                Exit Select

            Case 10
                Spec = New E_PowerCog(Main.VBelt.GetSpecs())
                Exit Select

            Case 11
                Spec = New Triplex(Main.VBelt.GetSpecs())
                Exit Select

            Case 12
                Spec = New NarrowCog(Main.VBelt.GetSpecs())
                Exit Select

            Case 13
                Spec = New Supreme(Main.VBelt.GetSpecs())
                Exit Select

            Case 14
                Spec = New MaxstarPowerEpX(Main.VBelt.GetSpecs())
                Exit Select

            Case 15
                Spec = New MaxstarPowerRedPlus(Main.VBelt.GetSpecs())
                Exit Select

            Case 16
                Spec = New MaxstarPowerBluePlus(Main.VBelt.GetSpecs())
                Exit Select

            Case 17
                Spec = New E_PowerNotched(Main.VBelt.GetSpecs())
                Exit Select

            Case 18
                Spec = New E_PowerNX(Main.VBelt.GetSpecs())
                Exit Select
            Case 19
                Spec = New E_PowerWedge(Main.VBelt.GetSpecs())
                Exit Select


            Case Else
                Spec = Main.VBelt
                Exit Select
        End Select


        ' Matches against the list as last built by crtStdBeltList, for example in GetBeltSize. A
        ' match appends one image name and keeps any earlier entries; no match clears the whole
        ' list.
        StdBeltsName = Main.Adjust.MatchStdBeltLength(BeltRecommend.CalcLength, Main.Adjust.StdBeltList)
        If (StdBeltsName.StdBeltLength <> 0) Then
            BeltFileName.Add(Spec.GetBeltImage())
        Else
            BeltFileName.Clear()
        End If

    End Sub

    ''' <summary>
    ''' WarningMessage
    ''' </summary>
    ''' <param name="conds">List of Conds</param>
    ''' <remarks></remarks>
    Public Sub ViewWarningMsg(Optional ByRef conds As List(Of Conds) = Nothing, Optional ByVal flag As Boolean = False)

        ' The list starts empty on every call, and flag suppresses only the user-type messages
        ' MSG_119 and MSG_061.
        WarningMessage.Clear()
        ' For OutUserType "" or "1", specs outside 1, 3, 4, 5 and spec 2 form 6 get MSG_119.
        ' Inside that set, only type "1" gets MSG_061. Any other user type gets MSG_061 whatever
        ' the spec.
        If ("".Equals(AppConfig.OutUserType) OrElse "1".Equals(AppConfig.OutUserType)) Then
            If Not flag Then
                If Not (Main.Result.SpecID = 1 OrElse Main.Result.SpecID = 3 OrElse Main.Result.SpecID = 4 OrElse Main.Result.SpecID = 5 OrElse (Main.Result.SpecID = 2 And Main.Result.FormID = 6)) Then
                    WarningMessage.Add(My.Resources.ResourceMessage.MSG_119)
                Else
                    If "1".Equals(AppConfig.OutUserType) Then
                        WarningMessage.Add(My.Resources.ResourceMessage.MSG_061)
                    End If
                End If
            End If
        Else
            If Not "".Equals(AppConfig.OutUserType) AndAlso Not "1".Equals(AppConfig.OutUserType) AndAlso Not flag Then
                WarningMessage.Add(My.Resources.ResourceMessage.MSG_061)
            End If
        End If

        ' SafeFact comes from the last CalcResult. When no shaft had transmitted power it is 0, so
        ' any positive Input.SF adds MSG_050.
        If SafeFact < Main.Input.SF Then
            WarningMessage.Add(My.Resources.ResourceMessage.MSG_050)
        End If

        Dim warning As String = ""
        ' The rear-angle check takes the current layout list and the fixed argument 130.
        warning = Main.Calc.WarningRearAngle(Main.Adjust.LayoutList, 130)
        WarningMessage = AddList(Of String)(WarningMessage, warning)

        'Start 第3号高速軸小プーリ警告対応（非固定） 2015/03/12
        warning = Main.Calc.WarningMinIdlerPulley(Main.Result.SpecID, Main.Result.FormID, Main.Adjust.LayoutList)
        WarningMessage = AddList(Of String)(WarningMessage, warning)
        'End 第3号高速軸小プーリ警告対応（非固定） 2015/03/12

        warning = Main.Calc.WarningNumberBelt(Main.Recommend.GetRecommend, Me.Number)
        ' From here on, the calls build on Main.Result.WarningMessage rather than
        ' Me.WarningMessage; the two are the same list only when this object is Main.Result.
        ' Me.Number is the belt count passed to the check.
        WarningMessage = AddList(Of String)(Main.Result.WarningMessage, warning)
        ' Belt speed is checked only when the caller passes conditions.
        If Not IsNothing(conds) Then
            warning = Main.Calc.WarningBeltSpeed(conds)
            WarningMessage = AddList(Of String)(Main.Result.WarningMessage, warning)
        End If

        ' When FlgMinPulley is set, MSG_053 is added and the method returns, so the inner-pulley
        ' check is skipped and these two paths add MSG_053 at most once.
        If Main.Recommend.FlgMinPulley Then
            WarningMessage = AddList(Of String)(Main.Result.WarningMessage, My.Resources.ResourceMessage.MSG_053)
            Return
        End If

        Dim list As List(Of BeltRecommend) = Main.Recommend.GetList
        If Main.Calc.IsMinInnerPulley(Main.Result.SpecID, Main.Result.FormID, list, 2) Then
            WarningMessage = AddList(Of String)(Main.Result.WarningMessage, My.Resources.ResourceMessage.MSG_053)
        End If

    End Sub

    ''' <summary>
    ''' Run before set condition
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ResetAll()
        ' The base fields are reset first, then this class's form ID and belt counts are zeroed.
        MyBase.ResetAll()

        _FormID = 0
        _Number = 0
        _FNumber = 0
        _NeedNumber = 0

    End Sub

    ''' <summary>
    ''' FlashLog
    ''' Result
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FlashLog() As String
        ' Builds a labelled dump of the selection fields, one per CRLF-ended line, between a start
        ' marker line and an end marker line.
        Dim log As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim tab As String = "     "
        With log
            .Append("Class Result >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            .Append("種類ID SpecID:").Append(Me.SpecID.ToString()).Append(vbCrLf)
            .Append("形ID ProfileID:").Append(Me.FormID.ToString()).Append(vbCrLf)
            .Append("本数指定 Number:").Append(Me.Number.ToString()).Append(vbCrLf)
            .Append("本数指定 FNumber:").Append(Me.FNumber.ToString()).Append(vbCrLf)
            .Append("張力条件 SelectTension:").Append(Me.SelectTension.ToString()).Append(vbCrLf)
            .Append("初張力 InitialTension:").Append(Me.InitialTension.ToString()).Append(vbCrLf)
            .Append("バネNo SpringNo:").Append(Me.SpringNo.ToString()).Append(vbCrLf)
            .Append("ベルトイラスト BeltFileName:").Append(vbCrLf)
            ' Each image name is wrapped in ----->> and <<----- lines indented by the five-space
            ' tab; a Nothing list prints only the heading.
            If Not BeltFileName Is Nothing Then
                Dim strBeltFileName As String
                For Each strBeltFileName In BeltFileName
                    .Append(tab).Append("----->>").Append(vbCrLf)
                    .Append(tab).Append(strBeltFileName).Append(vbCrLf)
                    .Append(tab).Append("<<-----").Append(vbCrLf)
                Next
            End If
            .Append("Class Result <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return log.ToString()
    End Function

    ''' <summary>
    ''' Flash Log Result -> CondList
    ''' </summary>
    ''' <param name="CondList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FlashLog_CondList(ByVal CondList As List(Of Conds)) As String
        ' CondList is enumerated directly, so it must not be Nothing. Each condition and each
        ' shaft is bracketed by marker lines, with shaft lines indented once and AKWBean lines
        ' twice.
        Dim log As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim tab As String = "     "
        With log
            .Append("CondList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            .Append("結果一覧データ CondList:").Append(vbCrLf)
            Dim oCond As Conds
            For Each oCond In CondList
                .Append("----->>").Append(vbCrLf)
                .Append("条件番号 Cond:").Append(oCond.Cond.ToString()).Append(vbCrLf)
                .Append("ベルト速度 Velocity:").Append(oCond.Velocity.ToString()).Append(vbCrLf)
                .Append("遠心張力 CentTension:").Append(oCond.CentTension.ToString()).Append(vbCrLf)
                .Append("理論初張力 InitTension:").Append(oCond.InitTension.ToString()).Append(vbCrLf)
                .Append("計算ベルト本数 CalcNumber:").Append(oCond.CalcNumber.ToString()).Append(vbCrLf)
                .Append("軸毎の結果一覧 ResultList:").Append(vbCrLf)
                Dim IdxI As Integer
                Dim results As Results
                For Each IdxI In oCond.ResultList.Keys
                    results = oCond.ResultList.Item(IdxI)

                    .Append(tab).Append("----->>").Append(vbCrLf)
                    .Append(tab).Append("軸番号 No:").Append(IdxI.ToString()).Append(vbCrLf)
                    .Append(tab).Append("プーリ回転数 Rpm:").Append(results.Rpm.ToString()).Append(vbCrLf)
                    .Append(tab).Append("伝動動力 TransPower:").Append(results.TransPower.ToString()).Append(vbCrLf)
                    .Append(tab).Append("設計動力 DesignPower:").Append(results.DesignPower.ToString()).Append(vbCrLf)
                    .Append(tab).Append("スパン張力 SpanTension:").Append(results.SpanTension.ToString()).Append(vbCrLf)
                    .Append(tab).Append("必要ベルト本数 NeedNumber:").Append(results.NeedNumber.ToString()).Append(vbCrLf)
                    .Append(tab).Append("選定ベルト本数 SelectNumber:").Append(results.SelectNumber.ToString()).Append(vbCrLf)
                    .Append(tab).Append("たわみ量 Deflection:").Append(results.Deflection.ToString()).Append(vbCrLf)
                    .Append(tab).Append("たわみ荷重(新品) DeflectionLoadNew:").Append(results.DeflectionLoadNew.ToString()).Append(vbCrLf)
                    .Append(tab).Append("たわみ荷重(張直し) DeflectionLoadRe:").Append(results.DeflectionLoadRe.ToString()).Append(vbCrLf)
                    .Append(tab).Append("たわみ荷重(最小) DeflectionLoadMin:").Append(results.DeflectionLoadMin.ToString()).Append(vbCrLf)
                    .Append(tab).Append("周波数(新品) FrequencyNew:").Append(results.FrequencyNew.ToString()).Append(vbCrLf)
                    .Append(tab).Append("周波数(張直し) FrequencyRe:").Append(results.FrequencyRe.ToString()).Append(vbCrLf)
                    .Append(tab).Append("周波数(最小) FrequencyMin:").Append(results.FrequencyMin.ToString()).Append(vbCrLf)
                    .Append(tab).Append("静的軸荷重 PullyLoadStatic:").Append(results.PullyLoadStatic.ToString()).Append(vbCrLf)
                    .Append(tab).Append("動的軸荷重 PullyLoadDynamic:").Append(results.PullyLoadDynamic.ToString()).Append(vbCrLf)
                    .Append(tab).Append("伝動容量Bean AKWBean:").Append(vbCrLf)

                    ' When AKWBean is Nothing, only its heading line is printed, with no fields
                    ' under it.
                    If Not results.AKWBean Is Nothing Then
                        .Append(tab).Append(tab).Append("----->>").Append(vbCrLf)
                        .Append(tab).Append(tab).Append("基準伝動容量 AKW:").Append(results.AKWBean.AKW.ToString()).Append(vbCrLf)
                        .Append(tab).Append(tab).Append("補正後伝動容量 CorrAKW:").Append(results.AKWBean.CorrAKW.ToString()).Append(vbCrLf)
                        .Append(tab).Append(tab).Append("接触角補正係数 ArcContactFact:").Append(results.AKWBean.ArcContactFact.ToString()).Append(vbCrLf)
                        .Append(tab).Append(tab).Append("回転比補正係数 KrFact:").Append(results.AKWBean.KrFact.ToString()).Append(vbCrLf)
                        .Append(tab).Append(tab).Append("回転比付加容量 Kr:").Append(results.AKWBean.Kr.ToString()).Append(vbCrLf)
                        .Append(tab).Append(tab).Append("長さ補正係数 LengthFact:").Append(results.AKWBean.LengthFact.ToString()).Append(vbCrLf)
                    End If

                    .Append(tab).Append("有効張力 ValidTension:").Append(results.ValidTension.ToString()).Append(vbCrLf)
                    .Append(tab).Append("張力 Tension:").Append(results.Tension.ToString()).Append(vbCrLf)
                    .Append(tab).Append("補正張力 CorrectionTension:").Append(results.CorrectionTension.ToString()).Append(vbCrLf)
                    .Append(tab).Append("張力比 TensionRate:").Append(results.TensionRate.ToString()).Append(vbCrLf)
                    .Append(tab).Append("許容張力比 PermitRate:").Append(results.PermitRate.ToString()).Append(vbCrLf)
                    .Append(tab).Append("<<-----").Append(vbCrLf)
                Next

                .Append("<<-----").Append(vbCrLf)
            Next
            .Append("CondList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return log.ToString()
    End Function
End Class

''' <summary>
''' Service-factor record whose base factors start at zero and whose data holder starts with an
''' empty environment list and four idler-count entries.
''' </summary>
Public Class ServiceFactor
    Inherits GarneLor.ServiceFactor

    ''' <summary>
    ''' Created together with the object, so the constructor body can fill its lists straight away.
    ''' </summary>
    Private _ServiceFactorData As ServiceFactorData = New ServiceFactorData()

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        _ServiceFactorData.UseEnvironments = New List(Of Integer)
        _ServiceFactorData.NumberOfIdlers = New List(Of GarneLor.NumberOfIdlers)
        Me.TotalSF = 0
        Me.Application = 0
        Me.DrivingUnit = 0
        Me.RunningTime = 0
        Me.SpeedRatio = 0

        _ServiceFactorData.UseEnvironments.Clear()

        ' Adds four idler slots with Idx 1 to 4 and count 0, so the list always starts with four
        ' entries.
        For CntI As Integer = 1 To 4
            Dim wNumberOfIdlers As GarneLor.NumberOfIdlers = New GarneLor.NumberOfIdlers()
            wNumberOfIdlers.Idx = CntI
            wNumberOfIdlers.Num = 0
            _ServiceFactorData.NumberOfIdlers.Add(wNumberOfIdlers)
        Next
    End Sub

    ''' <summary>
    ''' 使用環境選択肢
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Property UseEnvironments() As List(Of Integer)
        Get
            ' Overloads with the same signature hides the base property. Code holding a
            ' GarneLor.ServiceFactor reference reaches the base member, not this list.
            Return _ServiceFactorData.UseEnvironments
        End Get
        Set(ByVal value As List(Of Integer))
            _ServiceFactorData.UseEnvironments = value
        End Set
    End Property

End Class
