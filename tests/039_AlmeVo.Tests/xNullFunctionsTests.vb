' Checks the null-conversion helpers. Direction 0 reads a value into a safe default, and direction
' 1 writes it as a SQL literal, where allowNull chooses between NULL and an empty or default
' literal.
Imports Xunit
Imports AlmeVo

Public Class xNullFunctionsTests

    ''' <summary>
    ''' Blank text counts as missing. Written text is trimmed, quoted and has its apostrophes
    ''' doubled, so " O'Brien " becomes 'O''Brien'.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, 0, True, "")>
    <InlineData("abc", 0, True, "abc")>
    <InlineData(Nothing, 1, True, "NULL")>
    <InlineData(Nothing, 1, False, "''")>
    <InlineData("  ", 1, True, "NULL")>
    <InlineData("  ", 1, False, "''")>
    <InlineData(" O'Brien ", 1, True, "'O''Brien'")>
    Public Sub sNull_ReadsDefaultOrWritesSqlLiteral(value As String, dir As Integer, allowNull As Boolean, expected As String)
        Assert.Equal(expected, sNull(value, dir, allowNull))
    End Sub

    <Fact>
    Public Sub DBNull_ReadsAsDefaultAndWritesAsNull()
        Assert.Equal("", sNull(DBNull.Value))
        Assert.Equal(0, iNull(DBNull.Value))
        Assert.Equal(False, bNull(DBNull.Value))
        Assert.Equal(#1/1/2000#, dNull(DBNull.Value))
        Assert.Equal("NULL", sNull(DBNull.Value, 1))
        Assert.Equal("NULL", iNull(DBNull.Value, 1))
        ' With allowNull False, a missing date is written as the same 1/1/2000 that a read gives.
        Assert.Equal("'20000101 00:00:00'", dNull(DBNull.Value, 1, False))
    End Sub

    ''' <summary>
    ''' Halves round to even, so 2.5 reads as 2 and 3.5 as 4. Text that isn't a number, or that
    ''' overflows Integer like 3000000000, reads as 0.
    ''' </summary>
    <Theory>
    <InlineData("2.5", 0, True, "2")>
    <InlineData("3.5", 0, True, "4")>
    <InlineData("3000000000", 0, True, "0")>
    <InlineData("abc", 0, True, "0")>
    <InlineData("abc", 1, True, "NULL")>
    <InlineData("abc", 1, False, "0")>
    <InlineData("42", 1, True, "42")>
    Public Sub iNull_RoundsAndFallsBack(value As String, dir As Integer, allowNull As Boolean, expected As String)
        ' Compared as text because the write direction can return the word NULL instead of a
        ' number.
        Assert.Equal(expected, CStr(iNull(value, dir, allowNull)))
    End Sub

    <Fact>
    Public Sub bNull_WritesTrueAsOneAndReadsTextAsFalse()
        Assert.Equal(1, bNull(True, 1))
        Assert.Equal(True, bNull("1"))
        Assert.Equal(False, bNull("yes"))
    End Sub

    <Fact>
    Public Sub dNull_WritesDigitsOnlyDateLiteral()
        Assert.Equal("'20210305 07:08:09'", dNull(New Date(2021, 3, 5, 7, 8, 9), 1))
        Assert.Equal(#1/1/2000#, dNull("not a date"))
    End Sub

    <Fact>
    Public Sub LongConversions_ReportFailureThroughEx()
        ' These overloads give back the default value and hand the conversion failure out through
        ' the ByRef exception rather than throwing it.
        Dim ex As Exception = Nothing
        Assert.Equal(0, iNull64("abc", 0, True, ex))
        Assert.NotNull(ex)
        Dim ex2 As Exception = Nothing
        Assert.Equal(Guid.Empty, gNull(Nothing, 0, True, ex2))
        Assert.NotNull(ex2)
    End Sub

    <Theory>
    <InlineData("a,b", """a,b""")>
    <InlineData("it's", """it's""")>
    <InlineData("plain", "plain")>
    Public Sub dblQNullCond_QuotesOnlyCommaOrApostrophe(input As String, expected As String)
        Assert.Equal(expected, dblQNullCond(input))
    End Sub

End Class
