' Keeps belt candidates up to date and writes them out as text. SaveLayout copies the positions
' and contact results held in Main.LCAdjust into the candidate currently shown, then stores it
' back with SetRecommend. MakeRecommend removes zero-length candidates and sets FlgMinPulley.
' FlashLog and FlashLog_BeltRecommend dump the selection and every candidate, including each of
' its layouts, into one multi-line string.
Imports ClassLibrary
<Serializable>
Public Class LCRecommend
    Inherits Recommend
    ''' <summary>現在表示している行の座標情報を保存</summary>
    Public Overrides Sub SaveLayout()
        ' Edits are made on the value from GetRecommend and handed back through SetRecommend at
        ' the end of the method.
        Dim wBeltRecommend As BeltRecommend = Me.GetRecommend()
        '現在表示している行の座標情報を保存
        For i As Integer = 0 To wBeltRecommend.LayoutList.Count - 1
            ' Entries are paired by index, so Main.LCAdjust.LayoutList needs at least as many
            ' entries as the candidate's list. Only position, contact and span fields are copied;
            ' No, InOut, PulleyDia and Pitch keep the candidate's values.
            Dim wLCLayout = Main.LCAdjust.LayoutList(i)

            Dim SelRecommendLayout As Layout = wBeltRecommend.LayoutList.Item(i)
            SelRecommendLayout.Xcoord = wLCLayout.Xcoord
            SelRecommendLayout.Ycoord = wLCLayout.Ycoord
            SelRecommendLayout.ArcContact = wLCLayout.ArcContact
            SelRecommendLayout.ContactAngle = wLCLayout.ContactAngle
            SelRecommendLayout.SpanLen = wLCLayout.SpanLen
            SelRecommendLayout.CenterDistance = wLCLayout.CenterDistance
            ' Each layout is assigned back into the list after editing, so the change reaches the
            ' list entry.
            wBeltRecommend.LayoutList.Item(i) = SelRecommendLayout
        Next i

        '計算結果最新情報保持
        wBeltRecommend.CalcLength = Main.LCAdjust.CalcLength
        ' BeltLength receives LCAdjust.CalcLength as it is, without the Utils.Round step used in
        ' LCInput.CalcInput.
        wBeltRecommend.BeltLength = Main.LCAdjust.CalcLength  '[Add] Vベルト CR[2743]
        ' The total span length is recomputed from the updated layouts, so it matches the span
        ' values just copied.
        wBeltRecommend.SumSpanLength = Main.LCCalc.SumSpanLength(wBeltRecommend.LayoutList)
        SetRecommend(wBeltRecommend)
    End Sub


    ''' <summary>
    ''' ベルト候補作成
    ''' </summary>
    ''' <param name="inputc">計算入力情報</param>
    ''' <returns>ベルト候補件数</returns>
    ''' <remarks></remarks>
    Public Function MakeRecommend(ByVal inputc As Input) As Integer

        Dim wLoadTol As Double = Main.VFact.GetLoadTolerance()
        Dim wCount As Integer

        Dim wMinimumNo As Integer = inputc.GetMinPulleyNo
        Dim wFlgMinPulley As Boolean = False

        ' The loop walks a copy of BeltRecommendList, so removing entries from the original does
        ' not break the enumeration.
        For Each PRecommend As BeltRecommend In New List(Of BeltRecommend)(BeltRecommendList)
            wFlgMinPulley = False
            ' Zero-length candidates met before the first non-zero one are removed. The first
            ' non-zero candidate sets FlgMinPulley from IsMinPulley, and the count is returned at
            ' that point. If every candidate has zero length, all are removed and the final
            ' GetCount is returned.
            If PRecommend.CalcLength = 0 Then
                '[Upd] Vベルト CR[2712]
                BeltRecommendList.Remove(PRecommend)
            Else
                'featureNo2142
                wFlgMinPulley = Main.LCCalc.IsMinPulley(PRecommend.SpecID, PRecommend.FormID, PRecommend.LayoutList)
                FlgMinPulley = wFlgMinPulley
                wCount = GetCount()
                Return wCount
            End If
        Next
        Return GetCount()

    End Function

    Public Function FlashLog() As String
        Dim wStrBld As New System.Text.StringBuilder
        Dim A As String = "     "
        With wStrBld
            .Append("Class Recommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbNewLine)
            .Append("ベルト候補一覧選択行 RecommendID:").Append(Me.RecommendID.ToString).Append(vbNewLine)
            .Append("選択ベルト種別 SpecID:").Append(Me.SpecID.ToString).Append(vbNewLine)
            .Append("選択形 FormID:").Append(Me.FormID.ToString).Append(vbNewLine)
            .Append("ベルト候補構造体リスト BeltRecommendList:").Append(vbNewLine)
            ' Each candidate is written through FlashLog_BeltRecommend without a title, so no
            ' extra header or footer lines surround it.
            For Each wRecommend As BeltRecommend In Me.BeltRecommendList
                .Append(FlashLog_BeltRecommend(wRecommend))
            Next
            .Append("Class Recommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbNewLine)
        End With
        Return wStrBld.ToString
    End Function

    Public Function FlashLog_BeltRecommend(ByVal wBeltRecommend As BeltRecommend, Optional ByVal title As String = "") As String
        Dim wStrBld As New System.Text.StringBuilder
        ' A holds five spaces, used to indent the nested layout lines.
        Dim A As String = "     "
        With wStrBld
            ' A non-empty title adds matching opening and closing lines around the candidate's
            ' block.
            If title <> "" Then
                .Append(title + "処理中のBeltRecommend >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbNewLine)
            End If
            .Append("ベルト候補構造体 BeltRecommend:").Append(vbNewLine)
            .Append("----->>").Append(vbNewLine)
            .Append("ベルト種別ID SpecId:").Append(wBeltRecommend.SpecID.ToString).Append(vbNewLine)
            .Append("ベルト種別名 SpecName:").Append(wBeltRecommend.SpecName.ToString).Append(vbNewLine)
            .Append("形ID FormID:").Append(wBeltRecommend.FormID.ToString).Append(vbNewLine)
            .Append("形名 FormName:").Append(wBeltRecommend.FormName.ToString).Append(vbNewLine)
            .Append("ベルト長さ BeltLength:").Append(wBeltRecommend.BeltLength.ToString).Append(vbNewLine)
            .Append("計算ベルト長さ CalcLength:").Append(wBeltRecommend.CalcLength.ToString).Append(vbNewLine)
            .Append("計算ベルト本数 CalcNum:").Append(wBeltRecommend.CalcNum.ToString).Append(vbNewLine)
            .Append("選定ベルト本数 SelNum:").Append(wBeltRecommend.SelNum.ToString).Append(vbNewLine)
            .Append("駆動プーリ径 DrivePully:").Append(wBeltRecommend.DrivePully.ToString).Append(vbNewLine)
            .Append("最大ベルト速度 MaxVelocity:").Append(wBeltRecommend.MaxVelocity.ToString).Append(vbNewLine)
            .Append("理論初張力 MaxInitTension:").Append(wBeltRecommend.MaxInitTension.ToString).Append(vbNewLine)
            .Append("レイアウトリスト LayoutList:").Append(vbNewLine)

            ' Every layout is written as an indented block between the ----->> and <<-----
            ' markers.
            For Each wLayout As Layout In wBeltRecommend.LayoutList
                .Append(A).Append("----->>").Append(vbNewLine)
                .Append(A).Append("軸番号 No:").Append(wLayout.No.ToString).Append(vbNewLine)
                .Append(A).Append("X座標 Xcoord:").Append(wLayout.Xcoord.ToString).Append(vbNewLine)
                .Append(A).Append("Y座標 Ycoord:").Append(wLayout.Ycoord.ToString).Append(vbNewLine)
                .Append(A).Append("プーリ位置(0:内 1:外) InOut:").Append(wLayout.InOut.ToString).Append(vbNewLine)
                .Append(A).Append("プーリ径 PulleyDia:").Append(wLayout.PulleyDia.ToString).Append(vbNewLine)
                .Append(A).Append("ピッチ径 Pitch:").Append(wLayout.Pitch.ToString).Append(vbNewLine)
                .Append(A).Append("接触角度 ArcContact:").Append(wLayout.ArcContact.ToString).Append(vbNewLine)
                .Append(A).Append("接触角度(ラジアン) ContactAngle:").Append(wLayout.ContactAngle.ToString).Append(vbNewLine)
                .Append(A).Append("スパン長 SpanLen:").Append(wLayout.SpanLen.ToString).Append(vbNewLine)
                .Append(A).Append("軸間距離 CenterDistance:").Append(wLayout.CenterDistance.ToString).Append(vbNewLine)
                .Append(A).Append("<<-----").Append(vbNewLine)
            Next
            .Append("総スパン長 SumSpanLength:").Append(wBeltRecommend.SumSpanLength.ToString).Append(vbNewLine)
            .Append("伝動動力リスト CondList:").Append(vbNewLine)
            ' The condition list is formatted by Main.LCResult.FlashLog_CondList. Candidates built
            ' by LCInput.SetBeltRecommend start with an empty list here.
            .Append(Main.LCResult.FlashLog_CondList(wBeltRecommend.CondList))
            If title <> "" Then
                .Append(title + "処理中のBeltRecommend <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbNewLine)
            End If
        End With
        Return wStrBld.ToString
    End Function

End Class
