' Holds the V-belt design input: scalar settings in an InputData record, a 1-based pulley layout
' list capped at 20, and drive and load lists inherited from GarneLor.Input. CalcInput runs the
' recommendation. SetBeltRecommend and SetFormInfo expand the spec and form settings into
' candidates. For each candidate, Main.Inputc is rebuilt from Main.Input and CalcData fills it
' with converted lengths, pitches and per-pulley powers. Main.Calc then derives belt length,
' design study and tension. CalcData and CalcDrLoad read pitches through the shared Main.Inputc,
' so layouts are filled before powers. FromXML converts and checks loaded layouts, and FlashLog
' dumps the state as text.
Imports System.Text
Imports ClassLibrary

<Serializable()> _
Public Class Input
    Inherits GarneLor.Input

#Region " 定数 "
#End Region

#Region " 変数 "
    ''' <summary>
    ''' Backing record for AreaID, SpecID, FormID, Rotation, SF, PowerUnit and InputMode, whose
    ''' accessors read and write it directly without validation.
    ''' </summary>
    Private _InputData As InputData

    ''' <summary>
    ''' Pulley layouts in pulley order, so entry k-1 is pulley k; AddLayout stops at 20 entries,
    ''' while UpdateLayoutList can swap in a whole list.
    ''' </summary>
    Private _LayoutList As New List(Of Layout)
    ''' <summary>
    ''' Spec and form of the candidate being evaluated, set by CalcInput before each CalcData call;
    ''' CalcData recomputes pitches only when at least one of them is nonzero.
    ''' </summary>
    Private _SelSpecID As Integer
    Private _SelFormID As Integer
#End Region

#Region " プロパティー "
    ' 入力データ
    Public ReadOnly Property InputData() As InputData
        Get
            Return Me._InputData
        End Get
    End Property
    ' 地域ID
    Public Property AreaID() As Integer
        Get
            Return Me._InputData.AreaID
        End Get
        Set(ByVal value As Integer)
            Me._InputData.AreaID = value
        End Set
    End Property
    ' 種類ID
    Public Overrides Property SpecID() As Integer
        Get
            Return Me._InputData.SpecID
        End Get
        Set(ByVal value As Integer)
            Me._InputData.SpecID = value
        End Set
    End Property
    ' 形ID
    Public Property FormID() As Integer
        Get
            Return Me._InputData.FormID
        End Get
        Set(ByVal value As Integer)
            Me._InputData.FormID = value
        End Set
    End Property
    '' 種類ID(数値) 「形」コンボボックスで選択された値（逐次計算用）
    Public Property SelSpecID() As Integer
        Get
            Return Me._SelSpecID
        End Get
        Set(ByVal value As Integer)
            Me._SelSpecID = value
        End Set
    End Property
    '' 形ID(数値)  「形」コンボボックスで選択された値（逐次計算用）
    Public Property SelFormID() As Integer
        Get
            Return Me._SelFormID
        End Get
        Set(ByVal value As Integer)
            Me._SelFormID = value
        End Set
    End Property
    ' 回転方向
    Public Overrides Property Rotation() As Integer
        Get
            Return Me._InputData.Rotation
        End Get
        Set(ByVal value As Integer)
            Me._InputData.Rotation = value
        End Set
    End Property
    ' 過負荷係数
    Public Property SF() As Double
        Get
            Return Me._InputData.SF
        End Get
        Set(ByVal value As Double)
            Me._InputData.SF = value
        End Set
    End Property
    ''' <summary>
    ''' The setter also mirrors the unit code as text into the shared config.Power setting; per the
    ''' log labels, codes 1 to 4 are power units and 5 to 8 torque units.
    ''' </summary>
    Public Overrides Property PowerUnit() As Integer
        Get
            Return Me._InputData.PowerUnit
        End Get
        Set(ByVal value As Integer)
            Me._InputData.PowerUnit = value
            config.Power = value.ToString
        End Set
    End Property
    ' 負荷入力種別
    Public Overrides Property InputMode() As Double
        Get
            Return Me._InputData.InputMode
        End Get
        Set(ByVal value As Double)
            Me._InputData.InputMode = value
        End Set
    End Property
