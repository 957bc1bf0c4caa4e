' Shows that SetNumberOfIdlers updates only the slot whose Idx matches and ignores any other.
Imports FSBelt

Public Class ServiceFactorTests

    <Fact>
    Public Sub SetNumberOfIdlers_ReplacesMatchingSlotOnly()
        Dim sf As New ServiceFactor()
        Dim n As New NumberOfIdlers()
        n.Idx = 2
        n.Num = 3
        sf.SetNumberOfIdlers(n)
        n.Idx = 5
        ' Idx 5 matches none of the four slots 1 to 4, so nothing changes and no slot is added.
        sf.SetNumberOfIdlers(n)
        Dim slots = sf.GetNumberOfIdlers()
        Assert.Equal(4, slots.Count)
        Assert.Equal(New Integer() {1, 2, 3, 4}, slots.ConvertAll(Function(s) s.Idx).ToArray())
        Assert.Equal(New Integer() {0, 3, 0, 0}, slots.ConvertAll(Function(s) s.Num).ToArray())
    End Sub

End Class
