''' <summary>
''' Pins down the Check helpers by example: IsNum's number flags, the inclusive range and
''' lower-limit checks that throw InvaildDataException, the empty-value check that throws
''' ValueNothingException naming file and item, and the unit-code checks.
''' </summary>
Public Class CheckTests

    <Theory>
    <InlineData("-1.5", 0, True)>
    <InlineData("-1.5", 1, False)>
    <InlineData("12", 2, True)>
    <InlineData("12.0", 2, False)>
    <InlineData("1e3", 0, False)>
    <InlineData("", 0, False)>
    Public Sub IsNum_FollowsSignAndIntegerFlags(s As String, f As Integer, expected As Boolean)
        ' The flag 0 lets a sign through, 1 refuses it, and 2 also refuses a decimal point, so
        ' "12.0" fails; exponent form and the empty string fail with flag 0.
        Assert.Equal(expected, Check.IsNum(s, f))
    End Sub

    <Fact>
    Public Sub ChkRange_BoundsInclusive_TruncatesBeforeComparing()
        Check.chkRange("10", 0, 10, 1)
        ' With the extra argument 2, 10.009 passes the upper bound 10, which the test name puts
        ' down to truncation before the compare.
        Check.chkRange("10.009", 0, 10, 1, 2)
        Assert.Throws(Of InvaildDataException)(Sub() Check.chkRange("10.5", 0, 10, 1))
        ' -1 lies inside -5..10 yet throws: the flag 1 refuses the sign before the bounds matter.
        Assert.Throws(Of InvaildDataException)(Sub() Check.chkRange("-1", -5, 10, 1))
    End Sub

    <Fact>
    Public Sub ChkOverNum_EqualFlagRejectsTheLimit()
        Check.chkOverNum("5", 5, 0, 1)
        ' The third argument 1 makes the limit itself fail, and 4.9 under the limit 5 fails even
        ' with 0.
        Assert.Throws(Of InvaildDataException)(Sub() Check.chkOverNum("5", 5, 1, 1))
        Assert.Throws(Of InvaildDataException)(Sub() Check.chkOverNum("4.9", 5, 0, 1))
    End Sub

    <Fact>
    Public Sub ChkNull_NamesCategoryAsFileAndItem()
        Dim ex = Assert.Throws(Of ValueNothingException)(Sub() Check.chkNull("", "UserType", "app.config"))
        Assert.Equal("app.config", ex.FileNM)
        Assert.Equal("UserType", ex.ItemNM)
        ' A single space is not treated as empty.
        Check.chkNull(" ", "UserType", "app.config")
    End Sub

    <Fact>
    Public Sub UnitCodeChecks_RejectCodesOutsideTheirLists()
        Check.chkUIStandard("0")
        Assert.Throws(Of InvaildDataException)(Sub() Check.chkUILength("0"))
        Assert.Throws(Of InvaildDataException)(Sub() Check.chkUIArea("5"))
    End Sub

End Class
