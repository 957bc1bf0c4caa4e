' Performs the V-belt drive calculations for a layout of pulleys: belt length and wrap geometry,
' belt speed, required belt count per drive condition, span and initial tensions, shaft loads,
' deflection and natural frequency, and the warning texts shown to the user. Belt length flows
' from Layout entries into the CalcLength arrays through CalcBelt and length_cal. CopyLayout,
' IsContactAngle and CalcTensionLine later read those arrays, so a length calculation must run
' before them. CalcDesignStudy fills each condition's Results dictionary, and CalcDesignTension
' then adds valid, corrected and span tensions to the same dictionaries. LinearCal and
' RotationalCal search for a pulley position by calling CalcBelt on the shared Main.Calc instance
' again and again. Spec and form data come from the _VBelt field, which must be set through the
' VBelt property before the methods that read it.
Imports System.Text
Imports V_Belt.Common
Imports V_Belt.Common.Utility
Imports V_Belt.My.Resources
Imports System.Math
Imports ClassLibrary
Imports ClassLibrary.config

''' <summary>
''' Adds V-belt specific calculations on top of GarneLor.Calc; its own CalcLength field hides the
''' base's, so CalcTensionLine hands the arrays across before delegating.
''' </summary>
Public Class Calc
    Inherits GarneLor.Calc

    ''' <summary>
    ''' Spec and form source read by CalcPitch, CentTension, IsMinPulley, IsMinInnerPulley and
    ''' WarningMinIdlerPulley; it is assigned only through the write-only VBelt property, so that
    ''' property must be set before those calls, while other methods read Main.VBelt instead.
    ''' </summary>
    Private _VBelt As VBelt

    ''' <summary>VBelt情報の設定</summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property VBelt As VBelt
        Set(ByVal Value As VBelt)
            _VBelt = Value
        End Set
    End Property

    ''' <summary>
    ''' Working geometry kept between calls: CalcBelt fills its X, Y and R arrays, length_cal fills
    ''' the span, angle and centre-distance arrays, and CopyLayout, IsContactAngle, FlashLog_Length
    ''' and CalcTensionLine read them afterwards.
    ''' </summary>
    Public CalcLength As CalcLength
    Private Const ROTATION_ANGLE As Decimal = 2


#Region " コンストラクタ "
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Every array gets 24 slots (indices 0 to 23). Pulley k is stored at index k+1, while
        ' index 1 and index pullyNoMax+2 hold wrap-around copies of the last and first pulleys, so
        ' pullyNoMax may not exceed 21.
        CalcLength.R = New Double(23) {}
        CalcLength.X = New Single(23) {}
        CalcLength.Y = New Single(23) {}
        CalcLength.spanLength = New Double(23) {}
        CalcLength.ang3 = New Double(23) {}
        CalcLength.ContactAngle = New Double(23) {}
        CalcLength.cent = New Double(23) {}
    End Sub
#End Region


#Region " 計算関連 "

    ''' <summary>
    ''' ピッチ径 = プーリ径 - VBeltのプーリ径差
    ''' </summary>
    ''' <param name="PulleyDai">プーリ径</param>
    ''' <param name="io">内外区分 0:外, 1:内</param>
    ''' <param name="SpecID">spec ID</param>
    ''' <param name="FormID">form ID</param>
    ''' <returns>ピッチ径</returns>
    ''' <remarks></remarks>
    Public Function CalcPitch(ByVal PulleyDai As Double, ByVal io As Integer, ByVal SpecID As Integer, ByVal FormID As Integer) As Double
        Dim Form As Form = _VBelt.GetForm(SpecID, FormID)    'フォーム取得
        Dim Diff As Double                                   'Dia差

        ' An io of 0 subtracts the form's NominalDiff and any other value subtracts OutsideDiff;
        ' for example a 150 pulley with a difference of 5 gives a pitch diameter of 145.
        If 0.Equals(io) Then
            Diff = Form.NominalDiff
        Else
            Diff = Form.OutsideDiff
        End If
        Return PulleyDai - Diff
    End Function

    ''' <summary>
    ''' 逆算式=ピッチ径
    ''' </summary>
    ''' <param name="Rpm"></param>
    ''' <param name="dai">軸のP.D</param>
    ''' <param name="diaDr">ドライブのP.D</param>
    ''' <returns>RPM</returns>
    ''' <remarks></remarks>
    Public Function CalcRpm(ByVal Rpm As Double, ByVal dai As Double, ByVal diaDr As Double) As Double
        ' Speed scales inversely with pitch diameter: a 1500 rpm drive pulley of 100 turning a
        ' pulley of 200 gives 1500 × 100 / 200 = 750 rpm. A zero dai gives an infinite Double
        ' rather than an exception.
        Return Rpm * (diaDr / dai)
    End Function

    ''' <summary>
    ''' Vベルトの速度を計算
    ''' </summary>
    ''' <param name="Pitch">ピッチ径</param>
    ''' <param name="Rpm">回転数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcVelocity(ByVal Pitch As Double, ByVal Rpm As Double) As Double
        ' Pitch diameter times rpm times pai is the belt travel per minute; dividing by 60000
        ' turns millimetres per minute into metres per second, so 100 mm at 1500 rpm gives about
        ' 7.85 m/s.
        Return Pitch * Rpm * pai / 60000
    End Function

    ''' <summary>
    ''' 伝達動力総合(設計必要動力) = 伝達動力総合 × 使用係数
    ''' </summary>
    ''' <param name="TransPower">伝達動力総合</param>
    ''' <param name="SF">サービスファクタ</param>
    ''' <returns>設計必要動力</returns>
    ''' <remarks></remarks>
    Public Function CalcKWD(ByVal TransPower As Double, ByVal SF As Double) As Object
        ' Design power is transmitted power scaled by the service factor, e.g. 10 × 1.4 = 14; the
        ' product is returned as Object.
        Return TransPower * SF
    End Function

    ''' <summary>
    ''' ベルト長さを計算する
    ''' </summary>
    ''' <param name="LayoutList">レイアウトリスト</param>
    ''' <param name="VBeltBean">計算用ブース</param>
    ''' <returns>ベルト長さ</returns>
    ''' <remarks></remarks>
    Public Function CallCalcBelt(ByVal LayoutList As List(Of Layout), ByVal VBeltBean As VBeltBean) As GarneLor.BeltLength
        ' The array has 23 slots and is used 1-based, matching the index convention CalcBelt
        ' expects, so slot 0 stays empty and at most 22 layouts fit.
        Dim NewLayoutList(22) As Layout

        For i As Integer = 1 To LayoutList.Count
            NewLayoutList(i) = LayoutList(i - 1)
        Next
        ' The calculation runs on the shared Main.Calc instance, not on Me, so the resulting
        ' geometry lands in that instance's CalcLength arrays.
        Return Main.Calc.CalcBelt(LayoutList.Count, NewLayoutList, VBeltBean)
    End Function

    ''' <summary>
    ''' 計算してレイアウト図を表示する
    ''' </summary>
    ''' <param name="CalcLength">長さ計算用</param>
    ''' <param name="bean">計算用ブース</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function length_cal(ByVal CalcLength As CalcLength, ByVal bean As VBeltBean) As CalcLength
        Dim spanang1 As Double
        Dim spanang2 As Double
        Dim dngAngSum As Single = 0
        Dim rngR2R1 As Single

        ' lflag is 0 on success; 9999 marks a span with no common tangent or a zero contact angle,
        ' and 1111 marks contact angles that do not close into one full wrap.
        CalcLength.lflag = 0
        ' Index 1 gets a copy of the last pulley and index pullyNoMax+2 a copy of the first, so
        ' the span loop can treat the belt as a closed loop without wrapping indices. With two
        ' pulleys, indices 2 and 3 hold them, index 1 repeats index 3 and index 4 repeats index 2.
        CalcLength.X(1) = CalcLength.X(CalcLength.pullyNoMax + 1)                '最大軸番号に対応する座標をもってくる
        CalcLength.Y(1) = CalcLength.Y(CalcLength.pullyNoMax + 1)
        CalcLength.R(1) = CalcLength.R(CalcLength.pullyNoMax + 1)
        CalcLength.X(CalcLength.pullyNoMax + 2) = CalcLength.X(2)
        CalcLength.Y(CalcLength.pullyNoMax + 2) = CalcLength.Y(2)
        CalcLength.R(CalcLength.pullyNoMax + 2) = CalcLength.R(2)

        CalcLength.length = 0
        For intIdx As Integer = 1 To CalcLength.pullyNoMax
            ' Span intIdx runs from the pulley at index intIdx+1 to the one at intIdx+2; the
            ' coordinate differences are taken through Decimal before being stored as Double.
            Dim dblWork2 As Double = CDec(CalcLength.X(intIdx + 2)) - CDec(CalcLength.X(intIdx + 1))
            Dim dblWork3 As Double = CDec(CalcLength.Y(intIdx + 2)) - CDec(CalcLength.Y(intIdx + 1))

            CalcLength.cent(intIdx) = Sqrt(dblWork2 * dblWork2 + dblWork3 * dblWork3)

            ' R holds signed pitch diameters, so half of this difference is the difference of the
            ' signed radii.
            rngR2R1 = CalcLength.R(intIdx + 2) - CalcLength.R(intIdx + 1)

            '分母
            If (1 - (rngR2R1 / CalcLength.cent(intIdx) / 2) ^ 2) <= 0 Then
                ' When half the diameter difference is at least the centre distance no common
                ' tangent exists, so the whole calculation stops here and the partial length is
                ' left as it is.
                CalcLength.lflag = 9999
                Return CalcLength
            End If

            ' Tangent length by Pythagoras, with the centre distance as hypotenuse and the radius
            ' difference as the other leg. Equal pulleys 300 apart give a span of 300; diameters
            ' 100 and 200 at 300 apart give √(90000 − 2500) ≈ 295.8.
            CalcLength.spanLength(intIdx) = Sqrt(CalcLength.cent(intIdx) * CalcLength.cent(intIdx) - (rngR2R1 * rngR2R1) / 4)

            ' A zero span is replaced by a tiny value so the Atan below does not divide by zero.
            If CalcLength.spanLength(intIdx) = 0 Then
                CalcLength.spanLength(intIdx) = 0.00001
            End If

            ' spanang1 is the tilt of the tangent against the centre line caused by the radius
            ' difference; it is 0 when both signed diameters are equal.
            spanang1 = Atan(rngR2R1 / 2 / CalcLength.spanLength(intIdx))
            ' spanang2 is the direction of the centre line measured from the Y axis; when both
            ' centres share a Y value the Atan form would divide by zero, so ±pai/2 is taken from
            ' the sign of the X difference.
            If CalcLength.Y(intIdx + 2) = CalcLength.Y(intIdx + 1) Then
                spanang2 = Sign(dblWork2) * pai / 2
                CalcLength.ang3(intIdx) = pai / 2 + spanang1 - spanang2

            Else

                spanang2 = Atan(dblWork2 / dblWork3)
                ' Atan only covers half a turn, so a centre line pointing to lower Y adds pai to
                ' put the direction in the right half-plane.
                If CalcLength.Y(intIdx + 2) - CalcLength.Y(intIdx + 1) < 0 Then spanang2 = spanang2 + pai
            End If
            ' ang3 is the direction of the belt along this span; it feeds the contact angles below
            ' and is also handed to the base by CalcTensionLine.
            CalcLength.ang3(intIdx) = pai / 2 + spanang1 - spanang2

        Next

        ' Slot 0 repeats the last span's direction so the first pulley can see the span arriving
        ' at it.
        CalcLength.ang3(0) = CalcLength.ang3(CalcLength.pullyNoMax)

        For intIdx As Integer = 1 To CalcLength.pullyNoMax
            ' The wrap on the pulley at index intIdx+1 is the turn between its incoming and
            ' outgoing span directions, with the sign flipped for a negative R. For two pulleys of
            ' 100 at (0,0) and (300,0) the span directions are 0 and pai, giving a turn of pai on
            ' the first and −pai on the second.
            CalcLength.ContactAngle(intIdx) = Sign(CalcLength.R(intIdx + 1)) * (CalcLength.ang3(intIdx - 1) - CalcLength.ang3(intIdx))
            ' A turn of exactly zero means the belt only grazes this pulley; the layout is
            ' rejected instead of being counted with no arc.
            If CalcLength.ContactAngle(intIdx) = 0 Then
                CalcLength.lflag = 9999
                Return CalcLength
            End If
            ' Wraps are brought into the range 0 to 2·pai; in the two-pulley example the second
            ' pulley's −pai becomes pai.
            If CalcLength.ContactAngle(intIdx) < 0 Then CalcLength.ContactAngle(intIdx) += 2 * pai
            If CalcLength.ContactAngle(intIdx) > 2 * pai Then CalcLength.ContactAngle(intIdx) -= 2 * pai
            If CalcLength.R(intIdx + 1) >= 0 And CalcLength.ContactAngle(intIdx) < 0 Then
                CalcLength.lflag = 1111
                Return CalcLength
            End If

            ' Each step adds one span plus the arc on the pulley at its start, with |R|/2 as the
            ' radius because R is a diameter. The two-pulley example gives 2 × 300 + 2 × (50 ×
            ' pai) ≈ 914.16.
            CalcLength.length += (CalcLength.spanLength(intIdx) + Abs(CalcLength.R(intIdx + 1)) * CalcLength.ContactAngle(intIdx) / 2)       'プーリの外形÷２×角度でプーリ上の円周角度
            ' Signed wraps are summed in degrees, with pulleys of negative R counting negatively;
            ' the two-pulley example totals 180 + 180 = 360.
            dngAngSum += 180 * Sign(CalcLength.R(intIdx + 1)) * CalcLength.ContactAngle(intIdx) / pai
            rngR2R1 = CalcLength.R(intIdx + 2) - CalcLength.R(intIdx + 1)
        Next

        ' A closed loop must total 360 degrees; two degrees either way are allowed for rounding,
        ' anything else is reported as 1111.
        If dngAngSum > 362 Or dngAngSum < 358 Then
            CalcLength.lflag = 1111
            Return CalcLength
        End If

        ' A SpecID above 0 adds the spec-specific correction from Main.VBelt.LengthCorrect to the
        ' geometric length; otherwise the bare geometric length is returned.
        If bean.SpecID > 0 Then
          CalcLength.length += Main.VBelt.LengthCorrect(bean, CalcLength.length)
        End If

        Return CalcLength
    End Function

    ''' <summary>
    ''' ベルト長さを計算する
    ''' </summary>
    ''' <param name="count"></param>
    ''' <param name="LayoutList"></param>
    ''' <param name="bean">ベルトビーン</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcBelt(ByVal count As Integer, ByVal LayoutList() As Layout, ByVal bean As VBeltBean) As GarneLor.BeltLength

        ' Returned without a Length whenever length_cal reports an error; RotationalCal tests the
        ' Length it gets back for 0.
        Dim result As New GarneLor.BeltLength

        Dim flg As Integer

        ' The local holds the same array objects as Me.CalcLength, so coordinates written through
        ' it stay in this instance's arrays for later reads.
        Dim CalcLength As CalcLength = Me.CalcLength

        Dim i As Integer
        For i = 1 To count

            ' InOut 0 stores the pitch diameter as positive; any other value stores it negated,
            ' which reverses the turning direction length_cal uses for that pulley.
            If LayoutList(i).InOut = 0 Then
                CalcLength.R(i + 1) = LayoutList(i).Pitch
            Else
                CalcLength.R(i + 1) = LayoutList(i).Pitch * -1
            End If

            CalcLength.X(i + 1) = LayoutList(i).Xcoord
            CalcLength.Y(i + 1) = LayoutList(i).Ycoord

        Next
        ' After the For loop i is count+1, so pullyNoMax equals count; a count of 0 makes the
        ' angle total 0, which length_cal reports as 1111.
        CalcLength.pullyNoMax = i - 1

        CalcLength = length_cal(CalcLength, bean)

        flg = CalcLength.lflag
        If flg <> 0 Then
            ' The flag is cleared so the next call starts clean; callers see the error only as a
            ' result without a computed Length.
            CalcLength.lflag = 0
            Return result
        End If

        result.Length = CalcLength.length
        Return result

    End Function


    ''' <summary>
    ''' 検討結果取得
    ''' </summary>
    ''' <param name="Input"></param>
    ''' <param name="BeltRecommend"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcDesignStudy(ByVal Input As Input, ByVal BeltRecommend As BeltRecommend) As BeltRecommend
        Const RESULT_I As Integer = 0               '計算結果[添数字]
        Dim CondList As New List(Of Conds)          '回転条件List
        Dim Conds As Conds                          '回転条件
        Dim ResultList As Dictionary(Of Integer, Results)   '計算結果kからDitionary
        Dim Results As Results                      '計算結果
        Dim MaxVelocity As Double = 0               '最大ベルト速度
        Dim MinCalcNum As Double = 0               '計算結果の必要本数最少
        Dim MaxCalcNum As Double = 0               '計算結果の必要本数最大
        Dim MaxNeedNumber As Double = 0             '
        Dim VBeltBean As New VBeltBean              '
        Dim wCalc As Object = Nothing

        ' Picks the spec-specific calculator by SpecID; wCalc is Object, so KrFact, CalcAKW,
        ' ContactAngleFact, Kr, LengthFact and CalcCorrAKW are bound at run time and each chosen
        ' class must provide them. Unknown SpecIDs fall back to Main.VBelt.
        Select Case BeltRecommend.SpecID             '片API
            Case Common.SpecID.SID_001  ' スタンダード
                wCalc = New V_Belt.Standard(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_002  ' ヘビーデューティー
                wCalc = New V_Belt.Red(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_003  ' SGCウルトラパワー
                wCalc = New V_Belt.Sgc(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_004  ' SGIパワー
                wCalc = New V_Belt.Sgi(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_005  ' SGUパワー
                wCalc = New V_Belt.Sgu(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_006  ' ナローマルチ
                wCalc = New V_Belt.Narrow(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_007  ' Maxstar パワー
                wCalc = New V_Belt.MaxstarPower(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_008  ' Maxstar ワイド
                wCalc = New V_Belt.MaxstarWedge(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_009  ' SuperWedge ワイド
                wCalc = New V_Belt.SuperWedge2(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_010  ' タイミングベルト
                wCalc = New V_Belt.E_PowerCog(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_011  ' トリプレックス
                wCalc = New V_Belt.Triplex(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_012  ' ナローマルチ
                wCalc = New V_Belt.NarrowCog(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_013  ' Supreme (新製品)ベルト
                wCalc = New V_Belt.Supreme(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_014  ' Maxstar パワーEpX
                wCalc = New V_Belt.MaxstarPowerEpX(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_015  ' Maxstar パワー金
                wCalc = New V_Belt.MaxstarPowerRedPlus(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_016  ' Maxstar パワー銀
                wCalc = New V_Belt.MaxstarPowerBluePlus(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_017  ' Maxstar パワー銀
                wCalc = New V_Belt.E_PowerNotched(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_018  ' Maxstar パワー銀
                wCalc = New V_Belt.E_PowerNX(Main.VBelt.GetSpecs)
            Case Common.SpecID.SID_019  ' Maxstar パワー銀
                wCalc = New V_Belt.E_PowerWedge(Main.VBelt.GetSpecs)
            Case Else
                wCalc = Main.VBelt
        End Select

        VBeltBean.SpecID = BeltRecommend.SpecID
        VBeltBean.FormID = BeltRecommend.FormID

        Dim LayoutList As List(Of Layout) = BeltRecommend.LayoutList
        ' KrFact depends on the whole layout, not on a drive condition, so it is computed once and
        ' reused for every layout and condition.
        Dim KrFact As Double = wCalc.KrFact(VBeltBean, LayoutList, Main.Inputc)        'オーバスタV補正係数Kf

        ' Each drive condition produces one Conds with its own Results dictionary keyed by
        ' Layout.No; a repeated Layout.No makes ResultList.Add throw ArgumentException.
        For Each Drive As GarneLor.Drive In Input.GetDriveList()

          Conds = New Conds
          ResultList = New Dictionary(Of Integer, Results)
          Conds.Cond = Drive.Cond
          ' Belt speed uses the first layout's pitch diameter with the condition's rpm, so the
          ' drive rpm is taken as the speed of layout 0.
          Conds.Velocity = Main.Calc.CalcVelocity(LayoutList(RESULT_I).Pitch, Drive.Rpm)

          If MaxVelocity < Conds.Velocity Then
            MaxVelocity = Conds.Velocity
          End If

          ' Centrifugal tension depends only on speed, so it is computed once per condition.
          Conds.CentTension = Main.Calc.CentTension(VBeltBean, Conds.Velocity)  '遠心張力(Fc)計算
  
          For Each Layout As Layout In LayoutList
            Dim Result As New Results

            ' Each pulley's rpm follows from the first layout's pitch diameter: with 1500 rpm on
            ' 100 and a pulley of 200, Result.Rpm is 750.
            Result.Rpm = Main.Calc.CalcRpm(Drive.Rpm, Layout.Pitch, LayoutList(RESULT_I).Pitch)               'ピッチ径から回転数を取得

            ' Transmitted power is looked up by condition and layout number, then scaled by
            ' Input.SF.
            Result.TransPower = Input.GetTransPower(Conds.Cond, Layout.No)
            Result.DesignPower = Main.Calc.CalcKWD(Result.TransPower, Input.SF)

            Dim AKWBean As New AKWBean
            AKWBean.MyBaseVal = VBeltBean
            ' AKWBean carries the base rating and each correction factor through the spec
            ' calculator; every factor is stored on it before CalcCorrAKW reads them together.
            AKWBean.AKW = wCalc.CalcAKW(AKWBean, Layout.Pitch, Result.Rpm)

            ' Ka comes from the layout's arc of contact in degrees.
            AKWBean.ArcContactFact = wCalc.ContactAngleFact(Layout.ArcContact)                              '接触角度補正係数Ka
            AKWBean.KrFact = KrFact

            AKWBean.Kr = wCalc.Kr(AKWBean, Result.Rpm)                                                       '回転数補正係数Kr

            '長さ補正係数Kl
            '  Standard,Sgi のレイアウト読込後、算出しておく。
            '   Bean.Cf:ベルト長さ
            '   Bean.Kf:変速比補正係数Kf
            AKWBean.LengthFact = wCalc.LengthFact(AKWBean, BeltRecommend.CalcLength)

            ' CorrAKW is the per-belt rating used for the count below: a design power of 14 over a
            ' CorrAKW of 5 needs 2.8 belts and selects 3.
            AKWBean.CorrAKW = wCalc.CalcCorrAKW(AKWBean)                                                     '補正AKWを求める

            '補正AKW・・・スタンダードからの減数表
            Result.AKWBean = AKWBean

            '計算上必要な必要本数(キャパシティ修正後)
            Result.NeedNumber = Main.Calc.CalcNumberOfBelt(Result.DesignPower, AKWBean.CorrAKW)

            '選択本数(キャパシティ修正後)
            Result.SelectNumber = Ceiling(Result.NeedNumber)

            ' The condition's count is the largest need over its layouts; e.g. needs 1.2, 2.8 and
            ' 2.1 give CalcNumber 2.8 and SelectNumber 3.
            If MaxNeedNumber < Result.NeedNumber Then
              MaxNeedNumber = Result.NeedNumber
            End If
            ResultList.Add(Layout.No, Result)
          Next

          Conds.CalcNumber = MaxNeedNumber

          Conds.SelectNumber = Math.Ceiling(Conds.CalcNumber)

          ' MaxCalcNum keeps the largest condition count over all conditions and later becomes
          ' CalcNum and SelNum.
          If CBool(MaxCalcNum < MaxNeedNumber) Then
            MaxCalcNum = MaxNeedNumber
          End If

          ' 1: 一様テンションの考え
          ' (条件 <> 1): ベルト張力の平均化の考え
          If Conds.Cond = 1 OrElse MinCalcNum > MaxNeedNumber Then
            MinCalcNum = MaxNeedNumber
          End If

          ' Reset so the next condition's maximum starts fresh.
          MaxNeedNumber = 0
          Conds.ResultList = ResultList

          CondList.Add(Conds)
        Next

        ' Example: conditions needing 2.4, 1.8 and 3.1 give CalcNum 3.1, SelNum 4 and CalcMinNum
        ' 1.8.
        BeltRecommend.CalcNum = MaxCalcNum
        BeltRecommend.SelNum = Math.Ceiling(MaxCalcNum)
        BeltRecommend.CalcMinNum = MinCalcNum
        BeltRecommend.MaxVelocity = MaxVelocity
        BeltRecommend.CondList = CondList

        Return BeltRecommend
    End Function

    ''' <summary>
    ''' テンション計算
    ''' </summary>
    ''' <param name="Input"></param>
    ''' <param name="BeltRecommend"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcDesignTension(ByVal Input As Input, ByVal BeltRecommend As BeltRecommend) As BeltRecommend
        Dim SpanTension As Double              'スパンテンション(Ft)
        Dim CondList As New List(Of Conds)          '回転条件List
        ' A minimum count below 0.1, such as the 0 left when no condition numbered 1 exists,
        ' returns the recommendation unchanged with no tension fields filled.
        If BeltRecommend.CalcMinNum < 0.1 Then
            Return BeltRecommend
        End If

        Dim VBeltBean As New VBeltBean              '
        VBeltBean.SpecID = BeltRecommend.SpecID
        VBeltBean.FormID = BeltRecommend.FormID

        Dim LayoutList As List(Of Layout) = BeltRecommend.LayoutList
        Dim CondsList As List(Of Conds) = BeltRecommend.CondList

        ' Each condition runs three steps in order: valid tension per layout, then chained
        ' tensions with their correction, then initial tension from the corrected values.
        For Each Cond As Conds In CondsList
            Dim ResultList As Dictionary(Of Integer, Results) = Cond.ResultList

            For Each Layout As Layout In LayoutList
                Dim Results As Results = Cond.ResultList(Layout.No)
                ' Valid tension is divided by the condition's selected belt count, so it is per
                ' belt.
                Results.ValidTension = Main.Calc.ValidTension(Results.TransPower, Cond.Velocity, Cond.SelectNumber, Input.SF) '有効テンション(Fe)算出

                ' Removing and re-adding stores the edited Results back under the same key, which
                ' keeps the change even when Results is a value type.
                ResultList.Remove(Layout.No)                                         '一旦レイヤー情報を削除

                ResultList.Add(Layout.No, Results)                                   '計算結果を再度追加

            Next

            ' CalcTention fills PermitRate, Tension, TensionRate and CorrectionTension for the
            ' condition, with Input.Rotation choosing the order in which the layouts are chained.
            ResultList = Main.Calc.CalcTention(BeltRecommend, ResultList, Input.Rotation)  '公差辺位置での張力

            ' Initial tension is the span-weighted mean of the corrected tensions plus centrifugal
            ' tension.
            Cond.InitTension = Main.Calc.CalcInitTension(BeltRecommend, ResultList, Cond.CentTension) '初期張力(T0)

            ' CondList collects the conditions in the order of CondsList; the span loop below
            ' finds each one again by position.
            CondList.Add(Cond)
        Next

        '最大初期張力
        BeltRecommend.MaxInitTension = Main.Calc.CalcMaxInitTension(BeltRecommend.SelNum, CondList)       'φ

        ' Each condition takes its initial tension from CondList at index Cond − 1, so condition
        ' numbers must run 1, 2, 3 … in list order. Span tensions are written into the condition's
        ' ResultList, the same dictionary object CondList holds, so they reach the returned
        ' CondList through it.
        For Each Cond As Conds In CondsList
            SpanTension = CondList(Cond.Cond - 1).InitTension
            Cond = Main.Calc.SpanTensionCalc(BeltRecommend, Cond, SpanTension, Input.Rotation)              '各スパン張力
        Next

        BeltRecommend.CondList = CondList

        Return BeltRecommend
    End Function

    ''' <summary>
    ''' 有効テンションを取得
    ''' </summary>
    ''' <param name="Power">伝達動力総合</param>
    ''' <param name="Velo">ベルト速度m/s</param>
    ''' <param name="Number">選択本数</param>
    ''' <param name="SF">使用係数</param>
    ''' <returns>有効テンション</returns>
    ''' <remarks></remarks>
    Public Overridable Function ValidTension(ByVal Power As Double, ByVal Velo As Double, ByVal Number As Double, ByVal SF As Double) As Double
        ' Per-belt tension difference from power: kW × 1000 / (m/s) gives N, divided by the belt
        ' count. 10 kW with SF 1.4 at 7.854 m/s on 3 belts gives about 594 N.
        Return (Power * SF) / Velo * 1000 / Number
    End Function

    ''' <summary>
    ''' 遠心荷重(Kg)うち遠心張力(Fc)は遠心荷重(Kg)の約2倍になります。
    ''' </summary>
    ''' <param name="bean">計算用ビーン</param>
    ''' <param name="Velo">遠心張力</param>
    ''' <returns>遠心張力</returns>
    ''' <remarks></remarks>
    Public Overridable Function CentTension(ByVal bean As VBeltBean, ByVal Velo As Double) As Double
        Dim Weight As Double        'ベルト重量

        Weight = _VBelt.BeltWeight(bean)                    'ベルト重量
        ' Centrifugal tension grows with the square of speed: a weight factor of 0.1 at 20 m/s
        ' gives 40.
        Return Weight * Velo ^ 2                            '遠心力
    End Function

    ''' <summary>
    ''' 公差辺位置での張力を計算
    ''' </summary>
    ''' <param name="BeltRecommend"></param>
    ''' <param name="ResultList">計算結果一覧リスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcTention(ByVal BeltRecommend As BeltRecommend, ByVal ResultList As Dictionary(Of Integer, Results), ByVal Rotation As Integer) As Dictionary(Of Integer, Results)
        Dim LayoutList As List(Of Layout) = BeltRecommend.LayoutList
        ' Every layout first gets its permitted tight/slack ratio, which the tension chain and
        ' CalcCorrection compare against.
        For Each Layout As Layout In LayoutList
            Dim Result As Results = ResultList(Layout.No)
            Result.PermitRate = CalcPermitRate(Layout.ContactAngle)               '最大許容比
            ResultList(Layout.No) = Result
        Next
        ' Rotation 0 chains the layouts in order from No 1; any other value chains them in
        ' reverse, starting from the last layout.
        If Rotation = 0 Then
            For Each Layout As Layout In LayoutList         '一様テンションの考え
                Dim Results As Results = ResultList(Layout.No)
                If Layout.No = 1 Then
                    ' Pulley 1 starts the chain at the lowest tension that lets it pass its valid
                    ' tension at the permitted ratio, Fe / (PermitRate − 1): Fe 594 with a ratio
                    ' of 3 gives 297.
                    Results.Tension = Results.ValidTension / (Results.PermitRate - 1)
                Else
                    ' Each later span adds that pulley's valid tension to the previous tension,
                    ' and TensionRate is the ratio across the pulley: 297 plus Fe 300 gives 597
                    ' and a ratio of about 2.01. Looking up No − 1 needs layout numbers to run
                    ' consecutively from 1.
                    Results.Tension = ResultList(Layout.No - 1).Tension + Results.ValidTension
                    Results.TensionRate = Results.Tension / ResultList(Layout.No - 1).Tension
                End If
                ResultList(Layout.No) = Results
            Next
        Else
            ' LayoutList is the recommendation's own list, so it is reversed in place here and
            ' reversed back at the end of this branch, leaving callers with their original order.
            LayoutList.Reverse()                            '張力の流れる方向設定
            For Each Layout As Layout In LayoutList         'フリーエンドからの計算を行なう
                Dim Results As Results = ResultList(Layout.No)

                ' The last layout starts the reversed chain, but from layout 1's valid tension and
                ' permitted ratio.
                If Layout.No = LayoutList.Count Then
                    Results.Tension = ResultList(1).ValidTension / (ResultList(1).PermitRate - 1)
                Else
                    ' Going backwards, each tension is the next layout's tension plus that
                    ' layout's valid tension.
                    Results.Tension = ResultList(Layout.No + 1).Tension + ResultList(Layout.No + 1).ValidTension
                End If

                ResultList(Layout.No) = Results
            Next

            ' Ratios are taken as the tension of layout No − 1 over that of No, the reverse of the
            ' forward case.
            For Each Layout As Layout In LayoutList        'テンション比を設定（同位置）
                Dim Results As Results = ResultList(Layout.No)
                If Layout.No <> 1 Then
                    Results.TensionRate = ResultList(Layout.No - 1).Tension / Results.Tension
                End If
                ResultList(Layout.No) = Results
            Next
            LayoutList.Reverse()        '張力の流れる方向設定


        End If

        ' The largest correction over all pulleys lifts every tension by the same amount, so the
        ' differences between spans, which carry the valid tensions, stay unchanged.
        Dim CorrectionTension As Double = CalcCorrection(LayoutList, ResultList, Rotation)              '補正されたテンション(Ft)算出
        For Each Layout As Layout In LayoutList
            Dim Results As Results = ResultList(Layout.No)
            Results.CorrectionTension = Results.Tension + CorrectionTension
            ResultList(Layout.No) = Results
        Next

        Return ResultList
    End Function

    ''' <summary>
    ''' 最大許容比を計算
    ''' </summary>
    ''' <param name="ContactAngle">接触角度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcPermitRate(ByVal ContactAngle As Double) As Double
        ' The permitted ratio is e raised to myu times the arc in radians, so a larger arc allows
        ' a larger tight/slack ratio.
        Return Exp(myu * ContactAngle)
    End Function

    ''' <summary>
    ''' 補正係数を計算
    ''' </summary>
    ''' <param name="LayoutList">レイアウトListyhg</param>
    ''' <param name="ResultList">計算結果Listy</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcCorrection(ByVal LayoutList As List(Of Layout), ByRef ResultList As Dictionary(Of Integer, Results), ByVal Rotation As Integer) As Double
        ' Max starts at 0, so the correction is never negative: a drive in which no ratio exceeds
        ' its limit gets 0.
        Dim Max As Double = 0                           '最大補正係数
        Dim Working As Double = 0                       '作業Work

        If Rotation = 0 Then
            For Each Layout As Layout In LayoutList         '一様テンションの考え
                If Layout.No = 1 Then
                    Continue For
                End If

                ' Only pulleys whose tension ratio exceeds their permitted ratio need extra
                ' tension; pulley 1 is skipped because its starting tension already meets its
                ' ratio exactly.
                If ResultList(Layout.No).TensionRate > ResultList(Layout.No).PermitRate Then
                    Working = CorrectionTension(ResultList, Layout.No, Rotation)
                    If Max < Working Then
                        Max = Working
                    End If
                End If
            Next
        Else
            ' The list is reversed in place and restored after the loop, as in CalcTention.
            LayoutList.Reverse()                            '張力の流れる方向設定

            For Each Layout As Layout In LayoutList         'フリーエンドからの計算を行なう
                ' In reversed order layout 1 comes last, so reaching it ends the scan and every
                ' other layout has been checked.
                If Layout.No = 1 Then
                    Exit For
                End If

                If ResultList(Layout.No).TensionRate > ResultList(Layout.No).PermitRate Then
                    Working = CorrectionTension(ResultList, Layout.No, Rotation)
                    If Max < Working Then
                        Max = Working
                    End If
                End If
            Next

            LayoutList.Reverse()                            '張力の流れる方向設定
        End If

        Return Max
    End Function

    ''' <summary>
    ''' 補正テンションを計算
    ''' </summary>
    ''' <param name="ResultList"></param>
    ''' <param name="No">軸位置 No.</param>
    ''' <param name="Rotation">回転方向</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CorrectionTension(ByVal ResultList As Dictionary(Of Integer, Results), ByVal No As Integer, ByVal Rotation As Integer) As Double
        ' The correction is the slack-side tension pulley No needs for its valid tension at the
        ' permitted ratio, minus the slack tension it has. Fe 300 at ratio 2 needs 300; a slack of
        ' 297 gives 3, after which tensions 300 and 600 meet the ratio exactly. Reversed rotation
        ' takes the slack side at No itself.
        If Rotation = 0 Then
            '回転方向=正転
            Return ResultList(No).ValidTension / (ResultList(No).PermitRate - 1) - ResultList(No - 1).Tension
        End If

        '回転方向=逆転
        Return ResultList(No).ValidTension / (ResultList(No).PermitRate - 1) - ResultList(No).Tension

    End Function

    ''' <summary>
    ''' スパンの長さを計算
    ''' </summary>
    ''' <param name="LayoutList">レイアウトList</param>
    ''' <returns>スパン長さ合計</returns>
    ''' <remarks></remarks>
    Public Overridable Function SumSpanLength(ByVal LayoutList As List(Of Layout)) As Double
        ' Plain sum of SpanLen; an empty list gives 0.
        Dim SpanLength As Double = 0                    'スパンの長さ合計
        For i As Integer = 0 To LayoutList.Count - 1
            SpanLength += LayoutList(i).SpanLen
        Next
        Return SpanLength
    End Function

    ''' <summary>
    ''' 各スパンの張力(Ft)を計算
    ''' </summary>
    ''' <param name="BeltRecommend"></param>
    ''' <param name="Conds">回転条件</param>
    ''' <param name="InitTension">初期張力(T0)</param>
    ''' <param name="Rotation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function SpanTensionCalc(ByVal BeltRecommend As BeltRecommend, ByVal Conds As Conds, ByVal InitTension As Double, ByVal Rotation As Integer) As Conds
        Dim SpanTension As Double = 0                               'スパンテンション(Ft)
        Dim LayoutList As List(Of Layout) = BeltRecommend.LayoutList

        If Rotation = 0 Then
            For Each Layout As Layout In LayoutList         '一様テンションの考え
                Dim Results As Results = Conds.ResultList(Layout.No)
                ' The first span's tension is chosen so that the span-length-weighted mean of all
                ' span tensions equals InitTension minus centrifugal tension, the inverse of
                ' CalcInitTension; later spans then add each pulley's valid tension.
                If Layout.No = 1 Then
                    '1番目のプーリーの時の下記計算方法

                    '各有効テンションの合計
                    Dim EffectionTensionSum As Double = 0
                    ' Each later pulley's valid tension is weighted by the length of all spans
                    ' from its own to the last, since it raises every one of them. Two spans of
                    ' 300 with Fe 300 on pulley 2 give 90000; over a total of 600 that is 150, so
                    ' T0 − Fc = 450 gives spans of 300 and 600.
                    For i As Integer = 1 To LayoutList.Count - 1
                        'スパン長の総和
                        Dim SpanLengthSum As Double = 0
                        For j As Integer = i To LayoutList.Count - 1
                            SpanLengthSum += LayoutList(j).SpanLen
                        Next
                        EffectionTensionSum += SpanLengthSum * Conds.ResultList(LayoutList(i).No).ValidTension
                    Next
                    Results.SpanTension = InitTension - (EffectionTensionSum / BeltRecommend.SumSpanLength) - Conds.CentTension
                Else
                    '1番目のプーリー以外の時の計算式
                    Results.SpanTension = SpanTension + Conds.ResultList(Layout.No).ValidTension
                End If
                ' SpanTension carries the last span's value into the next pass, so the loop order
                ' must follow the belt order.
                SpanTension = Results.SpanTension
                Conds.ResultList(Layout.No) = Results
            Next
        Else
            ' Reversed rotation runs the same scheme from the last layout backwards, with the list
            ' reversed in place and restored afterwards.
            LayoutList.Reverse()                            '張力の流れる方向設定
            For Each Layout As Layout In LayoutList         'フリーエンドからの計算を行なう
                Dim Results As Results = Conds.ResultList(Layout.No)
                If Layout.No = LayoutList.Count Then
                    Dim EffectionTensionSum As Double = 0
                    For i As Integer = LayoutList.Count - 1 To 1 Step -1
                        'スパン長の総和
                        Dim SpanLengthSum As Double = 0
                        For j As Integer = LayoutList.Count - 1 To LayoutList.Count - i Step -1
                            SpanLengthSum += LayoutList(j).SpanLen
                        Next
                        EffectionTensionSum += SpanLengthSum * Conds.ResultList(i + 1).ValidTension
                    Next
                    Results.SpanTension = InitTension - (EffectionTensionSum / BeltRecommend.SumSpanLength) - Conds.CentTension
                Else
                    ' Going backwards, each span adds the valid tension of the layout numbered one
                    ' higher.
                    Results.SpanTension = SpanTension + Conds.ResultList(Layout.No + 1).ValidTension
                End If

                SpanTension = Results.SpanTension
                Conds.ResultList(Layout.No) = Results

            Next
            LayoutList.Reverse()                            '張力の流れる方向設定
        End If

        Return Conds
    End Function

    ''' <summary>
    ''' 各スパンの張力(Ft)を計算（補正前）
    ''' </summary>
    ''' <param name="BeltRecommend"></param>
    ''' <param name="Conds">回転条件</param>
    ''' <param name="InitTension">初期張力(T0)</param>
    ''' <param name="Rotation"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function SpanTensionCalcWithout(ByVal BeltRecommend As BeltRecommend, ByVal Conds As Conds, ByVal InitTension As Double, ByVal Rotation As Integer) As Conds

        Return SpanTensionCalc(BeltRecommend, Conds, InitTension, Rotation)

    End Function

    ''' <summary>
    ''' テンション調整後の各スパンの張力(Ft)を計算（補正後）
    ''' </summary>
    ''' <param name="BeltRecommend">BeltRecommend</param>
    ''' <param name="Conds">回転条件</param>
    ''' <param name="sNo">軸ナンバー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function SpanTensionCalcWith(ByVal BeltRecommend As BeltRecommend, ByVal Conds As Conds, ByVal sNo As Integer) As Conds

        ' The target at shaft sNo is the highest corrected tension there over all conditions of
        ' the recommendation; it starts at 0, so negative values never win.
        Dim CorrTension As Double = 0                   '補正後の張力
        For Each wConds As Conds In BeltRecommend.CondList
            Dim Results As Results = wConds.ResultList(sNo)
            Dim wCorrTension As Double = Results.CorrectionTension             '補正されたテンション算出
            '最大補正テンション
            If CorrTension < wCorrTension Then
                CorrTension = wCorrTension
            End If
        Next

        Dim wResultList As New Dictionary(Of Integer, Results)
        For Each wKey As Integer In Conds.ResultList.Keys
            Dim Results As Results = Conds.ResultList(wKey)

            ' Every span of this condition shifts by the same amount so that shaft sNo reaches the
            ' target: corrections of 250 and 400 (400 at sNo) with a target of 520 become 370 and
            ' 520.
            Results.SpanTension = Results.CorrectionTension + (CorrTension - Conds.ResultList(sNo).CorrectionTension)
            '再設定
            wResultList(wKey) = Results
        Next
        Conds.ResultList = wResultList

        Return Conds
    End Function

    ''' <summary>
    ''' テンション調整後の各スパンの張力(Ft)を計算（補正後）
    ''' </summary>
    ''' <param name="Conds">回転条件</param>
    ''' <param name="sNo">軸ナンバー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function SpanTensionCalcWith(ByVal Conds As Conds, ByVal sNo As Integer, ByVal Tension As Integer) As Conds

        Dim wResultList As New Dictionary(Of Integer, Results)
        For Each wKey As Integer In Conds.ResultList.Keys
            Dim Results As Results = Conds.ResultList(wKey)

            ' Same shift as the other overload, but to the given Tension instead of the maximum
            ' over conditions.
            Results.SpanTension = Results.CorrectionTension + (Tension - Conds.ResultList(sNo).CorrectionTension)
            '再設定
            wResultList(wKey) = Results
        Next
        Conds.ResultList = wResultList

        Return Conds
    End Function

    ''' <summary>
    ''' 初期張力(T0)算出
    ''' 単位：Kg
    ''' </summary>
    ''' <returns>初期張力(T0)</returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcInitTension(ByVal BeltRecommend As BeltRecommend, ByVal ResultList As Dictionary(Of Integer, Results), ByVal CentTension As Double) As Double
        Dim SpanTension As Double = 0
        For Each Layout As Layout In BeltRecommend.LayoutList
            ' Span-weighted mean: spans of 300 and 300 with corrected tensions 300 and 600 give
            ' 450 before centrifugal tension is added, provided BeltRecommend.SumSpanLength holds
            ' the total of these spans.
            SpanTension += ResultList(Layout.No).CorrectionTension * Layout.SpanLen
        Next


        Return SpanTension / BeltRecommend.SumSpanLength + CentTension
    End Function

    ''' <summary>
    ''' 最大初期張力
    ''' </summary>
    ''' <param name="SelNum">選択本数</param>
    ''' <param name="CondList">回転条件List</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcMaxInitTension(ByVal SelNum As Integer, ByVal CondList As List(Of Conds)) As Double
        ' Only conditions whose selected count equals SelNum take part; with none matching the
        ' result stays 0.
        CalcMaxInitTension = 0
        For Each Conds As Conds In CondList
            If SelNum <> Conds.SelectNumber Then
                Continue For
            End If
            If CalcMaxInitTension < Conds.InitTension Then
                CalcMaxInitTension = Conds.InitTension
            End If
        Next
        Return CalcMaxInitTension
    End Function

    ''' <summary>
    ''' 安全率を取得
    ''' </summary>
    ''' <param name="CorrAKW">補正AKW</param>
    ''' <param name="SelNb">選択本数</param>
    ''' <param name="TransPower">伝達動力総合</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcSafeFact(ByVal CorrAKW As Double, ByVal SelNb As Double, ByVal TransPower As Double) As Double
        '安全率=(補正能力×必要本数)÷伝達動力総合
        Return (CorrAKW * SelNb) / TransPower
    End Function

    ''' <summary>
    ''' 見落とし判定
    ''' </summary>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcDeflection(ByVal SpanLen As Double) As Double
        ' A span of 500 gives 1.6 × 500 / 100 = 8.
        Dim ty As Double        'Ty計算

        'Ty = 1.6 × スパン長 ÷ 100
        ty = 1.6 * SpanLen / 100
        Return ty
    End Function

    ''' <summary>
    ''' ベルトの見落とし量 Min
    ''' </summary>
    ''' <param name="StaticTen">静止テンションを使用する</param>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <param name="BeltLen">ベルト長さ</param>
    ''' <param name="Y">随伴垂れ下がり量</param>
    ''' <param name="Nb">スパンに近いプーリーにマスターベルトがかかっているか判定の為</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcDeflectionLoadMin(ByVal StaticTen As Double, ByVal SpanLen As Double, ByVal BeltLen As Double, ByVal Y As Double, ByVal Nb As Double) As Double
        '許容量   
        Dim Ymax As Double = 0

        ' Nb of 1 or less scales Y by the span's share of belt length; larger Nb uses Y in full.
        ' StaticTen 400, span 500, belt 2000 and Y 20 give (400 + 5) / 16 ≈ 25.31 with Nb 1, and
        ' (400 + 20) / 16 = 26.25 otherwise.
        If Nb <= 1 Then
            'スパンに近いプーリーにＶベルトがかかっている場合
            'Y = 静止テンション ＋ (((スパン長さ ÷ ベルト長さ) × Ysag) ÷ 16)
            Ymax = (StaticTen + ((SpanLen / BeltLen) * Y)) / 16
        Else
            'Y = 静止テンション ＋ (Ysag ÷ 16)
            Ymax = (StaticTen + Y) / 16
        End If
        Return Ymax
    End Function

    ''' <summary>
    ''' ベルトの見落とし量 New
    ''' </summary>
    ''' <param name="StaticTen">静止テンション</param>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <param name="BeltLen">ベルト長さ</param>
    ''' <param name="Y">随伴垂れ下がり量</param>
    ''' <param name="Nb">スパンに近いプーリーにマスターベルトがかかっているか判定の為</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcDeflectionLoadNew(ByVal StaticTen As Double, ByVal SpanLen As Double, ByVal BeltLen As Double, ByVal Y As Double, ByVal Nb As Double) As Double
        Dim Ymax As Double = 0                  '許容量  
        ' Same as CalcDeflectionLoadMin with static tension times 1.5: the same inputs with Nb 1
        ' give (600 + 5) / 16 ≈ 37.81.
        If Nb <= 1 Then
            'スパンに近いプーリーにＶベルトがかかっている場合
            'Y = 静止テンション×1.5 ＋ ((スパン長さ ÷ ベルト長さ) × Ydr)) ÷ 16)
            Ymax = ((StaticTen * 1.5) + ((SpanLen / BeltLen) * Y)) / 16
        Else
            'Y = (静止テンション×1.5 ＋ Ydr) ÷ 16)
            Ymax = ((StaticTen * 1.5) + Y) / 16
        End If
        Return Ymax
    End Function

    ''' <summary>
    ''' ベルトの見落とし量 Re
    ''' </summary>
    ''' <param name="StaticTen">静止テンション</param>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <param name="BeltLen">ベルト長さ</param>
    ''' <param name="Y">随伴垂れ下がり量</param>
    ''' <param name="Nb">スパンに近いプーリーにマスターベルトがかかっているか判定の為</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcDeflectionLoadRe(ByVal StaticTen As Double, ByVal SpanLen As Double, ByVal BeltLen As Double, ByVal Y As Double, ByVal Nb As Double) As Double
        Dim Ymax As Double = 0                  '許容量  
        ' Factor 1.3: the same inputs with Nb 1 give (520 + 5) / 16 ≈ 32.81.
        If Nb <= 1 Then
            'スパンに近いプーリーにＶベルトがかかっている場合
            'Y = ((静止テンション×1.3) ＋ ((スパン長さ ÷ ベルト長さ) × Ydr))) ÷ 16)
            Ymax = ((StaticTen * 1.3) + ((SpanLen / BeltLen) * Y)) / 16
        Else
            'Y = ((静止テンション×1.3) ＋ Ydr) ÷ 16
            Ymax = ((StaticTen * 1.3) + Y) / 16
        End If
        Return Ymax
    End Function

    ''' <summary>
    ''' ベルトの固有振動数の基本波 Min
    ''' </summary>
    ''' <param name="StaticTen">静止テンション</param>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <param name="BeltWeight">ベルトL当たりの重量</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcFrequencyMin(ByVal StaticTen As Double, ByVal SpanLen As Double, ByVal BeltWeight As Double) As Double
        Dim Fsmin As Double         '最小固有振動数

        ' Fundamental of a stretched span, 1 / (2L) × √(T / m), with the span turned from
        ' millimetres into metres; a span of 500 at tension 400 and weight 0.1 gives √4000 ≈ 63.2.
        ' CalcFrequencyNew and CalcFrequencyRe repeat this with tension times 1.5 and 1.3.
        Fsmin = (1 / (2 * SpanLen / 1000)) * Sqrt(StaticTen / BeltWeight)
        Return Fsmin
    End Function

    ''' <summary>
    ''' ベルトの固有振動数の基本波 New
    ''' </summary>
    ''' <param name="StaticTen">静止テンション</param>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <param name="BeltWeight">ベルトL当たりの重量</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcFrequencyNew(ByVal StaticTen As Double, ByVal SpanLen As Double, ByVal BeltWeight As Double) As Double
        '最小固有振動数
        CalcFrequencyNew = (1 / (2 * SpanLen / 1000)) * Sqrt((StaticTen * 1.5) / BeltWeight)
    End Function

    ''' <summary>
    ''' ベルトの固有振動数の基本波 Re
    ''' </summary>
    ''' <param name="StaticTen">静止テンション</param>
    ''' <param name="SpanLen">スパン長さ</param>
    ''' <param name="BeltWeight">ベルトL当たりの重量</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcFrequencyRe(ByVal StaticTen As Double, ByVal SpanLen As Double, ByVal BeltWeight As Double) As Double
        '最小固有振動数
        CalcFrequencyRe = (1 / (2 * SpanLen / 1000)) * Sqrt((StaticTen * 1.3) / BeltWeight)
    End Function

    ''' <summary>
    ''' 静止荷重を設定
    ''' </summary>
    ''' <param name="StaticTen">静止テンション</param>
    ''' <param name="SelNb">選択本数</param>
    ''' <param name="ContactAngle">接触角度</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CalcStaticLoad(ByVal StaticTen As Double, ByVal SelNb As Double, ByVal ContactAngle As Double) As Double
        ' Two spans, each at 1.5 × static tension per belt, pull on the shaft through half the
        ' wrap angle: tension 400, 3 belts and a wrap of pai give 400 × 1.5 × 3 × 2 × 1 = 3600.
        Return StaticTen * 1.5 * SelNb * 2 * Sin(Abs(ContactAngle) / 2)
    End Function

    ''' <summary>
    ''' 動的荷重を設定
    ''' </summary>
    ''' <param name="SpanTen">スパンテンション1</param>
    ''' <param name="SpanTen2">スパンテンション2</param>
    ''' <param name="SelNb">選択本数</param>
    ''' <param name="ContactAngle">接触角度</param>
    Public Overridable Function CalcDynamicLoad(ByVal SpanTen As Double, SpanTen2 As Double, ByVal SelNb As Double, ByVal ContactAngle As Double) As Double
        '動的荷重 = (((スパンテンション1 ×1.5)) + ((スパンテンション2 ×1.5)))   >>スパン荷重を倍　 
        '         × SIN(|接触角度の絶対値 | ÷ 2 )                              〃
        '         × 選択本数
        Return (((SpanTen * 1.5) + (SpanTen2 * 1.5)) * Sin(Abs(ContactAngle) / 2)) * SelNb
    End Function

    ''' <summary>
    ''' 選択本数（計算数）を計算する
    ''' </summary>
    ''' <param name="DesignPower">伝達動力総合</param>
    ''' <returns>選択本数（計算数）</returns>
    ''' <remarks></remarks>
    Public Function CalcNumberOfBelt(ByVal DesignPower As Double, ByVal CorrAKW As Double) As Double
        ' Example: 14 / 5 = 2.8 belts. Both values are Double, so a zero CorrAKW yields Infinity
        ' (NaN when DesignPower is also 0) instead of an exception.
        Return DesignPower / CorrAKW
    End Function

    ''' <summary>
    '''  移動計算（可動プーリ一つ）
    ''' </summary>
    ''' <param name="Adjust"></param>
    ''' <returns>レイアウト</returns>
    ''' <remarks></remarks>
    Public Function LinearCal(ByVal Adjust As Adjustments, ByVal bean As VBeltBean) As Layout
        Dim BeltLength As GarneLor.BeltLength                         '計算結果（ベルト長さ）
        ' The first move equals the whole length shortfall, e.g. 10 when the target is 10 longer
        ' than the current length.
        Dim deltaX As Double = Adjust.FTargetLength - Adjust.CalcLength          '必要な調整長さ
        Dim Errx As Double = 0
        Dim preErrX As Double = 0
        ' 1-based copy of the working layout, the convention CalcBelt expects.
        Dim NoArray(22) As Layout    'プーリーの数が最大20
        Dim LinearMove As GarneLor.LinearMove = Adjust.LinearMove
        Dim countLoop As Integer = 0
        Dim i As Integer
        Dim preXx As Single
        Dim preYy As Single

        For i = 0 To Adjust.LayoutListW.Count - 1
            NoArray(i + 1) = Adjust.LayoutListW(i)
        Next

        '初期位置を記録
        preXx = NoArray(LinearMove.No).Xcoord
        ' The start position is kept so the end check can confirm the pulley moved along
        ' LinearMove.Direction, not against it.
        preYy = NoArray(LinearMove.No).Ycoord

        ' Each pass moves the pulley by deltaX along Direction in degrees, recomputes the belt
        ' length on Main.Calc and adjusts the step, for at most 100000 passes.
        For i = 1 To 100000
            NoArray(LinearMove.No).Xcoord = NoArray(LinearMove.No).Xcoord + (deltaX * Cos(ToRadian(LinearMove.Direction)))    'X座標
            NoArray(LinearMove.No).Ycoord = NoArray(LinearMove.No).Ycoord + (deltaX * Sin(ToRadian(LinearMove.Direction)))    'Y座標

            BeltLength = Main.Calc.CalcBelt(Adjust.LayoutListW.Count, NoArray, bean)     'ベルト長さを計算する

            ' A length above 100000 is treated as out of range; every failing exit here returns
            ' the layout with No set to 0.
            If BeltLength.Length > 100000 Then          '移動量が限界超え　不可
                NoArray(LinearMove.No).No = 0
                Return NoArray(LinearMove.No)
            End If

            Errx = CSng(Adjust.FTargetLength) - BeltLength.Length         '誤差量
            ' A length within 0.005 of the target ends the search, but a net movement against
            ' Direction in X or in Y still counts as failure.
            If Abs(Errx) < 0.005 Then
                '誤差量がABSで 0.005未満だったら計算終了
                If Cos(ToRadian(LinearMove.Direction)) * (CSng(NoArray(LinearMove.No).Xcoord) - preXx) >= 0 And Sin(ToRadian(LinearMove.Direction)) * (CSng(NoArray(LinearMove.No).Ycoord) - preYy) >= 0 Then      '移動方向に間違いがない誤差範囲内は
                    Return NoArray(LinearMove.No)
                Else                                '逆に移動している    
                    NoArray(LinearMove.No).No = 0
                    Return NoArray(LinearMove.No)
                End If
            End If

            '内分してループのためのデルタ作成
            If Abs(Errx) <= Abs(preErrX) Then
                ' If the error shrank and changed sign the target lies between the last two
                ' positions, so the step is halved and reversed; a shrinking error of the same
                ' sign keeps the step, and a growing one also halves and reverses it. On the first
                ' pass preErrX is 0, so any non-zero error counts as growth, giving steps such as
                ' 10, −5, 2.5.
                If Errx * preErrX < 0 Then
                    deltaX = (-deltaX) / 2
                Else
                    '今回と前回のサインが一緒
                End If
            Else
                '発散している場合は符号を反転する
                deltaX = (-deltaX) / 2
            End If

            preErrX = Errx
            countLoop += 1
        Next

        ' Running out of passes also returns No 0.
        NoArray(LinearMove.No).No = 0
        Return NoArray(LinearMove.No)
    End Function

    ''' <summary>
    ''' 回転量の計算
    ''' </summary>
    ''' <param name="Adjust"></param>
    ''' <returns>レイアウト</returns>
    ''' <remarks></remarks>
    Public Function RotationalCal(ByVal Adjust As Adjustments, ByVal bean As VBeltBean) As Layout
        Dim loopTotal As Double                                  'ループ総数
        Dim NoArray(22) As Layout    'プーリーの数が最大20
        Const MAX_COUNT As Integer = 5000             '最大ループ回数

        ' Pivot, radius and direction come from Main.Adjust.RotationalMove; the Adjust argument
        ' supplies only the layout list and the target length.
        Dim RotationalMove As GarneLor.RotationalMove = Main.Adjust.RotationalMove
        Dim Rotational_direction As Integer = RotationalMove.Rotation
        Dim Adjust_length As Double = RotationalMove.Length
        Dim Adjust_length_x As Double = RotationalMove.X
        Dim Adjust_length_y As Double = RotationalMove.Y
        Dim BeltLength As GarneLor.BeltLength                       '計算結果（ベルト長さ）
        Dim CalculationResult As Double                         '誤差量
        Dim preErrX As Double                                '前回の誤差量
        Dim FugK As Boolean = False                              '初回の収束開始済み
        Dim deltaX As Double                                     '内分対応

        Dim Rot1stFlag As Boolean                                'フラグ　誤差コントロール用
        Dim MakeDegree As Double = 0                             '移動量度 
        Dim FirstSwich As Boolean = False                        '初期位置 他のプーリー移動に影響コントロール
        Dim radMagl As Double                                    'Radian計算用
        Dim deltRadian As Double = 0                             '再開位置の角度

        For i As Integer = 0 To Adjust.LayoutListW.Count - 1
            NoArray(i + 1) = Adjust.LayoutListW(i)
        Next

        ' Double.MinValue marks that no valid error exists yet, so the first valid position is not
        ' compared with anything.
        preErrX = Double.MinValue
        Rot1stFlag = False

        Dim countLoop As Integer = 0
        ' Direction 1 sweeps the pulley round the pivot in +2 degree steps and 0 in −2 degree
        ' steps; any other value returns at once with slot 0 of the array, which the copy loop
        ' leaves unfilled.
        If Rotational_direction = 1 Then
            deltaX = 2
        ElseIf Rotational_direction = 0 Then
            deltaX = -2
        Else
            ' !! エラー !!
            RotationalMove.No = 0
            Return NoArray(RotationalMove.No)
        End If
        ' The starting step is kept so the sweep can resume at full step after a bracket has been
        ' refined.
        Dim dltAng2 As Double
        dltAng2 = deltaX

        Do
            loopTotal += 1

            radMagl = ToRadian(MakeDegree)


            ' The pulley is placed on a circle of radius Length around (X, Y) at MakeDegree,
            ' measured from the positive X axis.
            NoArray(RotationalMove.No).Xcoord = Adjust_length_x + (Adjust_length * Cos(radMagl))      '移動量の計算　X
            NoArray(RotationalMove.No).Ycoord = Adjust_length_y + (Adjust_length * Sin(radMagl))      '移動量の計算　Y

            ' Each pass recomputes the belt on the shared Main.Calc instance with the moved array.
            BeltLength = Main.Calc.CalcBelt(Adjust.LayoutListW.Count, NoArray, bean)     'ベルト長さを計算する

            ' A zero length means the position failed the length calculation; if the error had
            ' been falling, the step is halved and reversed to back into the valid region, and the
            ' first such angle is kept in deltRadian for a later restart.
            If BeltLength.Length = 0 Then
                'NG
                '移動量の逆のフラグが立っている場合は、移動量を半減させて逆移動距離に対して比較を実施する
                If Rot1stFlag Then
                    If deltRadian = 0 Then
                        deltRadian = MakeDegree
                    End If
                    deltaX = deltaX / 2 * -1
                    Rot1stFlag = False
                    countLoop = 0
                End If
            Else
                ' FirstSwich records that the very first position was valid.
                If loopTotal = 1 Then
                    FirstSwich = True
                End If
                'OK
                If BeltLength.Length > 100000 Then                              '移動量が限界超え　不可
                    Exit Do
                End If

                CalculationResult = Adjust.FTargetLength - BeltLength.Length            '誤差量
                ' ＊発散処理＊
                If Abs(CalculationResult) < 0.005 Then
                    '誤差量がABSで 0.005未満だったら計算終了!!
                    radMagl = CDbl(IIf(Sign(radMagl) >= 0, radMagl, ToRadian(360) - Abs(radMagl)))
                    Return NoArray(RotationalMove.No)
                End If

                ' Once a previous error exists, a shrinking error sets Rot1stFlag, and a growing
                ' error after a shrinking one halves and reverses the step while keeping the angle
                ' for a restart. Growth without earlier shrinkage leaves the step alone, so the
                ' sweep goes on.
                If preErrX > Double.MinValue Then
                    If Abs(CalculationResult) <= Abs(preErrX) Then              '--------- 収束傾向？
                        '収束傾向
                        Rot1stFlag = True
                    Else                                                        '--------- 発散傾向？
                        If Rot1stFlag Then
                            '発散傾向
                            deltaX = deltaX / 2 * -1
                            Rot1stFlag = False
                            countLoop = 0
                            If deltRadian = 0 Then
                                deltRadian = MakeDegree
                            End If
                        Else
                            '0点クロスがない
                        End If
                    End If
                End If

                preErrX = CalculationResult                                '前回の誤差を保持する

                ' When the first position was invalid, the first valid one is flagged as
                ' converging once, guarded by FugK, so a later rise in error refines the step
                ' straight away.
                If Not FirstSwich And Not FugK Then                '最初からしてみる必要あり
                    Rot1stFlag = True
                    FugK = True
                End If
            End If

            ' A converging step that would carry the angle past ±360 degrees is halved and
            ' reversed instead, and deltRadian is set to 360 so the search ends rather than
            ' restarts once the step runs out.
            If Rot1stFlag AndAlso Abs(MakeDegree + deltaX) > 360 Then
                '移動量より誤差がひろくなるので見直し
                deltaX = deltaX / 2 * -1
                Rot1stFlag = False
                countLoop = 0
                deltRadian = 360
            ElseIf Abs(MakeDegree) > 360 Then
                deltRadian = 360
            End If

            ' Once the step has shrunk below 1e-7 without reaching the target and a restart angle
            ' is recorded, the sweep resumes from that angle at the original ±2 step with the
            ' flags reset; a restart angle of 360 ends the loop instead.
            If Abs(deltaX) < 0.0000001 And Not Abs(deltRadian) = 0 Then
                If Not Abs(deltRadian) = 360 Then
                    deltaX = dltAng2
                    MakeDegree = deltRadian
                    deltRadian = 0
                    countLoop = 0
                    Rot1stFlag = False
                End If
                If Abs(deltRadian) >= 360 Then
                    Exit Do
                End If
            End If

            MakeDegree += deltaX
            ' The loop ends after more than 5000 steps since the last reset, or when the step
            ' falls below 1e-10.
            countLoop += 1

        Loop Until countLoop > MAX_COUNT OrElse Abs(deltaX) < 10 ^ -10      ' 収束判定

        ' Leaving the loop without a match returns the pulley with No 0.
        NoArray(RotationalMove.No).No = 0
        Return NoArray(RotationalMove.No)
    End Function

    Public Overloads Function RotationalClic(ByVal x As Single, ByVal y As Single, ByVal RotationalMove As GarneLor.RotationalMove, ByVal LayoutW As Layout) As Layout
        Dim result As New GarneLor.Layout
        ' The base works on a fresh GarneLor.Layout and only its X and Y are copied into LayoutW;
        ' every other LayoutW field stays as passed in.
        result = MyBase.RotationalClic(x, y, RotationalMove, result)
        LayoutW.Xcoord = result.Xcoord
        LayoutW.Ycoord = result.Ycoord
        Return LayoutW

    End Function

    Public Overloads Function CalcTensionLine(ByVal Adjust As Adjustments) As GarneLor.CalcTension
        Dim wAdjust As New GarneLor.Adjustments
        wAdjust.RotationalMove = Adjust.RotationalMove
        wAdjust.LayoutList = New List(Of GarneLor.Layout)
        ' The base receives one empty GarneLor.Layout per layout, so only the count carries over.
        For Each Value As Layout In Adjust.LayoutList
            wAdjust.LayoutList.Add(New GarneLor.Layout)
        Next
        ' The base's CalcLength arrays are pointed at this instance's arrays, not copied, so the
        ' base uses the geometry of the last length calculation here; spanLength and cent are not
        ' handed over.
        MyBase.CalcLength.X = Me.CalcLength.X
        MyBase.CalcLength.Y = Me.CalcLength.Y
        MyBase.CalcLength.R = Me.CalcLength.R
        MyBase.CalcLength.ang3 = Me.CalcLength.ang3
        MyBase.CalcLength.ContactAngle = Me.CalcLength.ContactAngle

        Return MyBase.CalcTensionLine(wAdjust)

    End Function

    Public Overloads Function CalcSpring(ByVal Adjust As Adjustments, ByVal x As Single, ByVal y As Single) As GarneLor.CalcSpring
        ' Only RotationalMove and SpringMove go to the base in a new GarneLor.Adjustments; its
        ' other members keep whatever a new instance holds.
        Dim wAdjust As New GarneLor.Adjustments
        wAdjust.RotationalMove = Adjust.RotationalMove
        wAdjust.SpringMove = Adjust.SpringMove

        Return MyBase.CalcSpring(wAdjust, x, y)

    End Function

    Public Overloads Function CalcSpring(ByVal Adjust As Adjustments) As GarneLor.CalcSpring
        ' Same wrapping as the overload that takes coordinates.
        Dim wAdjust As New GarneLor.Adjustments
        wAdjust.RotationalMove = Adjust.RotationalMove
        wAdjust.SpringMove = Adjust.SpringMove

        Return MyBase.CalcSpring(wAdjust)

    End Function

    Public Overloads Function CalcForth(ByVal Adjust As Adjustments) As GarneLor.CalcForth
        Dim wAdjust As New GarneLor.Adjustments
        wAdjust.RotationalMove = Adjust.RotationalMove
        wAdjust.SpringMove = Adjust.SpringMove

        Return MyBase.CalcForth(wAdjust)

    End Function
    Public Overloads Function CalcArmLength(ByVal Adjust As Adjustments, ByVal x As Single, ByVal y As Single) As Double
        Dim wAdjust As New GarneLor.Adjustments
        ' Only RotationalMove is passed on to the base.
        wAdjust.RotationalMove = Adjust.RotationalMove
        Return MyBase.CalcArmLength(wAdjust, x, y)


    End Function


    ''' <summary>
    ''' レイアウト情報コピー
    ''' 値を再設定
    ''' </summary>
    ''' <param name="LayoutList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CopyLayout(ByVal LayoutList As List(Of Layout)) As List(Of Layout)
        ' Entry i reads slot i of the span arrays, which length_cal filled for the span leaving
        ' pulley i, and slot i of ContactAngle, the wrap on pulley i, so the list order must match
        ' the last CalcBelt run on this instance.
        Dim NewLayoutList As New List(Of Layout)
        For i As Integer = 1 To LayoutList.Count
            Dim Layout As Layout = LayoutList(i - 1)
            Dim NewLayout As Layout = Layout
            ' ArcContact gets the wrap in degrees through ToAngle, ContactAngle the same wrap in
            ' radians.
            NewLayout.ArcContact = ToAngle(CalcLength.ContactAngle(i))
            NewLayout.ContactAngle = CalcLength.ContactAngle(i)
            NewLayout.SpanLen = CalcLength.spanLength(i)
            NewLayout.CenterDistance = CalcLength.cent(i)
            NewLayoutList.Add(NewLayout)
        Next

        Return NewLayoutList
    End Function

