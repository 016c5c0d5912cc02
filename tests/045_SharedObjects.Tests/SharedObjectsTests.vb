' Covers the SharedObjects helpers: OCR scan lines, base64 encryption, money padding under another
' culture, bank-day logic, payment-type masks, the shared client and report lists, closing dates,
' user serialization, billing records and a date dialog. The client lookups keep what
' LoadClientNames loaded in Globals, where it stays visible to later code in the same process.
Imports Xunit
Imports SharedObjects
Imports PT = AlmeVo.Enums.PaymentTypes
Imports SL = AlmeVo.Enums.ScanLineTypes

Public Class FunctionsTests
    ''' <summary>
    ''' The same inputs give a differently laid-out line for each scan-line type, with 123 and 45
    ''' zero-padded in both.
    ''' </summary>
    <Theory>
    <InlineData(SL.Renmerex, "0001230000000045001250")>
    <InlineData(SL.CorpComm, "00120123000000004500000012500")>
    Public Sub BuildOCRLine_PadsFieldsAndAddsCheckDigit(slt As SL, expected As String)
        Assert.Equal(expected, Functions.BuildOCRLine("12", "", "123", "45", "Doe", "Jo", "", 12.5D, 0D, #1/1/2025#, #1/1/2025#, slt))
    End Sub

    <Fact>
    Public Sub BuildOCRLine_NegativeAmountPrintsAsZero()
        Assert.Equal("0001230000000045000000", Functions.BuildOCRLine("1", "", "123", "45", "", "", "", -5D, 0D, Today, Today, SL.Renmerex))
    End Sub

    <Fact>
    Public Sub Encrypt64_RoundTripsAndBadInputGivesEmpty()
        ' The encrypted text differs from the input and decrypts back to it. Text that isn't
        ' base64 decrypts to an empty string rather than throwing.
        Dim enc = Functions.ENCRYPT64("secret text")
        Assert.NotEqual("secret text", enc)
        Assert.Equal("secret text", Functions.DECRYPT64(enc))
        Assert.Equal("", Functions.DECRYPT64("not base64 !"))
    End Sub

    <Fact>
    Public Sub PadValueMoney_KeepsTheCentsUnderACommaCulture()
        Dim was = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE the decimal separator is a comma, but the result still holds the cents:
        ' 1234.5 gives 123450, padded to 10 digits.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal("0000123450", Functions.PadValueMoney(1234.5D, 10))
        Finally
            ' Restores the thread's culture so that later tests on the same thread don't run under
            ' de-DE.
            Threading.Thread.CurrentThread.CurrentCulture = was
        End Try
    End Sub
End Class

Public Class HolidaysTests
    ''' <summary>
    ''' The returned day is always before the given one, even when the given day is itself a bank
    ''' day.
    ''' </summary>
    <Theory>
    <InlineData("2024-07-10", "2024-07-09")> ' any weekday goes back one day
    <InlineData("2024-07-08", "2024-07-05")> ' Monday goes to Friday
    <InlineData("2024-07-07", "2024-07-05")> ' Sunday goes to Friday
    <InlineData("2024-07-05", "2024-07-03")> ' skips Independence Day
    <InlineData("2024-01-16", "2024-01-12")> ' MLK day, third Monday
    <InlineData("2024-05-28", "2024-05-24")> ' Memorial Day, last Monday
    <InlineData("2024-11-29", "2024-11-27")> ' Thanksgiving, fourth Thursday
    <InlineData("2026-07-06", "2026-07-02")> ' Saturday holiday observed on Friday
    Public Sub GetLastBankDate_SkipsWeekendsAndFederalHolidays(d As String, expected As String)
        Assert.Equal(Date.Parse(expected), New Holidays().GetLastBankDate(Date.Parse(d)))
    End Sub
End Class

Public Class GlobalsTests
    ''' <summary>
    ''' FrontEndEDI is allowed even with a mask of 0, and ManualCheck is refused even with every bit
    ''' set, so for those two types the mask does not decide.
    ''' </summary>
    <Theory>
    <InlineData(PT.MoneyOrder, 10, False)>
    <InlineData(PT.ACH, Integer.MaxValue, True)>
    <InlineData(PT.FrontEndEDI, 0, True)>
    <InlineData(PT.ManualCheck, Integer.MaxValue, False)>
    Public Sub AllowThisAPPaymentType_ReadsTheMaskBits(pt As PT, mask As Integer, expected As Boolean)
        Assert.Equal(expected, Globals.AllowThisAPPaymentType(pt, mask))
    End Sub

    <Fact>
    Public Sub ClientLookups_UseTheLoadedList()
        Dim ds As New DataSet
        Dim t = ds.Tables.Add("CC")
        ' LoadClientNames reads the CC table. Lookups then answer from the loaded list and give ""
        ' and -1 for a client ID that isn't in it.
        For Each c In {"ClientID", "ClientName", "ClientCode", "ARBasis"} : t.Columns.Add(c) : Next
        t.Rows.Add(7, "Oak Hills", "OAK", 1)
        Globals.LoadClientNames(ds)
        Assert.Equal("Oak Hills", Globals.GetClientNameFromID(7))
        Assert.Equal("OAK", Globals.GetClientCodeFromID(7))
        Assert.Equal("", Globals.GetClientNameFromID(8))
        Assert.Equal(-1, CInt(Globals.GetClientARBasis(8)))
        ' SetClientARBasis changes the stored basis, and later lookups see the change.
        Globals.SetClientARBasis(7, 0)
        Assert.Equal(0, CInt(Globals.GetClientARBasis(7)))
    End Sub

    <Fact>
    Public Sub LoadAllReports_ExpressListsFewerAndSkipsOldUserReports()
        Dim ds As New DataSet
        Dim t = ds.Tables.Add("UDR")
        For Each c In {"ID", "ReportName", "Description", "BaseType"} : t.Columns.Add(c) : Next
        ' Three user-defined reports: one with a description, one without, and one on the ModArb
        ' base type, which the express list leaves out.
        t.Rows.Add(500, "Mine", "Desc", CInt(AlmeVo.Enums.ReportTypes.ARAging))
        t.Rows.Add(501, "Plain", "", CInt(AlmeVo.Enums.ReportTypes.BalanceSheet))
        t.Rows.Add(502, "Old", "", CInt(AlmeVo.Enums.ReportTypes.ModArb))
        Dim express As ArrayList = Nothing, full As ArrayList = Nothing
        Globals.LoadAllReports(True, express, ds)
        Globals.LoadAllReports(False, full, ds)
        Assert.Equal(12, express.Count)
        Assert.True(full.Count > express.Count)
        ' The express list ends with the user reports, after ten built-in entries. A description
        ' is added in parentheses, and a blank one leaves the name alone.
        Assert.Equal("Mine (Desc)", express(10).ToString())
        Assert.Equal("Plain", express(11).ToString())
    End Sub
End Class

Public Class ClientClosingSettingsTests
    ''' <summary>
    ''' Posting is allowed only on a day after the closing date. A later time on the closing day
    ''' itself, 18:00 on 3/31, still counts as that day.
    ''' </summary>
    <Theory>
    <InlineData(AlmeVo.Enums.ClosingTypes.AR, "2024-03-31 18:00", False)>
    <InlineData(AlmeVo.Enums.ClosingTypes.AR, "2024-04-01", True)>
    <InlineData(AlmeVo.Enums.ClosingTypes.AP, "2024-02-15", False)>
    <InlineData(AlmeVo.Enums.ClosingTypes.GL, "2024-01-01", True)>
    <InlineData(AlmeVo.Enums.ClosingTypes.AllTransactions, "1999-01-01", True)>
    Public Sub AllowPostingToThisPeriod_OnlyAfterTheClosingDay(ct As AlmeVo.Enums.ClosingTypes, post As String, expected As Boolean)
        Dim ds As New DataSet
        Dim t = ds.Tables.Add("ClientClosings")
        For Each c In {"ClientID", "ARClosingDate", "APClosingDate", "GLClosingDate", "CostCenters", "ForceBudgetedGL"} : t.Columns.Add(c) : Next
        t.Rows.Add(3, #3/31/2024#, #2/29/2024#, #12/31/2023#, True, 0)
        Dim s As New ClientClosingSettings
        s.LoadClientClosingSettings(ds)
        Assert.Equal(expected, s.AllowPostingToThisPeriod(3, ct, Date.Parse(post)))
        ' Client 4 has no closing row, so any date is allowed and its last closing date reads as
        ' 1/1/2000.
        Assert.True(s.AllowPostingToThisPeriod(4, ct, #1/1/1990#))
        Assert.Equal(#1/1/2000#, s.GetLastClosingDate(4, ct))
    End Sub
End Class

Public Class UsrTests
    <Fact>
    Public Sub SignInCopy_KeepsTheCostCenterLimits()
        ' Limited to cost centers 3 and 7, so the round trip shows that the limit survives.
        Dim u As New Usr(5, AlmeVo.Enums.UserTypes.Employee, "pat", "pw") With {.AllCostCenters = False, .AssignedCostCenters = New List(Of Integer) From {3, 7}}
        Dim ser As New USRSerialization, msg As String = "", bin() As Byte = Nothing, back As Usr = Nothing
        Assert.True(ser.Serialize(u, msg, bin))
        Assert.True(ser.DeSerialize(back, msg, bin), msg)
        Assert.False(back.AllCostCenters)
        Assert.Equal({3, 7}, back.AssignedCostCenters)
    End Sub
End Class

Public Class BillingRecordTests
    <Fact>
    Public Sub BillingRowWithoutAmount_BuildsARecordOfZero()
        Dim br As New DataTable, cd As New DataTable
        For Each c In {"ClientID", "BillingRecordID", "Frequency", "Amount", "Description", "StartDate", "EndDate", "PostingDay", "TAcctID", "CalcType", "StatementLateDays"} : br.Columns.Add(c, GetType(Object)) : Next
        For Each c In {"StatementLateFee", "StatementLateFeeType", "StatementLateFeePercentage", "ClientCouponCode", "ClientVendorCode", "ClientCouponTypeID", "ClientCouponMailCode", "StatementDay", "BACClientCode", "BACClientSuffix", "BACIncludeTransAccount"} : cd.Columns.Add(c, GetType(Object)) : Next
        ' Only the first five billing columns get values, and the client-detail row is all DBNull.
        ' The DBNull Amount reads as 0.
        Dim r = New ClientBillingRecord(br.Rows.Add(1, 2, 1, DBNull.Value, "Assessment"), cd.Rows.Add(), 1)
        Assert.Equal(0D, r.Amount)
    End Sub
End Class

Public Class DateAndReasonDialogTests
    <Fact>
    Public Sub Dialog_OpensOnTheDateTheCallerSets()
        Using f As New frmSelDateAndReason
            ' The date is set before Show, so the check confirms that showing the form does not
            ' reset it.
            f.SelectedDate = #3/5/2024#
            f.Show()
            Assert.Equal(#3/5/2024#, f.SelectedDate)
        End Using
    End Sub
End Class