#End Region

#Region " メソッド "
    ''' <summary>
    ''' レイアウト情報の追加
    ''' </summary>
    ''' <param name="Layout"></param>
    ''' <remarks></remarks>
    Public Sub AddLayout(ByVal Layout As Layout)
        ' Layouts past the 20th are dropped silently, which stays below the 22 usable slots of the
        ' 1-based arrays in LCCalc.
        If Me._LayoutList.Count < 20 Then
            Me._LayoutList.Add(Layout)
        End If
    End Sub


    ''' <summary>
    ''' ピッチの更新
    ''' </summary>
    ''' <param name="SpecID"></param>
    ''' <param name="FormID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdatePitch(ByVal SpecID As Integer, ByVal FormID As Integer) As List(Of Layout)
        ' Recomputes each stored layout's pitch from its diameter and InOut for the given spec and
        ' form, and returns the layouts in order in a new list without reassigning the instance's
        ' own list.
        Dim LayoutList As List(Of Layout) = New List(Of Layout)

        Dim Layout As Layout
        For Each Layout In Me.GetLayoutList()
            Layout.Pitch = Main.Calc.CalcPitch(Layout.PulleyDia, Layout.InOut, SpecID, FormID)
            LayoutList.Add(Layout)
        Next
        Return LayoutList
    End Function

    ''' <summary>
    ''' レイアウト情報クリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ClearLayout()
        Me._LayoutList.Clear()
    End Sub

    ''' <summary>
    ''' レイアウト件数の取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetLayoutCount() As Integer
        Return Me._LayoutList.Count
    End Function

    ''' <summary>
    ''' レイアウト情報の取得
    ''' </summary>
    ''' <param name="No"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLayout(ByVal No As Integer) As Layout
        ' No is 1-based; 0, negatives and numbers past the count return Nothing instead of
        ' throwing. Example: with 3 layouts, GetLayout(3) gives entry 2 and GetLayout(4) gives
        ' Nothing.
        If No <= 0 Or Me._LayoutList.Count < No Then
            Return Nothing
        End If
        Return Me._LayoutList(No - 1)
    End Function

    ''' <summary>
    ''' レイアウトリストの取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLayoutList() As List(Of Layout)
        Return Me._LayoutList
    End Function

    ''' <summary>
    ''' レイアウトリストの更新(一部)
    ''' </summary>
    ''' <param name="No"></param>
    ''' <param name="Layout"></param>
    ''' <remarks></remarks>
    Public Sub UpdateLayoutList(ByVal No As Integer, ByVal Layout As Layout)
        ' No is 1-based and not range-checked here, so a value outside 1 to the count throws
        ' ArgumentOutOfRangeException from the list.
        Me._LayoutList(No - 1) = Layout
    End Sub

    ''' <summary>
    ''' レイアウトリストの更新(全部)
    ''' </summary>
    ''' <param name="LayoutList"></param>
    ''' <remarks></remarks>
    Public Sub UpdateLayoutList(ByVal LayoutList As List(Of Layout))
        ' Adopts the given list object itself, so later changes through either reference are
        ' shared, and the 20-entry cap of AddLayout is not applied.
        Me._LayoutList = LayoutList
    End Sub


    ''' <summary>
    ''' 伝動能力の取得(出力用)
    ''' </summary>
    ''' <param name="Cond">本数</param>
    ''' <param name="No">プーリー番号</param>
    ''' <returns>伝動能力</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetTransPower(ByVal Cond As Integer, ByVal No As Integer) As Double
        ' Cond picks the drive and No the pulley, both 1-based and at least 1; a position past the
        ' end falls through to Return Nothing, which gives 0.0 for a Double.
        If Cond <= MyBase.GetDriveList.Count Then
            If No - 1 < MyBase.GetDriveList(Cond - 1).TransPowerList.Count Then
                Dim TransPower As Double = MyBase.GetDriveList(Cond - 1).TransPowerList(No - 1)
                Return TransPower
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' C本数における駆動負荷の計算.
    ''' </summary>
    ''' <param name="Cond"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcDrLoad(ByVal Cond As Integer) As Double

        ' Sums the values of pulleys 2 onward of drive Cond to get what pulley 1 must supply.
        ' Power units (codes 1 to 4) are added directly. For torque units, each value is turned
        ' into power at that pulley's own speed, and the total is converted back at the drive
        ' speed, since torques at different speeds do not add.
        Dim Drive As GarneLor.Drive = MyBase.GetDriveList()(Cond - 1)
        Dim Rpm As Double = Drive.Rpm
        Dim DrLoad As Double = 0

        Dim i As Integer
        For i = 1 To Drive.TransPowerList.Count - 1
            Dim TransPower As Double = Drive.TransPowerList(i)
            Select Case PowerUnit
                Case 1 To 4
                    DrLoad += TransPower
                Case Else
                    Dim TransRpm As Double
                    ' Speed scales inversely with pitch: with Rpm 1000, pulley 1 pitch 100 and
                    ' this pulley's pitch 50, TransRpm is 1000 * 100 / 50 = 2000.
                    TransRpm = Rpm * (Main.Inputc.GetLayout(1).Pitch / Main.Inputc.GetLayout(i + 1).Pitch)
                    ' Double division by a zero pitch does not throw; such pulleys, and a zero
                    ' drive speed, simply add nothing.
                    If Rpm <> 0 AndAlso Main.Inputc.GetLayout(i + 1).Pitch <> 0 Then
                        DrLoad += config.ToPower(TransPower, TransRpm)
                    End If
            End Select
        Next

        Select Case PowerUnit
            Case 1 To 4
            Case Else
                ' Applies config.FromPower at the drive speed, the reverse of the per-pulley
                ' ToPower step, so the result is in the inputs' unit.
                DrLoad = config.FromPower(DrLoad, Rpm)
        End Select

        Return DrLoad

    End Function

    ''' <summary>
    ''' 伝動能力チェック
    ''' </summary>
    ''' <param name="No">のプーリ</param>
    ''' <returns>伝動能力が0であればTrue そうでなければFalseを返す</returns>
    ''' <remarks></remarks>
    Public Function IsTransPower0(ByVal No As Integer) As Boolean
        ' True only when pulley No is zero in every drive, and also when there are no drives; No
        ' is 1-based.
        For Each Drive As GarneLor.Drive In MyBase.GetDriveList()
            If Drive.TransPowerList(No - 1) <> 0 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' 負荷を与えるプーリか否かを返す
    ''' </summary>
    ''' <param name="No"></param>
    ''' <returns>0=負荷を与えないプーリ 1=負荷を与えるプーリー</returns>
    ''' <remarks>
    ''' 0=負荷を与えないプーリ
    ''' 1=負荷を与えるプーリー
    ''' </remarks>
    Public Overrides Function GetLoadChk(ByVal No As Integer) As Integer
        ' Returns the flag of the first load with matching No; with no match, Return Nothing gives
        ' 0, the same as a pulley that applies no load.
        For Each Load As GarneLor.Load In MyBase.GetLoadList()
            If Load.No = No Then
                Return Load.LoadChk
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' 最小PD値がのプーリを返す
    ''' </summary>
    ''' <returns>最小PD値がのプーリ</returns>
    ''' <remarks></remarks>
    Public Function GetMinPulleyNo() As Integer

        ' Pulley 1 is the starting candidate whatever the filters say, so it wins unless a
        ' qualifying pulley is strictly smaller; ties keep the earlier pulley.
        Dim MinPDPulleyNo As Integer = 1
        Dim MinPD As Double = Me.GetLayout(1).PulleyDia
        For Each Layout As Layout In Me._LayoutList
            '★内外掛をカウントしない不具合対応 Vntx0660A(2) 013(2)
            If Layout.InOut = 1 Then
                Continue For
            End If
            ' In motor-load mode only loaded pulleys count; otherwise only pulleys nonzero in some
            ' drive count. Example: diameters 100, 80 (outside) and 60 (qualifying) return pulley
            ' 3.
            If Me.InputMode = 1 Then
                If Me.GetLoadChk(Layout.No) = 0 Then
                    Continue For
                End If
            Else
                If Me.IsTransPower0(Layout.No) Then
                    Continue For
                End If
            End If

            If Layout.PulleyDia < MinPD Then
                MinPD = Layout.PulleyDia
                MinPDPulleyNo = Layout.No
            End If

        Next

        Return MinPDPulleyNo

    End Function

    ''' <summary>
    ''' 入力データの計算ロジック
    ''' </summary>
    ''' <param name="Input"></param>
    ''' <param name="Inputc"></param>
    ''' <remarks></remarks>
    Public Sub CalcData(ByVal Input As Input, ByRef Inputc As Input)

        ' Layouts are rebuilt before drive values because CalcDrLoad reads pitches through
        ' Main.Inputc, which CalcInput passes in as Inputc; its drive list must already hold at
        ' least as many drives as Input.
        Inputc.ClearLayout()

        ' レイアウト情報の算出
        For i As Integer = 1 To Input.GetLayoutCount()
            Dim Layout As Layout = Me.GetLayout(i)
            ' All length fields go through config.ToLength, and the diameter is converted before
            ' CalcPitch so the pitch follows from the converted value.
            Layout.Xcoord = config.ToLength(Layout.Xcoord)
            Layout.Ycoord = config.ToLength(Layout.Ycoord)
            Layout.SpanLen = config.ToLength(Layout.SpanLen)
            Layout.CenterDistance = config.ToLength(Layout.CenterDistance)

            Layout.PulleyDia = config.ToLength(Layout.PulleyDia)
            ' With neither a candidate spec nor a candidate form set, the layout keeps the pitch
            ' it already had.
            If SelSpecID <> 0 Or SelFormID <> 0 Then
                Layout.Pitch = Main.Calc.CalcPitch(Layout.PulleyDia, Layout.InOut, SelSpecID, SelFormID)
            End If

            Inputc.AddLayout(Layout)
        Next

        Dim DriveList As List(Of GarneLor.Drive) = Inputc.GetDriveList()
        For i As Integer = 1 To Input.GetDriveCount()
            Dim InputDrive As GarneLor.Drive = Input.GetDrive(i)
            Dim InputcDrive As GarneLor.Drive = DriveList(i - 1)

            Dim DrPower As Double = 0
            InputcDrive.Cond = InputDrive.Cond
            InputcDrive.Rpm = InputDrive.Rpm
            InputcDrive.Rate = InputDrive.Rate
            InputcDrive.Velocity = InputDrive.Velocity
            ' 速比、伝動能力の算出
            For j As Integer = 0 To InputDrive.TransPowerList.Count - 1

                ' Index j is pulley j+1; pulley 1's value is derived by CalcDrLoad from the other
                ' pulleys, and the others use their entries.
                If j = 0 Then
                    DrPower = CalcDrLoad(i)
                Else
                    DrPower = InputDrive.TransPowerList(j)
                End If

                ' InputMode 0 (actual load) compares equal to False, so that value takes this
                ' branch and any other value takes the motor-load branch.
                If Input.InputMode = False Then
                    ' 駆動入力
                    If Inputc.GetLayout(j + 1).Pitch > 0 Then
                        ' 速比の算出
                        Dim TransRpm As Double = Main.Calc.CalcRpm(InputDrive.Rpm, Inputc.GetLayout(j + 1).Pitch, Inputc.GetLayout(1).Pitch)
                        ' 伝動能力の算出
                        InputcDrive.TransPowerList(j) = config.ToPower(DrPower, TransRpm)
                    Else
                        ' A pulley without a positive pitch gets 0 because its speed cannot be
                        ' derived; otherwise its value is converted at the speed CalcRpm gives
                        ' from the drive speed and the pitches of this pulley and pulley 1.
                        InputcDrive.TransPowerList(j) = 0
                    End If
                Else
                    ' モータ負荷入力
                    If Input.GetLoadChk(j + 1) = 1 Then
                        ' 速比の算出
                        If Inputc.GetLayout(j + 1).Pitch > 0 Then
                            ' 伝動能力の算出
                            InputcDrive.TransPowerList(j) = config.ToPower(InputDrive.TransPowerList(0), InputDrive.Rpm)
                        Else
                            ' In motor-load mode, every loaded pulley with a positive pitch
                            ' receives pulley 1's entered value converted at the drive speed, not
                            ' its own entry.
                            InputcDrive.TransPowerList(j) = 0
                        End If
                    Else
                        InputcDrive.TransPowerList(j) = 0
                    End If
                End If

            Next
            DriveList(i - 1) = InputcDrive

        Next

    End Sub

    ''' <summary>
    ''' 入力画面から呼び出される計算メソッド
    ''' </summary>
    ''' <remarks></remarks>
    Public Function CalcInput() As List(Of BeltRecommend)

        '入力パラメータの補間
        Dim BeltRecommendList As New List(Of BeltRecommend)
        Dim BeltRecommendList2 As New List(Of BeltRecommend)
        BeltRecommendList = SetBeltRecommend()

        For Each BeltRecommend As BeltRecommend In BeltRecommendList
            Dim VBeltBean As New VBeltBean

            VBeltBean.SpecID = BeltRecommend.SpecID
            VBeltBean.FormID = BeltRecommend.FormID
            Me.SelSpecID = VBeltBean.SpecID
            Me.SelFormID = VBeltBean.FormID

            ' Main.Inputc is rebuilt from Main.Input through DeepCopyHelper for every candidate,
            ' and CalcData then overwrites its layouts and drive values for that candidate.
            Main.Inputc = GarneLor.DeepCopyHelper.DeepCopy(Main.Input)
            Me.CalcData(Main.Input, Main.Inputc)

            ' ベルト長計算
            Dim BeltLength As GarneLor.BeltLength = Main.Calc.CallCalcBelt(Main.Inputc.GetLayoutList(), VBeltBean)
            BeltRecommend.CalcLength = BeltLength.Length

            ' Only the displayed length is rounded, to 2 decimals with midpoints away from zero;
            ' CalcLength keeps the unrounded value.
            BeltRecommend.BeltLength = Utils.Round(BeltRecommend.CalcLength, 2, MidpointRounding.AwayFromZero)
            ' A zero calculated length skips the layout, span and design results, but the
            ' candidate is still returned.
            If BeltRecommend.CalcLength <> 0 Then
                ' Replaces Inputc's layouts with the list from CopyLayout and stores it with the
                ' candidate, together with the span total and pulley 1's diameter.
                Main.Inputc.UpdateLayoutList(Main.Calc.CopyLayout(Main.Inputc.GetLayoutList()))
                BeltRecommend.LayoutList = Main.Inputc.GetLayoutList()
                BeltRecommend.SumSpanLength = Main.Calc.SumSpanLength(Main.Inputc.GetLayoutList())
                BeltRecommend.DrivePully = Main.Inputc.GetLayoutList()(0).PulleyDia

                '設計伝達検討
                BeltRecommend = Main.Calc.CalcDesignStudy(Main.Inputc, BeltRecommend)

                '設計張力計算
                BeltRecommend = Main.Calc.CalcDesignTension(Main.Inputc, BeltRecommend)

            End If
            BeltRecommendList2.Add(BeltRecommend)
        Next

        Return BeltRecommendList2

    End Function

    '' パラメータ補完（ベルトおすすめ画面表示用）
    Private Function SetBeltRecommend() As List(Of BeltRecommend)
        Dim BeltRecommendList As New List(Of BeltRecommend)
        Dim BeltRecommend As New BeltRecommend
        '' FormIDが0の場合、種類IDの有無をチェックする
        '   種類IDが入力された場合、1つの種類に格納された形を対象にする
        '   種類IDが0の場合、全ての種類に格納された全ての形を対象にする
        If Me.FormID = 0 Then
            If Me.SpecID = 0 Then
                '' 種類IDが0の場合、登録されている全ての種類IDを取得する
                For Each SpecID As Integer In Main.VBelt.GetSpecs.Keys
                    BeltRecommend.SpecID = SpecID
                    BeltRecommend.SpecName = Main.VBelt.SpecNm(SpecID)
                    ' 特定された種類に登録されている全ての形を計算対象とする
                    BeltRecommendList.AddRange(SetFormInfo(BeltRecommend))
                Next
            Else
                '' 種類IDが入力されている
                '   入力された種類IDで特定された種類に登録されている全ての形を計算対象とする
                BeltRecommend.SpecID = Me.SpecID
                BeltRecommend.SpecName = Main.VBelt.SpecNm(Me.SpecID)

                BeltRecommendList.AddRange(SetFormInfo(BeltRecommend))
            End If
        Else
            '' 形IDが入力されている
            BeltRecommend.SpecID = Me.SpecID
            BeltRecommend.SpecName = Main.VBelt.SpecNm(Me.SpecID)
            ' With a nonzero FormID, only that pair is returned, and SpecID must name a registered
            ' spec containing the form, since both are looked up by key.
            Dim Form As Form = Main.VBelt.GetSpecs()(BeltRecommend.SpecID).Forms(Me.FormID)
            BeltRecommend.FormID = Me.FormID
            BeltRecommend.FormName = Form.Name
            BeltRecommendList.Add(BeltRecommend)
        End If

        Return BeltRecommendList
    End Function

    '' パラメータ補完（ベルトおすすめ画面表示用）
    Private Function SetFormInfo(ByVal BeltRecommend As BeltRecommend) As List(Of BeltRecommend)
        Dim BeltRecommendList As New List(Of BeltRecommend)
        ' Adds one entry per form key of the spec, filling FormID and FormName while SpecID and
        ' SpecName stay as the caller set them.
        Dim Spec As Spec = Main.VBelt.GetSpecs()(BeltRecommend.SpecID)

        For Each FormID As Integer In Spec.Forms.Keys
            Dim Form As Form = Main.VBelt.GetSpecs()(BeltRecommend.SpecID).Forms(FormID)
            BeltRecommend.FormID = FormID
            BeltRecommend.FormName = Form.Name
            BeltRecommendList.Add(BeltRecommend)
        Next

        Return BeltRecommendList
    End Function

    ''' <summary>
    ''' Class Input XMLファイル読み込み後の単位系変換メソッド
    ''' </summary>
    ''' <param name="UILength">出力単位系　長さ</param>
    ''' <param name="UIForce">出力単位系　力</param>
    ''' <remarks></remarks>
    Public Overrides Function FromXML(ByVal UILength As String, ByVal UIForce As String) As Integer
        '単位変換前に保存
        Dim BackupUILinear As String = config.UILength
        ' In the first pass, config is switched to the passed-in units and X, Y and diameter go
        ' through ToLength. After the previous units are restored, FromLength converts them again,
        ' so the stored layouts end up in the restored units.
        Dim BackupUIForce As String = config.UIForce
        '単位系変換
        config.UILength = UILength
        config.UIForce = UIForce

        For i As Integer = 0 To Me._LayoutList.Count - 1
            Dim Layout As Layout = Me._LayoutList(i)
            Layout.Xcoord = config.ToLength(Layout.Xcoord)
            Layout.Ycoord = config.ToLength(Layout.Ycoord)
            Layout.PulleyDia = config.ToLength(Layout.PulleyDia)
            Me._LayoutList.Item(i) = Layout
        Next

        config.UILength = BackupUILinear
        config.UIForce = BackupUIForce

        Dim Value As Decimal = 0
        Dim ErrKeyTxt As String = ""

        Try
            For i As Integer = 0 To Me._LayoutList.Count - 1
                Dim Layout As Layout = Me._LayoutList(i)
                Layout.Xcoord = config.FromLength(Layout.Xcoord)
                Value = Utils.Truncate(Layout.Xcoord, 2)
                ErrKeyTxt = "Layout/Pully/X"
                If Not Check.chkCoordinates(Convert.ToDouble(Value)) Then
                    Throw New InvaildDataException()
                End If
                Layout.Ycoord = config.FromLength(Layout.Ycoord)
                Value = Utils.Truncate(Layout.Ycoord, 2)
                ErrKeyTxt = "Layout/Pully/Y"
                If Not Check.chkCoordinates(Convert.ToDouble(Value)) Then
                    Throw New InvaildDataException()
                End If
                Layout.PulleyDia = config.FromLength(Layout.PulleyDia)
                Value = Utils.Truncate(Layout.PulleyDia, 2)
                ErrKeyTxt = "Layout/Pully/PulleyDia"
                ' The diameter is checked after Utils.Truncate to 2 digits and must lie within
                ' 0.01 to 3000; coordinates use Check.chkCoordinates instead.
                If Convert.ToDouble(Value) < 0.01 Or 3000 < Convert.ToDouble(Value) Then
                    Throw New InvaildDataException()
                End If
                Me._LayoutList.Item(i) = Layout
            Next

        Catch ex As InvaildDataException
            ' The first invalid value shows the message with ErrKeyTxt naming the field and
            ' returns -1; earlier layouts are already stored converted, and other exception types
            ' are not caught.
            Dim Message As String = My.Resources.ResourceMessage.MSG_009
            ClassLibrary.Message.MeaageShow(Message, ErrKeyTxt)
            Return -1
        End Try

        Return 0
    End Function
#End Region

#Region " Flash用ログ出力メソッド "
    ''' <summary>
    ''' Joins the input, layout, drive and load sections between start and end markers, one value
    ''' per CRLF-terminated line.
    ''' </summary>
    Public Function FlashLog() As String
        Dim Msg As New StringBuilder
        Dim ind As String = "     "
        With Msg
            .Append("Class Input >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)

            .Append(FlashLog_InputData)
            .Append(FlashLog_LayoutList)
            .Append(FlashLog_DriveList)
            .Append(FlashLog_LoadList)

            .Append("Class Input <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return Msg.ToString
    End Function

    Public Function FlashLog_InputData() As String
        Dim Msg As New StringBuilder
        Dim ind As String = "     "
        With Msg
            .Append("InputData >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            ' The labels give the code meanings, for example PowerUnit 1 to 4 as kW, W, HP and PS,
            ' which CalcDrLoad adds directly.
            With Me.InputData
                Msg.Append("地域ID AreaID:").Append(.AreaID.ToString).Append(vbCrLf)
                Msg.Append("種類ID(0:自動) SpecID:").Append(.SpecID.ToString).Append(vbCrLf)
                Msg.Append("形ID(0:自動) FormID:").Append(.FormID.ToString).Append(vbCrLf)
                Msg.Append("回転方向(0:右 1:左) Rotation:").Append(.Rotation.ToString).Append(vbCrLf)
                Msg.Append("過負荷係数 SF:").Append(.SF.ToString).Append(vbCrLf)
                Msg.Append("動力単位(1:kW 2:W 3:HP 4:PS 5:Nm 6:Ncm 7:lbin 8:lbft) PowerUnit:").Append(.PowerUnit.ToString).Append(vbCrLf)
                Msg.Append("負荷入力種別(0:実負荷入力 1:モータ負荷入力) InputMode:").Append(.InputMode.ToString).Append(vbCrLf)
            End With
            .Append("InputData <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return Msg.ToString
    End Function
    Public Function FlashLog_LayoutList() As String
        Dim Msg As New StringBuilder
        Dim ind As String = "     "
        With Msg
            .Append("LayoutList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            .Append("レイアウト条件リスト:LayoutList").Append(vbCrLf)
            For Each Layout As Layout In Me._LayoutList
                .Append(ind).Append("----->>").Append(vbCrLf)
                .Append(ind).Append("軸番号 No:").Append(Layout.No.ToString).Append(vbCrLf)
                .Append(ind).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString).Append(vbCrLf)
                .Append(ind).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString).Append(vbCrLf)
                .Append(ind).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString).Append(vbCrLf)
                .Append(ind).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString).Append(vbCrLf)
                .Append(ind).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString).Append(vbCrLf)
                .Append(ind).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString).Append(vbCrLf)
                .Append(ind).Append("<<-----").Append(vbCrLf)
            Next
            .Append("LayoutList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return Msg.ToString
    End Function

#End Region

End Class