#End Region


#Region " 警告判定 "

    ''' <summary>
    ''' プーリー最小径を計算する
    ''' </summary>
    ''' <returns>警告メッセージ</returns>
    ''' <remarks></remarks>
    Public Function WarningMinPulley() As String
        Return ResourceMessage.MSG_053
    End Function


    ''' <summary>
    ''' プーリー最小径を計算する
    ''' </summary>
    ''' <param name="SpecID">仕様ID</param>
    ''' <param name="FormID">規格ID</param>
    ''' <param name="LayoutList">レイアウト情報List</param>
    ''' <returns>警告メッセージ</returns>
    ''' <remarks></remarks>
    Public Function WarningMinPulley(ByVal SpecID As Integer, ByVal FormID As Integer, ByVal LayoutList As List(Of Layout)) As String
        Dim Msg As String = ""    '警告メッセージ

        ' An empty string means no warning.
        If IsMinPulley(SpecID, FormID, LayoutList) Then        'プーリー最小径以下を判定
            Msg = WarningMinPulley()
        End If
        Return Msg

    End Function

    ''' <summary>
    ''' プーリ径下限 Idlerプーリー径が設定最小径以下です。
    ''' </summary>
    ''' <param name="SpecID"></param>
    ''' <param name="FormID"></param>
    ''' <param name="LayoutList">レイアウト情報List</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WarningMinIdlerPulley(ByVal SpecID As Integer, ByVal FormID As Integer, ByVal LayoutList As List(Of Layout)) As String
        Dim Msg As String = ""    '警告メッセージ

        Dim MinIdlerPulley As Double = _VBelt.GetForm(SpecID, FormID).MinIdlerPulley
        ' Flag 1 makes the check compare pitch diameters of LIO_IN layouts against the form's
        ' MinIdlerPulley.
        If IsMinIdlerPulley(MinIdlerPulley, LayoutList, 1) Then        'Idlerプーリー径が設定最小径以下を判定
            Msg = ResourceMessage.MSG_055
            ' The limit is converted with FromLength and rounded to two decimals away from zero,
            ' so 2.345 shows as 2.35; $2 then gets the unit text from config.
            Msg = Msg.Replace("$1", CStr(Utils.Round(CType(FromLength(MinIdlerPulley), Decimal), 2, System.MidpointRounding.AwayFromZero)))
            Msg = Msg.Replace("$2", config.Unit1)
        End If

        Return Msg

    End Function

    ''' <summary>
    ''' 後掛け角度制限
    ''' </summary>
    ''' <param name="LayoutList">レイアウト情報List</param>
    ''' <param name="angle">後掛け角度制限</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WarningRearAngle(ByVal LayoutList As List(Of Layout), ByVal angle As Double) As String
        Dim Msg As String = ""    '警告メッセージ
        ' $1 in the message receives the limit angle as passed in.
        If IsContactAngle(LayoutList, angle) Then
            Msg = ResourceMessage.MSG_034
            Msg = Msg.Replace("$1", CStr(angle))
        End If
        Return Msg
    End Function

    ''' <summary>
    ''' 選択本数
    ''' </summary>
    ''' <param name="BeltRecommend"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WarningNumberBelt(ByVal BeltRecommend As BeltRecommend, ByVal Nb As Double) As String
        Dim Msg As String = ""    '警告メッセージ
        If IsNumberBelt(BeltRecommend, Nb) Then
            Msg = ResourceMessage.MSG_051
        End If
        Return Msg
    End Function

    ''' <summary>
    ''' ベルト速度の警告判定をする
    ''' </summary>
    ''' <param name="conds"></param>
    ''' <remarks>
    ''' ベルト高速
    ''' </remarks>
    Public Function WarningBeltSpeed(ByVal conds As List(Of Conds)) As String
        Dim Msg As String = ""    '警告メッセージ
        Dim VeloLimit As Double   '基準ベルト速度
        Dim VeloMax As Double     '最大ベルト速度
        Dim VeloMaxview As Double     '最大ベルト速度
        Dim VeloLimit35 As Double
        Dim VeloLimit30 As Double


        ' Max over an empty list throws InvalidOperationException, so at least one condition is
        ' required.
        VeloMax = conds.Max(Function(s) s.Velocity)

        ' UILength "1" rounds to two decimals, any other value to whole numbers, and the limits
        ' are rounded the same way, so the comparison is made on displayed values.
        If config.UILength = "1" Then     'メートル  v/1000
            VeloMaxview = CDbl(Utils.Round(CType(FromVelocity(VeloMax), Decimal), 2, System.MidpointRounding.AwayFromZero))
            VeloLimit35 = CDbl(Utils.Round(CType(FromVelocity(35.0), Decimal), 2, System.MidpointRounding.AwayFromZero))
            VeloLimit30 = CDbl(Utils.Round(CType(FromVelocity(30.0), Decimal), 2, System.MidpointRounding.AwayFromZero))
        Else                            'インチ　ft/min 
            VeloMaxview = CDbl(Utils.Round(CType(FromVelocity(VeloMax), Decimal), 0, System.MidpointRounding.AwayFromZero))
            VeloLimit35 = CDbl(Utils.Round(CType(FromVelocity(35.0), Decimal), 0, System.MidpointRounding.AwayFromZero))
            VeloLimit30 = CDbl(Utils.Round(CType(FromVelocity(30.0), Decimal), 0, System.MidpointRounding.AwayFromZero))
        End If


        ' 35 is tested before 30, so 32 m/s gets MSG_059 with a limit of 30.00 and 36 m/s gets
        ' MSG_060 with 35.00; 30 m/s or less returns an empty string.
        If VeloMaxview > VeloLimit35 Then               '最大速度が基準速度を超えた
            '最大35m/sを超えた場合
            Msg = ResourceMessage.MSG_060
            VeloLimit = VeloLimit35
        ElseIf VeloMaxview > VeloLimit30 Then
            Msg = ResourceMessage.MSG_059
            VeloLimit = VeloLimit30
        Else
            Return String.Empty
        End If

        ' $1 gets the limit in the same precision as the comparison and $2 the matching unit
        ' label.
        If config.UILength = "1" Then     'メートル  v/1000
            Msg = Msg.Replace("$1", VeloLimit.ToString("0.00")).Replace("$2", "m/s")
        Else                            'インチ　ft/min 
            Msg = Msg.Replace("$1", VeloLimit.ToString("0")).Replace("$2", "fpm")
        End If

        Return Msg
    End Function

    ''' <summary>
    ''' 速度の表示がメートルかインチかで適切な数字を返す
    ''' </summary>
    ''' <param name="value">input</param>
    ''' <returns>output</returns>
    ''' <remarks></remarks>
    Private Function ViewVelocity(ByVal value As Double) As Double
        ' Same rounding as WarningBeltSpeed: two decimals for UILength "1", whole numbers
        ' otherwise.
        If config.UILength = "1" Then     'メートル  v/1000
            ViewVelocity = CDbl(Utils.Round(CType(FromVelocity(value), Decimal), 2, System.MidpointRounding.AwayFromZero))
        Else                            'インチ　ft/min 
            ViewVelocity = CDbl(Utils.Round(CType(FromVelocity(value), Decimal), 0, System.MidpointRounding.AwayFromZero))
        End If
    End Function

#End Region


#Region " ロジック関連 "

    ''' <summary>
    ''' プーリー最小径を判定する
    ''' </summary>
    ''' <param name="SpecID">仕様ID</param>
    ''' <param name="FormID">規格定</param>
    ''' <param name="LayoutList">レイアウト情報List</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsMinPulley(ByVal SpecID As Integer, ByVal FormID As Integer, ByVal LayoutList As List(Of Layout)) As Boolean
        '外側のプーリーの最小値を求める
        For i As Integer = 0 To LayoutList.Count - 1
            ' True as soon as any layout's pulley diameter is below the spec and form minimum; an
            ' empty list gives False.
            If CBool(LayoutList(i).PulleyDia < _VBelt.MinPulley(SpecID, FormID)) Then       '入力されたプーリー径行けった場合
                Return True
            End If
        Next
        Return False
    End Function

    Public Function IsMinInnerPulley(ByVal SpecID As Integer, ByVal FormID As Integer, ByVal wBeltRecommendList As List(Of BeltRecommend), ByVal flag As Integer) As Boolean
        '内側のプーリーの最小値を求める
        Dim Length As Integer
        Dim DriveList As List(Of GarneLor.Drive) = Main.Inputc.GetDriveList
        Length = Main.Input.GetDriveCount
        Dim Drive As GarneLor.Drive
        Dim LayoutList() As Layout
        Dim LayoutList00 As List(Of Layout)
        Dim NoSave As Integer
        Dim NoWork As Integer

        ' Only the last recommendation in the list is used, so the list must not be empty; slot 0
        ' of this array stays unfilled.
        Dim Beltx(wBeltRecommendList.Count) As BeltRecommend

        For i As Integer = 1 To wBeltRecommendList.Count
            Beltx(i) = wBeltRecommendList(i - 1)
        Next

        LayoutList00 = Beltx(wBeltRecommendList.Count).LayoutList

        ReDim LayoutList(LayoutList00.Count)

        NoSave = 0
        NoWork = 0

        ' Layouts are copied into a 1-based array, so LayoutList.Count − 1 below equals the number
        ' of layouts.
        For i As Integer = 1 To LayoutList00.Count
            LayoutList(i) = LayoutList00(i - 1)
        Next

        ' For each drive condition the candidate is the smallest loaded pulley (flag 1) or the
        ' smallest unloaded pulley with InOut DID_000 (other flags); conditions without a
        ' candidate are skipped, and the smallest candidate over all conditions is kept.
        For i As Integer = 1 To Length
            Drive = Main.Input.GetDrive(i)

            If flag = 1 Then
                NoWork = GetLoadPulleyNo(LayoutList, Drive, LayoutList.Count - 1)
            Else
                NoWork = GetPulleyNo(LayoutList, Drive, LayoutList.Count - 1)
            End If

            If NoWork = 0 Then
                Continue For
            End If

            '初回設定
            If NoSave = 0 Then
                NoSave = NoWork
            Else
                '最少SDプーリーレイアウト番号
                If LayoutList(NoSave).PulleyDia > LayoutList(NoWork).PulleyDia Then
                    NoSave = NoWork
                End If
            End If
        Next

        ' No candidate in any condition leaves nothing to report.
        If NoSave = 0 Then
            Return False
        End If

        ' Loaded candidates are checked against MinPulley, unloaded ones against
        ' MinInnerIdlerPulley.
        If flag = 1 Then
            If CBool(LayoutList(NoSave).PulleyDia < _VBelt.MinPulley(SpecID, FormID)) Then       '入力されたプーリー径以下だった場合
                Return True
            End If
        Else
            If CBool(LayoutList(NoSave).PulleyDia < _VBelt.MinInnerIdlerPulley(SpecID, FormID)) Then       '入力されたプーリー径以下だった場合
                Return True
            End If
        End If

        Return False
    End Function

    Public Function IsMinInnerPulleyNo(ByVal SpecID As Integer, ByVal FormID As Integer, ByVal wBeltRecommendList As List(Of BeltRecommend)) As Integer
        '内側のプーリーの最小値番号を求める
        Dim Length As Integer
        Dim DriveList As List(Of GarneLor.Drive) = Main.Inputc.GetDriveList
        Length = Main.Input.GetDriveCount
        Dim Drive As GarneLor.Drive
        Dim LayoutList() As Layout
        Dim LayoutList00 As List(Of Layout)
        Dim NoSave As Integer
        Dim NoWork As Integer

        ' Same search as IsMinInnerPulley, always through GetPulleyNo, returning the layout
        ' number; here a condition without a candidate is not skipped, and the first condition's
        ' result seeds NoSave even when it is 0.
        Dim Beltx(wBeltRecommendList.Count) As BeltRecommend

        For i As Integer = 1 To wBeltRecommendList.Count
            Beltx(i) = wBeltRecommendList(i - 1)
        Next

        LayoutList00 = Beltx(wBeltRecommendList.Count).LayoutList

        ReDim LayoutList(LayoutList00.Count)

        For i As Integer = 1 To LayoutList00.Count
            LayoutList(i) = LayoutList00(i - 1)
        Next

        For i As Integer = 1 To Length
            Drive = Main.Input.GetDrive(i)

            NoWork = GetPulleyNo(LayoutList, Drive, LayoutList.Count - 1)

            '初回設定
            If i = 1 Then
                NoSave = NoWork
            Else
                '最少SDプーリーレイアウト番号
                If LayoutList(NoSave).PulleyDia > LayoutList(NoWork).PulleyDia Then
                    NoSave = NoWork
                End If
            End If
        Next

        Return NoSave

    End Function

    Public Function GetLoadPulleyNo(ByVal LayoutList() As Layout, ByVal drivex As GarneLor.Drive, ByVal zn As Integer) As Integer
        '負荷側プーリーNo取得
        Dim NoMin As Double = 0
        Dim NoWork As Integer
        Dim dbLoad As List(Of GarneLor.Load)

        ' InputMode IMID_002 takes loaded pulleys from the load table (LoadChk DID_001) and
        ' ignores drivex; any other mode counts a pulley as loaded when its transmitted power in
        ' this condition is above 0.
        If (CDbl(Main.Input.InputMode) = Common.InputModeID.IMID_002) Then
            'テーブル選択
            dbLoad = Main.Input.GetLoadList()

            'テーブルの場合
            For i As Integer = 1 To zn
                '負荷側条件
                If dbLoad(i - 1).LoadChk = DriveID.DID_001 Then
                    'プーリー径を一時格納
                    Dim dngWork As Double = LayoutList(i).PulleyDia

                    'プーリー径比較
                    If NoMin = 0 Then
                        ' NoMin 0 means no candidate yet; ties keep the earlier layout because
                        ' only a strictly smaller diameter replaces it, and the result is 0 when
                        ' no layout qualifies.
                        NoMin = dngWork
                        NoWork = i
                    End If

                    '最少プーリーレイアウト番号
                    If NoMin > dngWork Then
                        NoMin = dngWork
                        NoWork = i
                    End If
                End If
            Next
        Else
            For i As Integer = 1 To zn
                '負荷側条件
                If CDbl(drivex.TransPowerList(i - 1)) > 0 Then
                    'プーリー径を一時格納
                    Dim dngWork As Double = LayoutList(i).PulleyDia

                    'プーリー径比較
                    If NoMin = 0 Then
                        NoMin = dngWork
                        NoWork = i
                    End If

                    '最少プーリーレイアウト番号
                    If NoMin > dngWork Then
                        NoMin = dngWork
                        NoWork = i
                    End If
                End If
            Next
        End If

        Return NoWork

    End Function


    Public Function GetPulleyNo(ByVal LayoutList() As Layout, ByVal drivex As GarneLor.Drive, ByVal zn As Integer) As Integer
        '非負荷側の最小プーリーNo取得
        Dim NoMin As Double = 0
        Dim NoWork As Integer
        Dim dbLoad As List(Of GarneLor.Load)

        ' Counterpart of GetLoadPulleyNo for unloaded pulleys: table mode needs LoadChk DID_000,
        ' other modes zero power, and both also need InOut DID_000. The result is 0 when none
        ' qualifies.
        If CDbl(Main.Input.InputMode) = Common.InputModeID.IMID_002 Then
            'テーブル選択
            dbLoad = Main.Input.GetLoadList()

            'テーブルの場合
            For i As Integer = 1 To zn
                '負荷側条件
                If dbLoad(i - 1).LoadChk = DriveID.DID_000 AndAlso LayoutList(i).InOut = DriveID.DID_000 Then
                    'プーリー径を一時格納
                    Dim dngWork As Double = LayoutList(i).PulleyDia

                    'プーリー径比較
                    If NoMin = 0 Then
                        NoMin = dngWork
                        NoWork = i
                    End If

                    '最少プーリーレイアウト番号
                    If NoMin > dngWork Then
                        NoMin = dngWork
                        NoWork = i
                    End If
                End If
            Next
        Else
            '公差辺不使用
            For i As Integer = 1 To zn
                '負荷側条件
                If CDbl(drivex.TransPowerList(i - 1)) = 0 AndAlso LayoutList(i).InOut = DriveID.DID_000 Then
                    'プーリー径を一時格納
                    Dim dngWork As Double = LayoutList(i).PulleyDia

                    'プーリー径比較
                    If NoMin = 0 Then
                        NoMin = dngWork
                        NoWork = i
                    End If

                    '最少プーリーレイアウト番号
                    If NoMin > dngWork Then
                        NoMin = dngWork
                        NoWork = i
                    End If
                End If
            Next
        End If

        Return NoWork

    End Function


    ''' <summary>
    ''' Idlerプーリー径が設定最小径以下を判定する
    ''' </summary>
    ''' <param name="MinIdlerPulley">Idlerプーリー径下限</param>
    ''' <param name="LayoutList">レイアウト情報List</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsMinIdlerPulley(ByVal MinIdlerPulley As Double, ByVal LayoutList As List(Of Layout), ByVal flg As Integer) As Boolean
        'Idlerプーリー径が設定最小径以下を判定
        For i As Integer = 0 To LayoutList.Count - 1
            If LayoutList(i).InOut = LayoutInOut.LIO_IN Then
                ' Only LIO_IN layouts are checked; flg 1 compares pitch diameters, flg 2 pulley
                ' diameters, and any other flg never reports.
                If flg = 1 Then
                    'ピッチ径での判定
                    If CBool(LayoutList(i).Pitch < MinIdlerPulley) Then       '入力されたプーリー径行けった場合
                        Return True
                    End If
                ElseIf flg = 2 Then
                    'プーリー径での判定
                    If CBool(LayoutList(i).PulleyDia < MinIdlerPulley) Then       '入力されたプーリー径行けった場合
                        Return True
                    End If
                End If
            End If
        Next
        Return False

    End Function

    ''' <summary>接触角度（後掛け部）判定する</summary>
    ''' <param name="LayoutList">レイアウト情報List</param>
    ''' <param name="angle">後掛け角度制限</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsContactAngle(ByVal LayoutList As List(Of Layout), ByVal angle As Double) As Boolean
        '後掛け部の接触角度を判定
        For i As Integer = 1 To LayoutList.Count
            ' CalcLength.ContactAngle(i) is the wrap on pulley i from the last length calculation
            ' on this instance; a wrap of 150 degrees leaves 30, so a limit of 40 reports it.
            If LayoutList(i - 1).InOut = LayoutInOut.LIO_IN Then    'IDを判定
                '  180 - 接触角度が設定角度未満を判定する
                If (180 - ToAngle(CalcLength.ContactAngle(i))) < angle Then
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' 計算上必要な必要本数を判定する
    ''' </summary>
    ''' <param name="BeltRecommend">推奨本数</param>
    ''' <param name="Nb">最大SF値時の選択本数</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsNumberBelt(ByVal BeltRecommend As BeltRecommend, ByVal Nb As Double) As Boolean
        ' A need of 2.3 rounds up to 3, so Nb 2 is reported and Nb 3 is not.
        If Nb < Math.Ceiling(BeltRecommend.CalcNum) Then       'キャパシティ計算による必要本数が不足
            Return True
        End If
        Return False
    End Function

