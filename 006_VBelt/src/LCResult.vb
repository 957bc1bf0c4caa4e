' Turns a calculated belt length into a standard belt name and collects the warning messages for
' the adjusted layout.
Imports ClassLibrary
Imports ClassLibrary.config
<Serializable>
Public Class LCResult
    Inherits Result

    Public Overrides Function GetBeltSize(ByVal BeltRecommend As BeltRecommend) As String
        Dim wBeltSize As Object = Nothing

        ' The standard list is rebuilt for this candidate before matching. A StdBeltLength of 0 in
        ' the match result counts as no match, and the MSG_031 resource text is returned instead.
        Main.LCAdjust.crtStdBeltList(BeltRecommend)
        Dim wMatchedBeltResult As StdBeltNames =
            Main.LCAdjust.MatchStdBeltLength(BeltRecommend.CalcLength, Main.LCAdjust.StdBeltList)
        If wMatchedBeltResult.StdBeltLength <> 0 Then
            Return wMatchedBeltResult.StdBeltName
        Else
            Return My.Resources.ResourceMessage.MSG_031
        End If
    End Function

    ''' <summary>
    ''' ベルトサイズの取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function GetBeltSize(ByVal calcLength As Double) As String

        ' Unlike the other overload, this one reuses StdBeltList as last built by crtStdBeltList,
        ' and it also stores the name in BeltSize.
        Dim wMatchedBeltResult As StdBeltNames =
            Main.LCAdjust.MatchStdBeltLength(calcLength, Main.LCAdjust.StdBeltList)

        If wMatchedBeltResult.StdBeltLength <> 0 Then
            BeltSize = wMatchedBeltResult.StdBeltName
        Else
            BeltSize = My.Resources.ResourceMessage.MSG_031
        End If
        Return BeltSize
    End Function

    ''' <summary>
    ''' 警告メッセージ表示
    ''' </summary>
    ''' <param name="conds">伝動動力リスト</param>
    ''' <param name="flag">リング品切れ表示フラグ(true)・表示しない(false)</param>
    ''' <remarks></remarks>
    Overloads Sub ViewWarningMsg(Optional ByRef conds As List(Of Conds) = Nothing, Optional flag As Boolean = False)
        '[Upd] V-Belt CR[2714] Vベルト CR[2742]

        WarningMessage.Clear()

        ' The message list is cleared first, so only warnings from this call remain. MSG_061 is
        ' added when UserType is "2" and flag is False.
        If "2".Equals(AppConfig.UserType) AndAlso Not flag Then
            '[Upd] Vベルト CR[2738]
            WarningMessage.Add(My.Resources.ResourceMessage.MSG_061)
        End If


        Dim strWarnig As String = ""

        ' Both checks read Main.LCAdjust.LayoutList, and the rear-angle check is called with 130.
        ' Each returned string is merged into WarningMessage through Utils.AddList.
        strWarnig = Main.LCCalc.WarningRearAngle(Main.LCAdjust.LayoutList, 130)
        WarningMessage = Utils.AddList(WarningMessage, strWarnig)

        strWarnig = Main.LCCalc.WarningMinIdlerPulley(Main.LCResult.SpecID, Main.LCResult.FormID, Main.LCAdjust.LayoutList)
        WarningMessage = Utils.AddList(WarningMessage, strWarnig)
    End Sub

End Class
