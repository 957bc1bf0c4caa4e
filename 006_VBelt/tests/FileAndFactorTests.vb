Public Class FileAndFactorTests

    <Fact>
    Public Sub AServiceFactorWithoutRunningTimeIsZero()
        ' The full sum (Ko + Ke) is checked through the dialog in DialogTests.
        Master.Open()
        Dim sf As New V_Belt.ServiceFactor()
        sf.Application = 2
        sf.DrivingUnit = 2
        sf.UseEnvironments.Add(1)
        Assert.Equal(0.0, V_Belt.Main.VFact.GetSF(sf))
    End Sub

End Class
