' Holds the list of V-belt candidate rows for one selection, with RecommendID marking the current
' row, a chosen form ID, two flags that stay True once set, and a message string. MakeRecommend
' filters the rows in place against pulley, speed, rpm and belt-count limits. When the input's
' FormID is 0, failing rows are dropped; otherwise a failure ends the method with
' NoAvailableBeltFixedException. SaveLayout and SetMaxInitTension write into the row at
' RecommendID. CheckRead copies saved coordinates onto matching rows, recomputes their lengths and
' restores the saved selection, and FlashLog renders the whole state as text.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ClassLibrary

''' <summary>
''' Marked Serializable, so the candidate list and the flag fields are part of its serialized state.
''' </summary>
<Serializable()> Public Class Recommend
    Inherits GarneLor.Recommend


    ''' <summary>
    ''' RecommendID indexes into this list, so removing or reordering rows changes which row is
    ''' current.
    ''' </summary>
    Private _BeltRecommendList As List(Of BeltRecommend)
    ''' <summary>
    ''' AllReset sets this to -1.
    ''' </summary>
    Private _FormID As Integer
    ''' <summary>
    ''' The property setter keeps a True value; InitFlgMinPulley writes the field directly and is
    ''' the way back to False.
    ''' </summary>
    Private _FlgMinPulley As Boolean = False
    ''' <summary>
    ''' Uses the same latch rule in its setter as _FlgMinPulley.
    ''' </summary>
    Private _FlgMinOutPulley As Boolean = False
    ''' <summary>
    ''' Starts as a single space rather than as an empty string.
    ''' </summary>
    Private _MinOutMsg As String = " "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The list is created up front so the count, add and lookup methods work before any list
        ' is assigned.
        Me._BeltRecommendList = New List(Of BeltRecommend)()
    End Sub

    Public Property BeltRecommendList() As List(Of BeltRecommend)
        Get
            ' Returns the live list, so callers that add or remove through it change this object's
            ' candidates.
            Return Me._BeltRecommendList
        End Get
        Set(ByVal value As List(Of BeltRecommend))
            Me._BeltRecommendList = value
        End Set
    End Property

    ''' <summary>
    ''' 選択形ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FormID() As Integer
        Get
            Return Me._FormID
        End Get
        Set(ByVal value As Integer)
            Me._FormID = value
        End Set
    End Property

    ''' <summary>
    ''' 縦通し設計による内プーリラジ選定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FlgMinPulley() As Boolean
        Get
            Return Me._FlgMinPulley
        End Get
        Set(ByVal value As Boolean)
            '一度Trueになったら保持
            If Me._FlgMinPulley = True Then
                ' Leaving here ignores every later assignment after the first True, so repeated
                ' writes from MakeRecommend act as a logical OR.
                Exit Property
            End If
            Me._FlgMinPulley = value
        End Set
    End Property

    ''' <summary>
    ''' 最小外プーリ系選定フラグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FlgMinOutPulley() As Boolean
        Get
            Return Me._FlgMinOutPulley
        End Get
        Set(ByVal value As Boolean)
            '一度Trueになったら保持
            If Me._FlgMinOutPulley = True Then
                ' After the first True, later False assignments have no effect.
                Exit Property
            End If
            Me._FlgMinOutPulley = value
        End Set
    End Property

    Public Property MinOutMsg() As String
        Get
            Return Me._MinOutMsg
        End Get
        Set(ByVal value As String)
            Me._MinOutMsg = value
        End Set
    End Property

    ''' <summary>
    ''' 計算用本数セット用プロパティー
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public WriteOnly Property CalcNum(ByVal Idx As Integer) As Double
        Set(value As Double)
            ' Declared Default, so recommend(i) = value reaches this setter. The row is read,
            ' CalcNum is changed on it and the row is stored back at the same index, so the change
            ' lands in the list whether BeltRecommend is a structure or a class. An Idx outside
            ' the list throws ArgumentOutOfRangeException.
            Dim beltRecommend As BeltRecommend = Me._BeltRecommendList(Idx)
            beltRecommend.CalcNum = value
            Me._BeltRecommendList(Idx) = beltRecommend
        End Set
    End Property

    ''' <summary>
    ''' 候補構造体のセット
    ''' </summary>
    ''' <param name="Recommend"></param>
    ''' <remarks></remarks>
    Public Sub AddList(Recommend As BeltRecommend)
        ' No duplicate check on SpecID and FormID is made; CheckRead later updates only the first
        ' matching row.
        _BeltRecommendList.Add(Recommend)
    End Sub

    ''' <summary>
    ''' 現在のベルト候補構造体の取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRecommend() As BeltRecommend
        ' Delegates to the indexed overload, so an out-of-range RecommendID such as -1 yields a
        ' default row instead of an exception.
        Return Me.GetRecommend(Me.RecommendID)
    End Function

    ''' <summary>
    ''' ベルト候補一覧より指定されたベルト候補構造体の取得
    ''' </summary>
    ''' <param name="Idx">指定配列番号</param>
    ''' <returns>ベルト候補構造体</returns>
    ''' <remarks></remarks>
    Public Function GetRecommend(Idx As Integer) As BeltRecommend
        Dim Recommend As New BeltRecommend
        ' With three rows, Idx 3 or -1 fails this test and returns the freshly created default
        ' row, which is never stored in the list.
        If Idx < 0 OrElse Idx > Me._BeltRecommendList.Count - 1 Then
            Return Recommend
        End If

        Return Me._BeltRecommendList(Idx)
    End Function

    ''' <summary>
    ''' ベルト候補一覧の件数取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCount() As Integer
        ' MakeRecommend uses this count after filtering to decide between returning and throwing.
        Return _BeltRecommendList.Count
    End Function

    ''' <summary>
    ''' ベルト候補構造体のセット
    ''' </summary>
    ''' <param name="wBeltRecommend">ベルト候補構造体</param>
    ''' <remarks></remarks>
    Public Sub SetRecommend(ByVal wBeltRecommend As BeltRecommend)
        ' Unlike GetRecommend, this writes straight through the list indexer, so RecommendID must
        ' already point at an existing row.
        _BeltRecommendList(Me.RecommendID) = wBeltRecommend
    End Sub

    ''' <summary>
    ''' ベルト候補一覧の情報をクリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        ' Only the rows are removed; RecommendID, FormID and the flags keep their values.
        _BeltRecommendList.Clear()
    End Sub

    ''' <summary>
    ''' すべての値を初期化する(選択行IDも-1に初期化される)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AllReset()
        ' The base reset runs first, then the form ID becomes -1; the candidate list and the flags
        ' are left as they are.
        MyBase.AllReset()
        Me._FormID = -1
    End Sub

    ''' <summary>
    ''' ベルト候補一覧の取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetList() As List(Of BeltRecommend)
        ' Same list instance as the BeltRecommendList property returns.
        Return _BeltRecommendList
    End Function


    ''' <summary>
    ''' 理論初張力の値設定
    ''' </summary>
    ''' <param name="val">値</param>
    ''' <remarks></remarks>
    Public Sub SetMaxInitTension(val As Double)
        ' The read goes through GetRecommend, which tolerates a bad index, but the write back
        ' indexes the list directly and needs RecommendID in range.
        Dim recommend As BeltRecommend = Me.GetRecommend()
        recommend.MaxInitTension = val
        Me._BeltRecommendList(Me.RecommendID) = recommend
    End Sub

    ''' <summary>
    ''' 縦通し設計による内プーリラジ選定
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitFlgMinPulley()
        ' Assigns the field, bypassing the setter's latch that would otherwise keep a True value.
        _FlgMinPulley = False
    End Sub

    ''' <summary>
    ''' レイアウト情報を一時保存領域から選択行に移送
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SaveLayout()

        '選択行情報をベルト候補一覧より取得
        Dim PutRecommend As BeltRecommend = Me._BeltRecommendList(Me.RecommendID)

        Dim Layout As Layout
        Dim LayoutB As Layout
        ' The loop runs over the current row's own layout count and reads Main.Adjust.LayoutList
        ' and LayoutListB at the same index, so both must hold at least that many entries.
        For lbIdx As Integer = 0 To PutRecommend.LayoutList.Count - 1
            Layout = Main.Adjust.LayoutList(lbIdx)
            LayoutB = Main.Adjust.LayoutListB(lbIdx)

            '軸情報比較（座標のみチェック）
            If LayoutB.Xcoord <> Layout.Xcoord Or LayoutB.Ycoord <> Layout.Ycoord Then
                ' Only a change in X or Y counts as a new layout: it clears Main.Result and marks
                ' the row for recalculation. A change in contact angle, span or center distance
                ' alone does not.
                Main.Result.ResetAll()
                PutRecommend.ReCalc = Reculc.Notdone
            End If

            ' The working entry takes the adjusted coordinates and derived values, and the merged
            ' entry becomes the row's layout at that index.
            LayoutB.Xcoord = Layout.Xcoord
            LayoutB.Ycoord = Layout.Ycoord
            LayoutB.ArcContact = Layout.ArcContact
            LayoutB.ContactAngle = Layout.ContactAngle
            LayoutB.SpanLen = Layout.SpanLen
            LayoutB.CenterDistance = Layout.CenterDistance

            PutRecommend.LayoutList(lbIdx) = LayoutB
        Next

        'ベルト長さのセット
        PutRecommend.CalcLength = Main.Adjust.CalcLength
        ' CalcLength and BeltLength both get the unrounded adjusted length here, whereas CheckRead
        ' stores a rounded BeltLength.
        PutRecommend.BeltLength = Main.Adjust.CalcLength

        'スパン長計算
        PutRecommend.SumSpanLength = Main.Calc.SumSpanLength(PutRecommend.LayoutList)
        ' SumSpanLength is computed from the layout list the loop just updated, so it must stay
        ' after the loop; the row is then written back at RecommendID.
        Me._BeltRecommendList(Me.RecommendID) = PutRecommend
    End Sub

    ''' <summary>
    ''' ベルト候補一覧作成
    ''' </summary>
    ''' <param name="Inputc">入力データ構造体</param>
    ''' <returns>ベルト候補選定データ件数</returns>
    ''' <remarks></remarks>
    Public Function MakeRecommend(Inputc As Input) As Integer
        ' Each row first passes pulley limit checks, then one of two rule sets chosen by
        ' AppConfig.UserType. The method returns how many rows remain. Rows removed before a throw
        ' stay removed, and the catch below rethrows with RetCode and the collected message. An
        ' emptied list raises NoAvailableBeltException instead.
        Dim RetCode As Integer
        Dim LoadTol As Double '負荷許容サービスファクター値
        Dim RetCnt As Integer
        Dim AvailibilityLimit As Double
        Dim MinimumLimit As Double
        Dim Message As String

        LoadTol = Main.VFact.GetLoadTolerance()
        ' Read once and used for every row. ResultList is looked up by this key while LayoutList
        ' is indexed at MinSeq - 1, so it is a 1-based position.
        Dim MinSeq As Integer = Inputc.GetMinPulleyNo()

        Message = String.Empty

        Dim NarrowFlg As Boolean = False
        Dim MaxstarPowerFlg As Boolean = False
        Dim MaxstarWEDGEFlg As Boolean = False
        AvailibilityLimit = 0.0
        ' A row needs a CalcMinNum of at least 0.1; for example, 0.05 is removed and 0.1 passes.
        MinimumLimit = 0.1
        RetCode = 0

        Try
            ' Iterates a snapshot so that rows can be removed from the live list inside the loop;
            ' removing from the enumerated list itself would throw InvalidOperationException. The
            ' pulley checks also receive this unfiltered snapshot.
            Dim wBeltRecommendList As New List(Of BeltRecommend)(Me._BeltRecommendList)
            For Each _BeltRecommend As BeltRecommend In wBeltRecommendList

                '■ベルト本数制限のための変数初期化
                NarrowFlg = False
                ' Reset for each row, so a flag from the previous candidate cannot leak into this
                ' row's removal test or into FlgMinPulley.
                MaxstarPowerFlg = False
                MaxstarWEDGEFlg = False

                ' A length of exactly 0.0 marks a row whose belt length was never computed.
                If _BeltRecommend.CalcLength = 0.0 Then
                    'ベルト長さ未算出の場合は一覧から除外
                    Me._BeltRecommendList.Remove(_BeltRecommend)
                    ' With FormID 0 the row is only dropped, and the Else branch is skipped for
                    ' it.
                    If Not 0.Equals(Inputc.FormID) Then
                        'エラーセット作成
                        Message = My.Resources.ResourceMessage.MSG_093
                        Throw New NoAvailableBeltFixedException
                    End If
                Else

                    '■1本あたり伝達動力
                    If _BeltRecommend.SpecID = E_BELT_TYPE.EPOWER_COG_R OrElse _
                       _BeltRecommend.SpecID = E_BELT_TYPE.EPOWER_COG_L OrElse _
                       _BeltRecommend.SpecID = E_BELT_TYPE.EPOWER_NX Then

                        ' E-POWER specs allow at most 20 belts, all others 50; for example, a
                        ' SelectNumber of 25 exceeds the E-POWER limit but not the limit of other
                        ' specs.
                        AvailibilityLimit = 20.0
                    Else

                        AvailibilityLimit = 50.0
                    End If

                    '最小内プーリ制限による除外チェック
                    NarrowFlg = Main.Calc.IsMinInnerPulley(_BeltRecommend.SpecID, _BeltRecommend.FormID, wBeltRecommendList, 1)

                    '外プーリ制限による除外チェック
                    If NarrowFlg = False Then
                        ' This check runs only if the first one passed, and the idler check only
                        ' if both passed, so at most one of the three flags ends up True.
                        MaxstarPowerFlg = Main.Calc.IsMinInnerPulley(_BeltRecommend.SpecID, _BeltRecommend.FormID, wBeltRecommendList, 2)

                        'オイルプーリ制限によるチェック
                        If MaxstarPowerFlg = False Then
                            ' From here on Inputc is a deep copy of Main.Input rather than the
                            ' argument, and the FormID and InputMode tests later in this and the
                            ' following iterations read that copy.
                            Inputc = GarneLor.DeepCopyHelper.DeepCopy(Of Input)(Main.Input)
                            ' The idler limit comes from the candidate's form data and is checked
                            ' against the layout of the copied input.
                            Dim OilMin As Double = Main.VBelt.GetForm(_BeltRecommend.SpecID, _BeltRecommend.FormID).MinIdlerPulley

                            Dim _LayoutList As List(Of Layout) = Inputc.GetLayoutList()
                            MaxstarWEDGEFlg = Main.Calc.IsMinIdlerPulley(OilMin, _LayoutList, 2)
                        End If
                    End If

                    '選定本数の上限値チェック
                    If "1".Equals(AppConfig.UserType) Then
                        ' Under user type "1", a non-zero FormID checks only the minimum belt
                        ' count; the pulley and capacity checks below apply when FormID is 0.
                        If Not 0.Equals(Inputc.FormID) Then
                            '■現場設計
                            '最小本数チェック
                            If _BeltRecommend.CalcMinNum < MinimumLimit Then
                                ' The row is removed before throwing, so the list stays filtered
                                ' when the exception leaves the method.
                                Me._BeltRecommendList.Remove(_BeltRecommend)

                                'エラーセット作成
                                Message = My.Resources.ResourceMessage.MSG_102
                                ' $1 is filled with 1 here, while the basic-design capacity check
                                ' fills it with the result key that failed.
                                Message = Message.Replace("$1", 1)
                                Throw New NoAvailableBeltFixedException
                            End If
                        Else
                            'プーリ制限に該当する場合は一覧から除外
                            If NarrowFlg = True OrElse MaxstarPowerFlg = True OrElse MaxstarWEDGEFlg = True Then
                                Me._BeltRecommendList.Remove(_BeltRecommend)
                                ' GoTo jumps past the FlgMinPulley update at the end of the row,
                                ' so the flags of removed rows never reach it.
                                GoTo Continue1    'NEXT
                            End If

                            '■最小本数チェック - 最小本数未達の場合は一覧から除外 
                            If _BeltRecommend.SpecID <> E_BELT_TYPE.EPOWER_COG_R AndAlso
                               _BeltRecommend.SpecID <> E_BELT_TYPE.EPOWER_COG_L AndAlso
                               _BeltRecommend.SpecID <> E_BELT_TYPE.EPOWER_NX Then
                                '最大能力
                                Dim SelectParam As New SelectCondBean
                                ' Non-E-POWER specs are tested per condition set against their
                                ' spec object and then for the minimum count. E-POWER specs skip
                                ' this and fall to the ElseIf count limits.
                                Dim _Conds As Conds
                                Dim _Results As Results
                                For Each _Conds In _BeltRecommend.CondList
                                    ' SelectParam is reused across condition sets; each field it
                                    ' uses is overwritten on every pass.
                                    SelectParam.SpecID = _BeltRecommend.SpecID
                                    SelectParam.FormID = _BeltRecommend.FormID
                                    If Inputc.InputMode = E_INPUT_MODE.POWER Then
                                        '回転数-伝動動力からの算出

                                        _Results = _Conds.ResultList(MinSeq)

                                        ' In power mode both Rpm and Load come from the result at
                                        ' MinSeq; in the other mode Rpm comes from MinSeq but Load
                                        ' comes from key 1.
                                        SelectParam.Rpm = _Results.Rpm
                                        _Results = _Conds.ResultList(MinSeq)

                                        SelectParam.Load = _Results.DesignPower
                                    Else
                                        '回転数-本数からの算出
                                        'V-Beltメニューでは回転数が1点なので、ここはいつも以下の処理を行う
                                        '伝動動力(kw)のセット
                                        _Results = _Conds.ResultList(MinSeq)
                                        SelectParam.Rpm = _Results.Rpm
                                        _Results = _Conds.ResultList(1)

                                        SelectParam.Load = _Results.DesignPower
                                    End If


                                    SelectParam.LoadTolerance = LoadTol
                                    ' Typed Object, so IsSelectCond is bound at run time on
                                    ' whichever object the Select builds; specs with no case fall
                                    ' back to Main.VBelt itself.
                                    Dim BeltSpecObj As Object
                                    Select Case _BeltRecommend.SpecID
                                        Case E_BELT_TYPE.STANDARD
                                            BeltSpecObj = New Standard(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.REDBAND
                                            BeltSpecObj = New Red(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.SUPERGOLD_C
                                            BeltSpecObj = New Sgc(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.SUPERGOLD_I
                                            BeltSpecObj = New Sgi(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.SUPERGOLD_U
                                            BeltSpecObj = New Sgu(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.NARROWSERIES
                                            BeltSpecObj = New Narrow(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.MAXSERIES_POWER, E_BELT_TYPE.SUPERHMEX_POWER
                                            BeltSpecObj = New MaxstarPower(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.MAXSERIES_WEDGE
                                            BeltSpecObj = New MaxstarWedge(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.SUPERWEDGE2
                                            BeltSpecObj = New SuperWedge2(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.EPOWER_COG_R, E_BELT_TYPE.EPOWER_COG_L
                                            BeltSpecObj = New E_PowerCog(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.TRIPLEX
                                            BeltSpecObj = New Triplex(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.NARROWSERIES_COG
                                            BeltSpecObj = New NarrowCog(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.TIMINGCOMET
                                            BeltSpecObj = New Supreme(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.EPOWER_NL, E_BELT_TYPE.EPOWER_NR
                                            BeltSpecObj = New E_PowerNotched(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.EPOWER_NX
                                            BeltSpecObj = New E_PowerNX(Main.VBelt.GetSpecs)
                                        Case E_BELT_TYPE.EPOWER_WEDGE
                                            BeltSpecObj = New E_PowerWedge(Main.VBelt.GetSpecs)
                                        Case Else
                                            BeltSpecObj = Main.VBelt
                                    End Select

                                    '6.4.1　選定条件Check(設計曲線や文字伝達の干渉CHECKなど)
                                    If Not BeltSpecObj.IsSelectCond(SelectParam) Then

                                        '最大能力が表の範囲外→除外
                                        Me._BeltRecommendList.Remove(_BeltRecommend)
                                        ' Leaving the condition loop with GoTo drops the row as
                                        ' soon as one condition set fails.
                                        GoTo Continue1    'NEXT
                                    End If
                                Next

                                ' Reached only if every condition set passed the IsSelectCond
                                ' check.
                                If _BeltRecommend.CalcMinNum < MinimumLimit Then
                                    '最小本数チェック-交点がない場合もNG
                                    Me._BeltRecommendList.Remove(_BeltRecommend)
                                    GoTo Continue1    'NEXT
                                End If

                            ElseIf _BeltRecommend.SelNum > AvailibilityLimit OrElse _BeltRecommend.CalcMinNum < MinimumLimit Then
                                ' E-POWER rows fail here on a SelNum above 20 or a CalcMinNum
                                ' below 0.1; for example, a SelNum of 21 or a CalcMinNum of 0.08
                                ' removes the row.
                                Me._BeltRecommendList.Remove(_BeltRecommend)
                                GoTo Continue1    'NEXT
                            End If
                        End If

                    Else
                        '★[基本設計]実動力による選定チェック
                        '   ※有効な範囲内の選定ベルトであるかを判断する

                        ' [1]液同士チェック   ;_BeltSpeedLimit
                        Dim BeltSpeedLimit As Double = Main.VBelt.BeltSpeedLimit(_BeltRecommend.SpecID, _BeltRecommend.FormID)
                        ' The speed limit, basic power table and minimum pulley are all looked up
                        ' for this row's own spec and form.
                        Dim wBasicPowTable As List(Of BasicPowerTable) = Main.VBelt.BasicPowerTable(_BeltRecommend.SpecID, _BeltRecommend.FormID) '基礎動力表
                        Dim MinPulley As Double = Main.VBelt.MinPulley(_BeltRecommend.SpecID, _BeltRecommend.FormID) '最小ベルト径のチェック

                        Dim basicBasicPowerTable As BasicPowerTable = wBasicPowTable.Item(0)
                        ' The rpm ceiling is the first table row's RpmLimit; an empty table makes
                        ' Item(0) throw ArgumentOutOfRangeException.
                        Dim HPmin As Integer = basicBasicPowerTable.RpmLimit  '最大値（最大運転値）
                        Dim ActualRpm As Double = 0.0

                        '■許容速度上限値チェック

                        If _BeltRecommend.MaxVelocity > BeltSpeedLimit Then
                            '速度上限値以上は一覧から除外
                            Me._BeltRecommendList.Remove(_BeltRecommend)
                            ' In basic design each check removes the row first, and only when
                            ' FormID is not 0 builds a message and throws.
                            If 0.Equals(Inputc.FormID) Then
                                GoTo Continue1    'NEXT
                            End If

                            'エラーセット作成
                            Message = My.Resources.ResourceMessage.MSG_097
                            If config.UILength = "1" Then
                                ' With UILength "1" the limit goes into the message unconverted;
                                ' otherwise it is converted by config.FromVelocity and truncated
                                ' to a whole number before formatting.
                                Message = Message.Replace("$1", BeltSpeedLimit).Replace("$2", config.Unit4)
                            Else
                                Message = Message.Replace("$1", Utils.Truncate(CDec(config.FromVelocity(BeltSpeedLimit)), 0).ToString("0")).Replace("$2", config.Unit4)
                            End If
                            Throw New NoAvailableBeltFixedException
                        End If

                        '■最小ベルト径上限値チェック-最小繰回し出力小プーリ位置での数値
                        If MinPulley > _BeltRecommend.LayoutList(MinSeq - 1).PulleyDia Then
                            '最小小プーリ径以下は一覧から除外
                            Me._BeltRecommendList.Remove(_BeltRecommend)
                            If 0.Equals(Inputc.FormID) Then
                                GoTo Continue1    'NEXT
                            End If

                            ' RetCode is set only for this pulley-diameter failure, so the
                            ' rethrown exception carries MinSeq here and 0 for every other
                            ' failure.
                            RetCode = MinSeq
                            'セットするエラーメッセージ
                            'MSG_100("最小繰回し出力小プーリ径（$1)は、最小小プーリ径（$2$3）以上
                            Message = My.Resources.ResourceMessage.MSG_100
                            If config.UILength = "1" Then
                                Message = Message.Replace("$1", MinSeq).Replace("$2", MinPulley).Replace("$3", config.Unit1)
                            Else
                                ' Taking the ceiling of the value times 100 and dividing by 100
                                ' rounds up to two decimals; for example, 12.341 becomes 12.35.
                                Message = Message.Replace("$1", MinSeq).Replace("$2", (Math.Ceiling(config.FromLength(MinPulley) * 100.0) / 100.0).ToString("0.00"))
                                Message = Message.Replace("$3", config.Unit1)
                            End If
                            Throw New NoAvailableBeltFixedException
                        End If

                        '■最大運転回転数上限値-最小繰回し出力小プーリ位置での数値
                        '最小繰回し出力小プーリ位置の最大運転数を取得
                        For Each _Conds As Conds In _BeltRecommend.CondList
                            ' Every condition set is checked at the MinSeq result; the first rpm
                            ' above the table ceiling ends the row.
                            ActualRpm = _Conds.ResultList(MinSeq).Rpm
                            If ActualRpm > HPmin Then
                                'HP最大値を超えた場合除外して終了
                                Me._BeltRecommendList.Remove(_BeltRecommend)
                                If Not 0.Equals(Inputc.FormID) Then
                                    'エラーセット作成
                                    Message = My.Resources.ResourceMessage.MSG_101
                                    Message = Message.Replace("$1", MinSeq).Replace("$2", HPmin)
                                    Throw New NoAvailableBeltFixedException
                                End If
                                ' Reached only with FormID 0, because the Throw above leaves the
                                ' method otherwise.
                                GoTo Continue1   '次の候補へ
                            End If
                        Next

                        '2.最小本数チェック
                        If _BeltRecommend.CalcMinNum < MinimumLimit Then

                            Me._BeltRecommendList.Remove(_BeltRecommend)
                            If 0.Equals(Inputc.FormID) Then
                                GoTo Continue1    'NEXT
                            End If

                            'エラーセット作成
                            Message = My.Resources.ResourceMessage.MSG_102
                            Message = Message.Replace("$1", 1)
                            Throw New NoAvailableBeltFixedException
                        End If

                        '3.最大能力チェック-実動力を選定時
                        For Each _Conds As Conds In _BeltRecommend.CondList
                            ' All result keys of all condition sets are scanned; the first
                            ' SelectNumber above the limit removes the row, and its key becomes $1
                            ' in the message.
                            For Each H_MaxNumber As Int32 In _Conds.ResultList.Keys
                                Dim _Results As Results = _Conds.ResultList.Item(H_MaxNumber)
                                If _Results.SelectNumber > AvailibilityLimit Then
                                    Me._BeltRecommendList.Remove(_BeltRecommend)
                                    If Not 0.Equals(Inputc.FormID) Then
                                        'エラーセット作成
                                        Message = My.Resources.ResourceMessage.MSG_102
                                        Message = Message.Replace("$1", H_MaxNumber)
                                        Throw New ClassLibrary.NoAvailableBeltFixedException
                                    End If
                                    GoTo Continue1   '次の候補へ
                                End If
                            Next
                        Next
                    End If
                    ' Because the setter latches True, FlgMinPulley ends True if any row that
                    ' reached this point had NarrowFlg set.
                    Me.FlgMinPulley = NarrowFlg
                End If
Continue1:
            Next

            ' Counted after filtering. NoAvailableBeltException is not the caught type, so it
            ' leaves the method as thrown.
            If Me.GetCount() < 1 Then
                'ベルトの候補が無い場合

                Throw New NoAvailableBeltException
            End If

            RetCnt = Me.GetCount()

        Catch ex As NoAvailableBeltFixedException
            ' Builds a new exception from the RetCode and Message gathered before the throw,
            ' replacing the original instance.
            Throw New NoAvailableBeltFixedException(RetCode, Message)

        End Try

        ' RetCnt is assigned only after the empty-list check, so a normal return is at least 1.
        Return RetCnt
    End Function

    ''' <summary>
    ''' 設計データ読込の候補空間チェック
    ''' </summary>
    ''' <param name="Recommend">ベルト選定候補</param>
    ''' <param name="RecommendRead">記録ベルト選定候補</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckRead(ByRef Recommend As Recommend, ByRef RecommendRead As Recommend) As Integer

        ' Works only on its two arguments, not on Me. For each saved row it finds the first
        ' current row with the same SpecID and FormID, copies the saved X and Y coordinates onto
        ' it, recomputes the length and writes it back. It returns 0 when a saved row matching
        ' RecommendRead's own SpecID and FormID was found; that row then becomes Recommend's
        ' RecommendID with the saved ReCalc flag. Otherwise it returns -1.
        Dim exist As Integer                'ベルト仕様が空間にあるか
        Dim Selected As BeltRecommend   ' ベルト候補
        Dim Readed As BeltRecommend     '候補空間
        Dim wLayout As Layout           ' 軸座標情報
        Dim wLayoutB As Layout          ' 軸座標情報（選択データ）
        Dim wBelt As BeltRecommend      ' ベルト候補
        ' Only SpecID and FormID are set on this bean, and both are overwritten for every row
        ' compared.
        Dim wVBeltBean As New VBeltBean
        exist = 0
        For idx As Integer = 0 To RecommendRead.GetCount() - 1
            Readed = RecommendRead.GetRecommend(idx)                     'ベルト候補一覧より読込データの取得
            For jdx As Integer = 0 To Recommend.GetCount() - 1
                Selected = Recommend.GetRecommend(jdx)  '選択データの取得

                wVBeltBean.SpecID = Selected.SpecID
                wVBeltBean.FormID = Selected.FormID
                If wVBeltBean.SpecID = Readed.SpecID And wVBeltBean.FormID = Readed.FormID Then
                    '軸座標のコピー（読込データ=>選択データ
                    For kdx As Integer = 0 To Readed.LayoutList.Count - 1
                        wLayout = Readed.LayoutList(kdx)
                        wLayoutB = Selected.LayoutList(kdx)
                        wLayoutB.Xcoord = wLayout.Xcoord
                        wLayoutB.Ycoord = wLayout.Ycoord
                        Selected.LayoutList(kdx) = wLayoutB
                    Next

                    'ベルト長さを再計算 
                    Dim wBeltLength As GarneLor.BeltLength = Main.Calc.CallCalcBelt(Selected.LayoutList, wVBeltBean)
                    Selected.CalcLength = wBeltLength.Length
                    ' CalcLength keeps the full value while BeltLength is rounded to two decimals
                    ' away from zero; for example, 1234.565 becomes 1234.57.
                    Selected.BeltLength = Convert.ToDouble(Utils.Round(CDec(wBeltLength.Length), 2, MidpointRounding.AwayFromZero))
                    'ベルト候補一覧に再セット
                    Recommend.BeltRecommendList(jdx) = Selected
                    ' Only the saved row matching the saved selection moves RecommendID; if
                    ' several saved rows qualify, the last one processed wins.
                    If Readed.SpecID = RecommendRead.SpecID And Readed.FormID = RecommendRead.FormID Then
                        Recommend.RecommendID = jdx
                        wBelt = Recommend.BeltRecommendList(jdx)        'ベルト再計算情報
                        wBelt.ReCalc = Readed.ReCalc                    '再計算フラグ
                        Recommend.BeltRecommendList(jdx) = wBelt
                        exist = 1
                    End If
                    ' Stops at the first match, so any later duplicate rows in Recommend are never
                    ' updated.
                    Exit For
                End If
            Next
        Next

        If exist = 0 Then Return -1
        Return 0

    End Function

