Imports Xunit

Public Class ParseArgumentsTests

    ' Main reads its options through ParseArguments: word options with "=", single letters with
    ' "=" on the last letter, flag clusters and positional values.
    <Fact>
    Public Sub ParsesTheOptionsMainReads()
        Dim args = Base.Helper.ParseArguments({"--process=sleep", "-vt=5000", "-kr", "extra"})
        Dim pairs = args.Select(Function(a) a.Name & "=" & a.Value).ToArray()
        Assert.Equal({"process=sleep", "t=5000", "v=True", "k=True", "r=True", "Value0=extra"}, pairs)
    End Sub

    <Fact>
    Public Sub WordOptionWithoutValueIsTrue()
        Dim args = Base.Helper.ParseArguments({"--verbose"})
        Assert.Equal("verbose", args.Single().Name)
        Assert.Equal(Boolean.TrueString, args.Single().Value)
    End Sub

End Class
