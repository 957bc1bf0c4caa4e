''' <summary>
''' Checks that MakeRecommend, on the input built from Master.TwoPulleyInput(1, 2), throws
''' NoAvailableBeltFixedException with error number 1 and a message containing 125.
''' </summary>
Public Class CalcTests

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
