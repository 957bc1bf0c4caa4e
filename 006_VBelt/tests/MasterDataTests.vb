''' <summary>
''' Checks that loading the master data for each listed area and standard gives the expected spec
''' count from GetCntSpec.
''' </summary>
Public Class MasterDataTests

    <Fact>
    Public Sub MasterDataLoadsForEachAreaAndStandard()
        For Each a In {Tuple.Create("1", 0, 19), Tuple.Create("2", 0, 3), Tuple.Create("3", 0, 3), Tuple.Create("4", 0, 3), Tuple.Create("4", 1, 3), Tuple.Create("4", 2, 3)}
            Dim vb As New VBelt()
            vb.GetMst(a.Item1, a.Item2)
            Assert.Equal(a.Item3, vb.GetCntSpec())
        Next
    End Sub

End Class
