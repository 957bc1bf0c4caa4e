Public Class FileAndFactorTests

    <Fact>
    Public Sub ServiceFactorComesFromTheFactorTables()
        Master.Open()
        Dim sf As New V_Belt.ServiceFactor()
        sf.Application = 2
        sf.DrivingUnit = 2
        sf.RunningTime = 3
        sf.UseEnvironments.Add(1)
        sf.UseEnvironments.Add(3)
        ' Ko (More, 2, hr3) 1.4 + Ke 0.1 + 0.2; the idlers all start at 0.
        Assert.Equal(1.7, V_Belt.Main.VFact.GetSF(sf), 6)
        sf.RunningTime = 0
        Assert.Equal(0.0, V_Belt.Main.VFact.GetSF(sf))
    End Sub

    <Fact>
    Public Sub SaveThenReadGivesTheInputBack()
        Master.Open()
        Master.TwoPulleyInput()
        V_Belt.Main.Recommend.BeltRecommendList = V_Belt.Main.Input.CalcInput()
        V_Belt.Main.Recommend.MakeRecommend(V_Belt.Main.Inputc)
        V_Belt.Main.Recommend.RecommendID = 0
        V_Belt.Main.Adjust.RecommendID = 0
        Dim rec As BeltRecommend = V_Belt.Main.Recommend.GetRecommend()
        V_Belt.Main.Result.SpecID = rec.SpecID
        V_Belt.Main.Result.FormID = rec.FormID
        V_Belt.Main.Result.Number = rec.SelNum
        Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_roundtrip.xml")
        Dim io As New V_Belt.FileIO()
        io.OpenFileName = file
        Assert.Equal(0, io.Save())

        Master.Open()
        Dim io2 As New V_Belt.FileIO()
        io2.OpenFileName = file
        Assert.Equal(0, io2.Read())
        Assert.Equal(2, V_Belt.Main.Input.GetLayoutCount())
        Assert.Equal(500.0, V_Belt.Main.Input.GetLayout(2).Xcoord)
        Assert.Equal(200.0, V_Belt.Main.Input.GetLayout(2).PulleyDia)
        Assert.Equal(1450.0F, V_Belt.Main.Input.GetDrive(1).Rpm)
        Assert.Equal(2.2, V_Belt.Main.Input.GetDrive(1).TransPowerList(1), 6)
    End Sub

End Class

Public Class DesignFileErrorTests

    Private Shared Function SavedFile() As String
        Master.Open()
        Master.TwoPulleyInput()
        V_Belt.Main.Recommend.BeltRecommendList = V_Belt.Main.Input.CalcInput()
        V_Belt.Main.Recommend.MakeRecommend(V_Belt.Main.Inputc)
        V_Belt.Main.Recommend.RecommendID = 0
        V_Belt.Main.Adjust.RecommendID = 0
        V_Belt.Main.Result.Number = V_Belt.Main.Recommend.GetRecommend().SelNum
        Dim file As String = Path.Combine(Path.GetTempPath(), "vbelt_error.xml")
        Dim io As New V_Belt.FileIO()
        io.OpenFileName = file
        io.Save()
        Return file
    End Function

    <Fact>
    Public Sub AFileOfAnotherAreaIsRefused()
        Dim file As String = SavedFile()
        Master.Open("3")
        Dim io As New V_Belt.FileIO()
        io.OpenFileName = file
        Assert.Throws(Of AreaDifferentException)(Function() io.Read())
    End Sub

    <Fact>
    Public Sub ABrokenFileIsRefusedAndKeepsTheInput()
        Dim file As String = SavedFile()
        System.IO.File.WriteAllText(file, System.IO.File.ReadAllText(file).Replace("<UILength>1</UILength>", "<UILength>x</UILength>"))
        Dim before As Input = V_Belt.Main.Input
        Dim io As New V_Belt.FileIO()
        io.OpenFileName = file
        Dim ex = Assert.Throws(Of InvaildDataException)(Function() io.Read())
        Assert.Equal("Input/UILength", ex.ItemNM)
        Assert.Same(before, V_Belt.Main.Input)
    End Sub

End Class
