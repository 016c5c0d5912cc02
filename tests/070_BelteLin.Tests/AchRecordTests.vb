' Calls BelteLin's ACH record classes directly: an entry (Record6) or a batch (Record5) writes
' fixed-width lines into a StringBuilder through GenerateRecordString and adds to line, batch,
' hash, amount and entry counters passed ByRef, so they can run on across batches. Failures return
' False with a message in er. The file also covers reversing a written ACH file and which coupon
' types a coupon run accepts.
Imports System.Text
Imports AlmeVo.Enums
Imports BelteLin
Imports BelteLin.ACHClasses
Imports Xunit

Public Class AchRecordTests
    ''' <summary>
    ''' Every entry shares one account number, individual ID and name; Amount is set separately,
    ''' after the initializer.
    ''' </summary>
    Private Shared Function Entry(code As String, routing As String, amount As Decimal) As Record6
        Dim r As New Record6 With {.TransactionCodeField = code, .HomeownersBankAccountRoutingNum = routing,
            .HomeownersBankAccountNumber = "12345", .IndividualIDField = "UA1", .IndividualNameField = "Smith", .TraceNumberFieldLeft = "12100035"}
        r.Amount = amount
        Return r
    End Function

    ''' <summary>
    ''' Service class 200 and entry class PPD are fixed; the group and the one-time flag are what
    ''' vary between tests.
    ''' </summary>
    Private Shared Function NewBatch(group As ACHRecordGroup, oneTime As Boolean, ParamArray entries() As Record6) As Record5
        Dim b As New Record5 With {.R5ServiceClassCodeField = "200", .R5StandardEntryClassCodeField = "PPD", .RecordGroup = group, .OneTimeEntries = oneTime}
        b.Record6s.AddRange(entries)
        Return b
    End Function

    <Fact>
    Public Sub BatchControl_CountsEntriesHashesRoutingNumbersAndSplitsDebitsFromCredits()
        Dim batch = NewBatch(ACHRecordGroup.PPD, False, Entry("27", "123456789", 100.5D), Entry("22", "987654321", 20D))
        ' fileHash starts at 5 to show that the batch adds its hash to the running total: 5 +
        ' 111111110 = 111111115.
        Dim sb As New StringBuilder, lines = 0, batchNum = 1, fileHash As Long = 5, debits As Decimal = 0, credits As Decimal = 0, entries = 0, er = ""

        Assert.True(batch.GenerateRecordString(sb, lines, batchNum, fileHash, debits, credits, entries, "261214", "1200", er), er)

        ' The batch control is the last non-empty line written.
        Dim control = sb.ToString().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
        Assert.StartsWith("8200", control)
        ' The entry count of 2, zero-padded to six digits.
        Assert.Equal("000002", control.Substring(4, 6))
        Assert.Equal("0111111110", control.Substring(10, 10))        ' 12345678 + 98765432
        ' Amounts are written in cents: 100.50 becomes 10050.
        Assert.Equal("000000010050", control.Substring(20, 12))      ' debit (27/37) total
        Assert.Equal("000000002000", control.Substring(32, 12))      ' credit total
        ' Four lines: the batch header, two entries and the control.
        Assert.Equal(4, lines)
        ' The batch number is advanced for the next batch.
        Assert.Equal(2, batchNum)
        Assert.Equal(111111115L, fileHash)
        Assert.Equal(100.5D, debits)
        Assert.Equal(20D, credits)
        Assert.Equal(2, entries)
    End Sub

    <Fact>
    Public Sub BatchControl_KeepsTheRightmostTenDigitsOfALongHash()
        ' 101 entries, each contributing the eight digits 99999999 of its routing number to the
        ' hash.
        Dim many = Enumerable.Range(0, 101).Select(Function(i) Entry("22", "999999999", 1D)).ToArray()
        Dim sb As New StringBuilder, lines = 0, batchNum = 1, fileHash As Long = 0, debits As Decimal = 0, credits As Decimal = 0, entries = 0, er = ""

        Assert.True(NewBatch(ACHRecordGroup.PPD, False, many).GenerateRecordString(sb, lines, batchNum, fileHash, debits, credits, entries, "261214", "1200", er), er)

        Dim control = sb.ToString().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last()
        ' The control field keeps only the rightmost ten digits, while the running fileHash keeps
        ' the full sum.
        Assert.Equal("0099999899", control.Substring(10, 10))        ' 101 x 99999999 = 10099999899
        Assert.Equal(10099999899L, fileHash)
    End Sub

    <Fact>
    Public Sub Batch_WithABadRoutingNumber_FailsNamingTheUnitAccount()
        Dim sb As New StringBuilder, lines = 0, batchNum = 1, fileHash As Long = 0, debits As Decimal = 0, credits As Decimal = 0, entries = 0, er = ""

        ' Letters in the routing number make the batch fail, and the message names the entry by
        ' its individual ID and name.
        Assert.False(NewBatch(ACHRecordGroup.PPD, False, Entry("27", "12AB56789", 1D)).GenerateRecordString(sb, lines, batchNum, fileHash, debits, credits, entries, "261214", "1200", er))
        Assert.Contains("UA1, Smith", er)
    End Sub

    <Theory>
    <InlineData(ACHRecordGroup.WEB, True, "S ")>
    <InlineData(ACHRecordGroup.WEB, False, "R ")>
    <InlineData(ACHRecordGroup.PPD, True, "  ")>
    Public Sub EntryDetail_WebEntriesCarryTheSingleOrRecurringCode(group As ACHRecordGroup, oneTime As Boolean, expected As String)
        Dim sb As New StringBuilder, lines = 0, er = ""

        ' 12.50 is written as 1250 cents in the ten-digit amount field.
        Assert.True(Entry("27", "123456789", 12.5D).GenerateRecordString(sb, lines, "261214", "1200", group, oneTime, er), er)

        Dim line = sb.ToString().TrimEnd()
        Assert.Equal(94, line.Length)
        Assert.Equal("0000001250", line.Substring(29, 10))
        ' Only WEB entries carry a code here, S for one-time and R for recurring; a PPD entry
        ' leaves both characters blank.
        Assert.Equal(expected, line.Substring(76, 2))
        ' The trace number is TraceNumberFieldLeft followed by seven zeros.
        Assert.Equal("121000350000000", line.Substring(79, 15))
    End Sub

    <Fact>
    Public Sub Reversal_OfAFileWithoutExtension_TurnsDebitsIntoCredits()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(dir)
        ' The reversed file is written beside the input under the input's name prefixed with
        ' REVERSED_; the backslash assumes Windows paths.
        Dim reversed = dir & "\REVERSED_ach"
        Try
            ' Two entry lines, with transaction codes 27 and 22 after the record type 6.
            IO.File.WriteAllLines(IO.Path.Combine(dir, "ach"), {"627123456789", "622987654321"})
            Dim er = ""
            Assert.True(New ACHInverter().InvertfileCD(IO.Path.Combine(dir, "ach"), er), er)
            ' 27 and 22 swap places, and every other character of each line stays the same.
            Assert.Equal({"622123456789", "627987654321"}, IO.File.ReadAllLines(reversed))
        Finally
            IO.File.Delete(reversed)
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Theory>
    <InlineData(CouponTypes.SouthData, True)>
    <InlineData(CouponTypes.SouthDataStatementsQrCode, False)>
    <InlineData(CouponTypes.PagePerPageStatements, False)>
    Public Sub CouponRun_RefusesStatementFormats(type As CouponTypes, producible As Boolean)
        ' Of these three, only SouthData can be produced by a coupon run.
        Assert.Equal(producible, CouponOutputRules.IsProducibleByCouponRun(type))
    End Sub
End Class
