''' <summary>
''' Shows that GetMessageOnly drops a bracketed icon-and-button tag wherever it stands and puts the
''' parameter in place of $1.
''' </summary>
Public Class MessageTests

    <Fact>
    Public Sub GetMessageOnly_StripsTagAndFillsParameter()
        Assert.Equal("Delete A?", Message.GetMessageOnly("[Question:YesNo]Delete $1?", "A"))
        Assert.Equal("File not found", Message.GetMessageOnly("[Hand:Ok]File not found"))
        Assert.Equal("ab", Message.GetMessageOnly("a[Asterisk:Ok]b"))
    End Sub

End Class