#Region "ログ関係"

    ''' <summary>
    ''' ログ編集
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FlashLog() As String
        ' Writes the selected index, spec and form, then each candidate through
        ' FlashLog_BeltRecommend, between fixed start and end marker lines.
        Dim sbLog As New System.Text.StringBuilder
        Dim tab5 As String = "     "
        With sbLog
            .Append("Class Recommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)

            .Append("ベルト候補一覧選択行 RecommendID:").Append(Me.RecommendID.ToString).Append(vbCrLf)
            .Append("選択ベルト種別 SpecID:").Append(Me.SpecID.ToString).Append(vbCrLf)
            .Append("選択形 FormID:").Append(Me.FormID.ToString).Append(vbCrLf)

            .Append("ベルト候補構造体リスト BeltRecommendList:").Append(vbCrLf)
            For Each _BeltRecommend As BeltRecommend In Me._BeltRecommendList
                .Append(FlashLog_BeltRecommend(_BeltRecommend))
            Next

            .Append("Class Recommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return sbLog.ToString
    End Function

    ''' <summary>
    ''' ログ編集
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FlashLog_BeltRecommend(ByVal wBeltRecommend As BeltRecommend, Optional ByVal title As String = "") As String
        ' A non-empty title wraps the block in matching start and end lines.
        Dim sbLog As New System.Text.StringBuilder
        Dim tab5 As String = "     "
        Dim BeltRec As BeltRecommend
        With sbLog
            If title <> "" Then
                .Append(title & "処理中のBeltRecommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            End If
            .Append("ベルト候補構造体 BeltRecommend:").Append(vbCrLf)
            BeltRec = wBeltRecommend
            .Append("----->>").Append(vbCrLf)
            .Append("ベルト種別ID SpecId:").Append(BeltRec.SpecID.ToString).Append(vbCrLf)
            .Append("ベルト種別名 SpecName:").Append(BeltRec.SpecName.ToString).Append(vbCrLf)
            .Append("形ID FormID:").Append(BeltRec.FormID.ToString).Append(vbCrLf)
            .Append("形名 FormName:").Append(BeltRec.FormName.ToString).Append(vbCrLf)
            .Append("ベルト長さ BeltLength:").Append(BeltRec.BeltLength.ToString).Append(vbCrLf)
            .Append("計算ベルト長さ CalcLength:").Append(BeltRec.CalcLength.ToString).Append(vbCrLf)
            .Append("計算ベルト本数 CalcNum:").Append(BeltRec.CalcNum.ToString).Append(vbCrLf)
            .Append("選定ベルト本数 SelNum:").Append(BeltRec.SelNum.ToString).Append(vbCrLf)
            .Append("駆動プーリ径 DrivePully:").Append(BeltRec.DrivePully.ToString).Append(vbCrLf)
            .Append("最大ベルト速度 MaxVelocity:").Append(BeltRec.MaxVelocity.ToString).Append(vbCrLf)
            .Append("理論初張力 MaxInitTension:").Append(BeltRec.MaxInitTension.ToString).Append(vbCrLf)

            .Append("レイアウトリスト LayoutList:").Append(vbCrLf)
            For Each _Layout As Layout In BeltRec.LayoutList
                .Append(tab5).Append("----->>").Append(vbCrLf)
                .Append(tab5).Append("軸番号 No:").Append(_Layout.No.ToString).Append(vbCrLf)
                .Append(tab5).Append("X座標 Xcoord:").Append(_Layout.Xcoord.ToString).Append(vbCrLf)
                .Append(tab5).Append("Y座標 Ycoord:").Append(_Layout.Ycoord.ToString).Append(vbCrLf)
                .Append(tab5).Append("プーリ位置(0:内 1:外) InOut:").Append(_Layout.InOut.ToString).Append(vbCrLf)
                .Append(tab5).Append("プーリ径 PulleyDia:").Append(_Layout.PulleyDia.ToString).Append(vbCrLf)
                .Append(tab5).Append("ピッチ径 Pitch:").Append(_Layout.Pitch.ToString).Append(vbCrLf)
                .Append(tab5).Append("接触角度 ArcContact:").Append(_Layout.ArcContact.ToString).Append(vbCrLf)
                .Append(tab5).Append("接触角度(ラジアン) ContactAngle:").Append(_Layout.ContactAngle.ToString).Append(vbCrLf)
                .Append(tab5).Append("スパン長 SpanLen:").Append(_Layout.SpanLen.ToString).Append(vbCrLf)
                .Append(tab5).Append("軸間距離 CenterDistance:").Append(_Layout.CenterDistance.ToString).Append(vbCrLf)
                .Append(tab5).Append("<<-----").Append(vbCrLf)
            Next
            .Append("総スパン長 SumSpanLength:").Append(BeltRec.SumSpanLength.ToString).Append(vbCrLf)

            '伝動動力リスト
            .Append("伝動動力リスト CondList:").Append(vbCrLf)
            ' The condition list is formatted by Main.Result rather than here.
            .Append(Main.Result.FlashLog_CondList(BeltRec.CondList))

            If title <> "" Then
                .Append(title & "処理中のBeltRecommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
            End If
        End With
        Return sbLog.ToString
    End Function
#End Region
End Class
