Imports Xunit

Public Class TokenizerTests
    <Fact>
    Public Sub GivesTokensInOrderThenEmpty()
        Dim tokens As New Tokenizer()
        tokens.SetInput("12;ABC;;7")
        tokens.SetDelimiter(";")
        Assert.Equal("12", tokens.NextToken())
        Assert.Equal("ABC", tokens.NextToken())
        Assert.Equal("", tokens.NextToken())
        Assert.Equal("7", tokens.NextToken())
        ' Past the last token every call gives String.Empty.
        Assert.Equal("", tokens.NextToken())
        Assert.Equal("", tokens.NextToken())
    End Sub

    <Fact>
    Public Sub NewInputDropsTheEarlierDelimiter()
        Dim tokens As New Tokenizer()
        tokens.SetInput("a;b")
        tokens.SetDelimiter(";")
        ' SetInput goes back to the default separator, a hidden string (String.Empty here), which
        ' leaves the line whole.
        tokens.SetInput("x;y")
        Assert.Equal("x;y", tokens.NextToken())
        Assert.Equal("", tokens.NextToken())
    End Sub
End Class
