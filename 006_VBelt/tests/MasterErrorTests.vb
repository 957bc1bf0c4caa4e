''' <summary>
''' Checks GetMst's errors: NotExistsException for an unknown area, and, after temporarily editing
''' V_Belt_nam.xml, InvaildDataException naming ValueY and DataDuplicateException for a repeated
''' SpecID.
''' </summary>
Public Class MasterErrorTests

    <Fact>
    Public Sub UnknownAreaOrStandardHasNoMasterFile()
        Assert.Throws(Of NotExistsException)(Sub() Call New VBelt().GetMst("9", 0))
    End Sub

    <Fact>
    Public Sub BrokenMasterFileNamesTheFileAndNode()
        Dim file As String = Path.Combine(Master.Dir, "Mst", "V_Belt", "V_Belt_nam.xml")
        Dim keep As String = IO.File.ReadAllText(file)
        Try
            IO.File.WriteAllText(file, keep.Replace("<ValueY>15</ValueY>", "<ValueY>x</ValueY>"))
            Dim ex = Assert.Throws(Of InvaildDataException)(Sub() Call New VBelt().GetMst("3", 0))
            Assert.Equal("ValueY", ex.ItemNM)
            IO.File.WriteAllText(file, keep.Replace("SpecID=""6""", "SpecID=""1"""))
            Assert.Throws(Of DataDuplicateException)(Sub() Call New VBelt().GetMst("3", 0))
        Finally
            ' Runs even when an assertion fails, so later tests read the unaltered master file.
            IO.File.WriteAllText(file, keep)
        End Try
    End Sub

End Class
