Public Class CalcTests

    <Fact>
    Public Sub CalcInputGivesCandidatesAndMakeRecommendFiltersThem()
        Master.Open()
        Master.TwoPulleyInput()
        Dim list As List(Of BeltRecommend) = V_Belt.Main.Input.CalcInput()
        ' Every form of every spec: 19 specs, the standard one with forms A and B.
        Assert.Equal(20, list.Count)
        Assert.All(list, Sub(r) Assert.InRange(r.CalcLength, 1470.0, 1480.0))
        Assert.All(list, Sub(r) Assert.True(r.SelNum >= 1))
        V_Belt.Main.Recommend.BeltRecommendList = list
        ' Form B needs a 125 mm pulley, so the 100 mm driver drops it.
        Assert.Equal(19, V_Belt.Main.Recommend.MakeRecommend(V_Belt.Main.Inputc))
        Assert.DoesNotContain(V_Belt.Main.Recommend.GetList(), Function(r) r.FormName = "B")
    End Sub

    <Fact>
    Public Sub AChosenFormThatDoesNotFitStopsWithItsMessage()
        Master.Open()
        Master.TwoPulleyInput(1, 2)
        V_Belt.Main.Recommend.BeltRecommendList = V_Belt.Main.Input.CalcInput()
        Dim ex = Assert.Throws(Of NoAvailableBeltFixedException)(Sub() V_Belt.Main.Recommend.MakeRecommend(V_Belt.Main.Inputc))
        Assert.Equal(1, CInt(ex.ErrNo))
        Assert.Contains("125", CStr(ex.ErrMsg))
    End Sub

End Class
