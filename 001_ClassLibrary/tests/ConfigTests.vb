''' <summary>
''' Checks config's unit switching: with the length and force codes "2" the unit labels change and
''' the To/From functions convert to and from metric values, the torque code takes the rpm into
''' account, and UIAreaTxt names a region in the chosen UI language.
''' </summary>
Public Class ConfigTests

    <Fact>
    Public Sub InchAndPoundMode_ConvertToMetric()
        config.UILength = "2"
        config.UIForce = "2"
        Assert.Equal("in", config.Unit1)
        Assert.Equal("fpm", config.Unit4)
        ' 2 in × 25.4 = 50.8 mm; 10 lbf ≈ 44.48 N; 1000 ft/min × 0.3048 / 60 = 5.08 m/s.
        Assert.Equal(50.8, config.ToLength(2), 6)
        Assert.Equal(2, config.FromLength(50.8), 6)
        Assert.Equal(44.48, config.ToTension(10), 2)
        Assert.Equal(5.08, config.ToVelocity(1000), 6)
        config.UILength = "1"
        config.UIForce = "1"
        Assert.Equal("mm", config.Unit1)
        Assert.Equal(2, config.ToLength(2))
        Assert.Equal(10, config.ToTension(10))
    End Sub

    <Fact>
    Public Sub TorqueCodes_UseSpeedAndInvert()
        config.Power = "5"
        Assert.Equal("Nm", config.Unit2)
        ' 100 Nm at 955 rpm gives 100 × 955 / 9550 = 10, and FromPower reverses it.
        Assert.Equal(10, config.ToPower(100, 955), 6)
        Assert.Equal(100, config.FromPower(10, 955), 6)
        config.Power = "3"
        ' Code 3 scales by 0.7457 per unit, and ToPowerFs does the same: 134.1 becomes 100.
        Assert.Equal(0.7457, config.ToPower(1), 6)
        Assert.Equal(100, config.ToPowerFs(100 / 0.7457), 6)
    End Sub

    <Fact>
    Public Sub UIAreaTxt_NamesRegionAndOtherStandard()
        Dim keep = Threading.Thread.CurrentThread.CurrentUICulture
        Try
            config.UILanguage = "1"
            config.ReSetChangeUICulture()
            ' Area 4 appends the standard's name in brackets, empty for the unknown standard 9,
            ' and area 5 gives an empty name.
            Assert.Equal("日本", config.UIAreaTxt("1", "0"))
            Assert.Equal("その他(DIN)", config.UIAreaTxt("4", "1"))
            Assert.Equal("その他()", config.UIAreaTxt("4", "9"))
            Assert.Equal("", config.UIAreaTxt("5", "0"))
            ' English: the en satellite gives the region names.
            config.UILanguage = "2"
            config.ReSetChangeUICulture()
            Assert.Equal("North America", config.UIAreaTxt("3", "0"))
        Finally
            ' ReSetChangeUICulture changes the thread's UI culture, so the one found at the start
            ' is put back.
            Threading.Thread.CurrentThread.CurrentUICulture = keep
        End Try
    End Sub

End Class