#End Region


#Region " ログ関連 "

    Public Function FlashLog() As String
        Dim sb As New StringBuilder
        Dim tab As String = "     "
        ' Puts the length dump and FlashLog_Arm's output between start and end markers.
        With sb
            .Append("Class Calc >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            .Append(FlashLog_Length())
            .Append(FlashLog_Arm())
            .Append("Class Calc <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return sb.ToString()
    End Function

    Public Function FlashLog_Length() As String
        Dim sb As New StringBuilder
        Dim tab As String = "     "
        With sb
            .Append("CalcLength >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)
            .Append("長さ計算:CalcLength").Append(vbCrLf)
            .Append("軸Noの最大値 pullyNoMax:").Append(CalcLength.pullyNoMax.ToString()).Append(vbCrLf)
            .Append("レイアウト条件分").Append(vbCrLf)
            ' Every slot is written, including index 0 and the wrap-around copies at 1 and
            ' pullyNoMax + 2, so the dump shows the raw array layout rather than one entry per
            ' pulley.
            For i As Integer = 0 To CalcLength.R.Count - 1
                .Append(tab).Append("----->>").Append(vbCrLf)
                .Append(tab).Append("外径 R(" & i.ToString & "):").Append(CalcLength.R(i).ToString()).Append(vbCrLf)
                .Append(tab).Append("X座標 X(" & i.ToString & "):").Append(CalcLength.X(i).ToString()).Append(vbCrLf)
                .Append(tab).Append("Y座標 Y(" & i.ToString & "):").Append(CalcLength.Y(i).ToString()).Append(vbCrLf)
                .Append(tab).Append("スパン長 spanLength(" & i.ToString & "):").Append(CalcLength.spanLength(i).ToString()).Append(vbCrLf)
                .Append(tab).Append("接触角度 ContactAngle(" & i.ToString & "):").Append(CalcLength.ContactAngle(i).ToString()).Append(vbCrLf)
                .Append(tab).Append("軸間距離 cent(" & i.ToString & "):").Append(CalcLength.cent(i).ToString()).Append(vbCrLf)
                .Append(tab).Append("描画用角度 ang3(" & i.ToString & "):").Append(CalcLength.ang3(i).ToString()).Append(vbCrLf)
            Next
            .Append("CalcLength <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return sb.ToString()
    End Function

#End Region

End Class
