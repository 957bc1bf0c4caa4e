' Checks that Result's file reading converts values from the file's units into the current ones
' and leaves config as it found it, and that ResetAll keeps the print flag and the recalculated
' tension.
Imports ClassLibrary
Imports FSBelt

Public Class ResultTests

    <Fact>
    Public Sub FromXML_ConvertsFileUnitsToCurrentAndRestoresConfig()
        config.UILength = "1"
        config.UIForce = "1"
        Dim r As New Result()
        r.DInitialTension = 100 ' lb in the file
        ' The file's length and force codes are both 2: 100 lb becomes 100 / 2.2046 × 9.80665 ≈
        ' 444.8 N in all three tension fields.
        r.FromXML("2", "2")
        Dim n As Double = 100 / 2.2046 * 9.80665
        Assert.Equal(n, r.InitialTension, 9)
        Assert.Equal(n, r.DInitialTension, 9)
        Assert.Equal(n, r.FDInitialTension, 9)
        Assert.Equal("1", config.UIForce)
        Assert.Equal("1", config.UILength)
    End Sub

    <Fact>
    Public Sub ResetAll_ClearsDataButKeepsPrintFlagAndReCalcTension()
        Dim r As New Result()
        Dim c As New Conds()
        c.ResultList = New List(Of Results)
        r.CondList.Add(c)
        r.SafeFact = 2.5
        r.PrintFlg = True
        r.ReCalcTension = 7
        ' Everything but PrintFlg and ReCalcTension goes back to empty or zero.
        r.ResetAll()
        Assert.Empty(r.CondList)
        Assert.Equal(0.0, r.SafeFact)
        Assert.Equal("", r.StdBeltWidths)
        Assert.True(r.PrintFlg)
        Assert.Equal(7.0, r.ReCalcTension)
    End Sub

End Class
