Imports Base.Extensions
Imports Xunit

Public Class StringExtensionsTests

    <Theory>
    <InlineData("8", "08:00")>
    <InlineData("830", "08:30")>
    <InlineData("1745", "17:45")>
    <InlineData("8:5", "08:05")>
    <InlineData("08:30:00", "08:30")>
    <InlineData("24", "")>
    <InlineData("12:60", "")>
    <InlineData("abc", "")>
    Public Sub ToTimeShortNormalisesTypedTimes(typed As String, expected As String)
        Assert.Equal(expected, typed.ToTimeShort())
    End Sub

    <Fact>
    Public Sub HoursAsTimeText()
        Assert.Equal("-01:30", (-1.5).ToTimeShort())
        Assert.Equal("123:30", 123.5.ToTotalTimeShort())
    End Sub

    <Fact>
    Public Sub CutStaysInsideTheText()
        Assert.Equal("Ha", "Hallo".Cut(2))
        Assert.Equal("Hallo", "Hallo".Cut(10))
        Assert.Equal("", "Hallo".Cut(-1))
        Assert.Equal("all", "Hallo".Cut(1, 3))
        Assert.Equal("o", "Hallo".Cut(4, 10))
        Assert.Equal("", CStr(Nothing).Cut(3))
    End Sub

    ' Lists are stored as ToDelimitedString(";") writes them and read back with ToListOfInt.
    <Fact>
    Public Sub ListOfIntReadsDelimitedText()
        Assert.Equal({1, 2, 3}, "1;2; 3;x;".ToListOfInt())
        Assert.Equal({4, 5}, {4, 5}.ToDelimitedString(";").ToListOfInt())
        Assert.Empty("".ToListOfInt())
    End Sub

    ' Stored secrets (passwords, login link token parts) must come back as they went in; text that
    ' was never encoded comes back unchanged when ThrowOnError is off, so module initialisers run.
    <Fact>
    Public Sub CryptRoundTripsAndToleratesForeignText()
        Dim secret As String = "Geheim: äöü ß;1"
        Dim stored As String = secret.Crypt(False, False)
        Assert.NotEqual(secret, stored)
        Assert.DoesNotContain(":", stored)
        Assert.Equal(secret, stored.Crypt(True, False))
        Assert.Equal(secret, secret.Crypt().Crypt(True))
        Assert.Equal("kein-Code", "kein-Code".Crypt(True, False))
        Assert.Throws(Of FormatException)(Function() "kein-Code".Crypt(True))
        Assert.Equal("", "".Crypt(True))
    End Sub

    <Theory>
    <InlineData(1.231, RoundType.Business, 1.23)>
    <InlineData(1.235, RoundType.Normal, 1.24)>
    <InlineData(1.231, RoundType.AlwaysUp, 1.24)>
    <InlineData(-1.239, RoundType.Up, -1.23)>
    <InlineData(1.239, RoundType.Down, 1.23)>
    <InlineData(1.239, RoundType.None, 1.239)>
    Public Sub RoundDecimalPerRoundType(value As Double, mode As RoundType, expected As Double)
        Assert.Equal(CDec(expected), CDec(value).RoundDecimal(0.01, mode))
    End Sub

    ' Whole steps as VacYear rounds vacation to half days; a Double rounds like its decimal text.
    <Fact>
    Public Sub RoundDecimalWholeStepsAndDoubles()
        Assert.Equal(12D, (9.2D / 4).RoundDecimal(1, RoundType.AlwaysUp) * 4)
        Assert.Equal(1.01D, 1.005.RoundDecimal(0.01))
    End Sub

End Class
