' Builds the belt candidate for the current pulley layout. The entered spec and form become a
' single candidate. A deep copy of this input is refilled with unit-converted layouts and pitch
' values, and the belt length computed from that copy decides whether the candidate is kept. The
' layouts of this instance are not converted; only the copy made for each candidate is. SelSpecID
' and SelFormID must be set before CalcData runs, because each pitch is computed from them.
Imports ClassLibrary
Imports GarneLor

<Serializable>
Public Class LCInput
    Inherits Input


    ''' <summary>
    ''' プーリレイアウト情報の追加
    ''' </summary>
    ''' <param name="Layout">レイアウト構造体</param>
    ''' <remarks></remarks>
    Public Sub AddLayout(ByVal Layout As Layout)
        Dim LayoutList As List(Of Layout) = GetLayoutList()
        ' At most 20 layouts are kept. A call made when 20 are already stored returns without
        ' adding anything and without signalling it.
        If LayoutList.Count < 20 Then
            LayoutList.Add(Layout)
        End If
    End Sub

    ''' <summary>
    ''' 各条件を再現したプーリレイアウトでの計算・表示
    ''' </summary>
    ''' <returns>一覧表示対象ベルトリスト</returns>
    ''' <remarks></remarks>
    Public Function CalcInput() As List(Of BeltRecommend)
        Dim BeltRecommendList As New List(Of BeltRecommend)
        Dim NewBeltRecommendList As New List(Of BeltRecommend)
        Dim wLCInputc As New LCInput

        ' SetBeltRecommend returns one candidate built from SpecID and FormID, so this loop runs
        ' once.
        BeltRecommendList = SetBeltRecommend()
        For Each LRecmmend As BeltRecommend In BeltRecommendList

            'ベルト長さ計算　再現用
            Dim wVBeltBean As New VBeltBean
            wVBeltBean.SpecID = LRecmmend.SpecID
            wVBeltBean.FormID = LRecmmend.FormID
            ' These must be set on this instance before the deep copy and CalcData, because
            ' CalcData reads SelSpecID and SelFormID from the input to compute each pitch.
            SelSpecID = wVBeltBean.SpecID
            SelFormID = wVBeltBean.FormID

            '再現用情報の計算データ作成
            wLCInputc = GarneLor.DeepCopyHelper.DeepCopy(Of LCInput)(Me)
            CalcData(Me, wLCInputc)

            Dim wBeltLength As BeltLength
            wBeltLength = Main.LCCalc.CallCalcBelt(wLCInputc.GetLayoutList, wVBeltBean)
            LRecmmend.CalcLength = wBeltLength.Length
            ' CalcLength keeps the raw value for the zero test and for later standard-belt
            ' matching. BeltLength holds the value passed through Utils.Round with 2 digits and
            ' AwayFromZero.
            LRecmmend.BeltLength = Utils.Round(LRecmmend.CalcLength, 2, MidpointRounding.AwayFromZero)

            ' ベルト長さ0の場合は候補に上げない
            If LRecmmend.CalcLength = 0 Then
            Else
                wLCInputc.UpdateLayoutList(Main.LCCalc.CopyLayout(wLCInputc.GetLayoutList))

                '計算行情報の保持
                LRecmmend.LayoutList = wLCInputc.GetLayoutList
                LRecmmend.SumSpanLength = Main.LCCalc.SumSpanLength(wLCInputc.GetLayoutList)
                ' The drive pulley diameter is taken from the first layout of the copy, which
                ' config.ToLength has already converted.
                LRecmmend.DrivePully = wLCInputc.GetLayoutList(0).PulleyDia

                '候補ベルトとしてリストに入れる
                LRecmmend.CalcNum = 1
                ' Only candidates with a non-zero length reach the result, so an empty list means
                ' the layout produced a zero length.
                NewBeltRecommendList.Add(LRecmmend)
            End If
        Next

        Return NewBeltRecommendList
    End Function

    ''' <summary>
    ''' 計算データ作成処理
    ''' </summary>
    ''' <param name="input">計算入力情報</param>
    ''' <param name="inputc">再現用計算入力情報</param>
    ''' <remarks></remarks>
    Public Sub CalcData(ByVal input As LCInput, ByRef inputc As LCInput)

        ' Clearing first stops repeated calls from appending to layouts left from an earlier run.
        ' The 20-layout cap in AddLayout still applies.
        inputc.ClearLayout()

        ' GetLayout is read with 1-based indices, from 1 through GetLayoutCount.
        For i As Integer = 1 To input.GetLayoutCount()

            Dim wLayout As New Layout
            wLayout = input.GetLayout(i)

            '計算のためのサイズデータ長さへ変更
            wLayout.Xcoord = config.ToLength(wLayout.Xcoord)
            wLayout.Ycoord = config.ToLength(wLayout.Ycoord)
            wLayout.SpanLen = config.ToLength(wLayout.SpanLen)
            wLayout.CenterDistance = config.ToLength(wLayout.CenterDistance)
            ' The pitch below is computed from the converted PulleyDia, so this conversion must
            ' come before it.
            wLayout.PulleyDia = config.ToLength(wLayout.PulleyDia)

            'Pitch計算
            wLayout.Pitch = Main.LCCalc.CalcPitch(wLayout.PulleyDia, wLayout.InOut,
                input.SelSpecID, input.SelFormID)

            inputc.AddLayout(wLayout)
        Next
    End Sub

    ''' <summary>
    ''' ベルトを保持するBeltRecommendの構造体リスト生成
    ''' </summary>
    ''' <returns>BeltRecommendの構造体リスト</returns>
    ''' <remarks></remarks>
    Private Function SetBeltRecommend() As List(Of BeltRecommend)

        Dim BeltList As New List(Of BeltRecommend)

        Dim LRecmmend As New BeltRecommend
        '入力値をベルト結果候補リストへ設定
        LRecmmend.SpecID = SpecID
        LRecmmend.SpecName = Main.VBelt.SpecNm(SpecID)
        ' The form name is taken from the Forms collection of the spec, indexed by FormID.
        Dim wForm As Form = Main.VBelt.GetSpecs(LRecmmend.SpecID).Forms(FormID)

        LRecmmend.FormID = FormID
        LRecmmend.FormName = wForm.Name
        '[Add] V-Belt CR[2742]
        LRecmmend.MaxInitTension = 0
        LRecmmend.MaxVelocity = 0

        '[Add] v-belt[2778]
        LRecmmend.CondList = New List(Of Conds)
        BeltList.Add(LRecmmend)
        Return BeltList
    End Function

End Class
