' Drives the program's statement and coupon jobs against the shared sample database, either
' through their forms on a single-threaded apartment thread (Sta.Run) or by calling the statement
' writers directly with hand-built data sets. The form tests put a timer on that thread whose
' ticks answer each modal dialog, so a test's own loop must keep pumping messages with
' Application.DoEvents for those ticks to fire. Private members are reached through Member, Click
' and Invoke from the Sta module, and Member's results are used late-bound. The constructor sets
' the program's globals before each test, since xUnit builds a new instance per test while
' LocalDatabase is shared by the class.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Statements: Create Statements (frmRunStatements) run as a user runs it, on
' the sample book: First Community Bank, Willow Creek HOA ticked, statement holds ignored (its two
' owing homes draft by ACH), every transaction account, the proposed dates; the dialogs it opens
' are answered as a user does.
Public Class StatementRunTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Every instance member, public or not; the reflective lookup of ProcessGroup below needs the
    ''' non-public one.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The program's forms and data loaders read these globals rather than taking the database
        ' as an argument, so they are set again for each test.
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' The transaction accounts: all; the dates: as proposed; the output folder: the one given; a message: OK or Yes.
    Private Shared Sub Answer(Optional folder As String = "")
        ' ToArray takes a snapshot first, because answering a dialog closes it and changes
        ' OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            ' Member returns Object, so Checked and PerformClick are bound at run time; ticking
            ' the all-client box before Save selects every transaction account.
            If TypeOf f Is SharedObjects.frmSelectTAcct Then Member(f, "_chkAllClient").Checked = True
            If TypeOf f Is SharedObjects.frmSelectTAcct OrElse TypeOf f Is SharedObjects.frmSelStatementDates Then
                Member(f, "_btnSave").PerformClick()
            ElseIf TypeOf Member(f, "owner") Is FolderBrowserDialog Then
                ' A form whose owner field holds a FolderBrowserDialog is that dialog's window;
                ' the path is set on the dialog, then setting DialogResult closes the modal form
                ' as if OK were pressed.
                CType(Member(f, "owner"), FolderBrowserDialog).SelectedPath = folder
                f.DialogResult = DialogResult.OK
            Else
                ' Any other modal form gets its visible OK or Yes button pressed, with the
                ' mnemonic ampersand removed first so a caption such as "&Yes" matches; a form
                ' with neither stays open.
                f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
            End If
        Next
    End Sub

    ' The PDF holds a statement of each home that owes (WCH-0002 50.00; WCH-0003 175.00, its assessment and fee).
    <Fact>
    Public Sub CreateStatements_ForWillowCreek_PrintsEachOwingHome()
        ' Statements land under the unified user settings path, so earlier runs may have left PDFs
        ' there already.
        Dim folder As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Statements"
        ' Snapshot of the existing statement PDFs, so that after the run Except leaves only the
        ' new one and Single fails when none or more than one was written.
        Dim before As String() = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "statement*.pdf"), New String() {})
        Sta.Run(Sub()
                    ' The timer ticks only on this thread and only while its messages are pumped;
                    ' the Using disposes both it and the form when the run has finished.
                    Using f As New Caliber.frmRunStatements(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim banks = Member(f, "_cmbBanks")
                        ' The combo's items are ComboObj entries, and the first with ID 1 is
                        ' picked; First throws if that bank is missing from the list.
                        banks.SelectedItem = CType(banks.Items, IList).Cast(Of SharedObjects.ComboObj)().First(Function(b) b.ID = 1)
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        ' The tree's first column holds the client name; the client and then each
                        ' of its child nodes are ticked, as a user ticks them.
                        Dim client = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                        client.Checked = True
                        For Each g As DevExpress.XtraTreeList.Nodes.TreeListNode In client.Nodes : g.Checked = True : Next
                        Member(f, "_chkIgnoreHold").Checked = True
                        Click(f, "btnRun")
                        Dim clock = Stopwatch.StartNew()
                        ' Pumps messages, with no sleep, until the form is enabled again or 60
                        ' seconds pass, so the answerer's ticks can reach the dialogs the run
                        ' opens.
                        Do Until f.Enabled OrElse clock.Elapsed.TotalSeconds > 60 : Application.DoEvents() : Loop
                    End Using
                End Sub)
        Dim made = IO.Directory.GetFiles(folder, "statement*.pdf").Except(before).Single()
        Dim reader As New iTextSharp.text.pdf.PdfReader(made)
        ' Each page's raw content stream is read as ASCII so that text the PDF draws as plain
        ' strings can be searched; the pages are joined with line feeds.
        Dim shown = String.Join(vbLf, Enumerable.Range(1, reader.NumberOfPages).Select(Function(p) System.Text.Encoding.ASCII.GetString(reader.GetPageContent(p))))
        Assert.Contains("WCH-0002", shown)
        Assert.Contains("$50.00", shown)
        Assert.Contains("WCH-0003", shown)
        Assert.Contains("$175.00", shown)
        ' The home that owes nothing must not be printed.
        Assert.DoesNotContain("WCH-0001", shown)
    End Sub

    ' Coupons: Create Coupons (frmRunCoupons) for Willow Creek HOA's quarterly
    ' assessment from 1/1/2026, ACH homes included, into a chosen folder: the association's coupon
    ' type (Optimal) writes its coupon list, a line for each home.
    <Fact>
    Public Sub CreateCoupons_ForWillowCreek_WritesACouponLineForEachHome()
        ' A fresh folder per run, so the Single on the coupon CSV below cannot find a file left by
        ' another run.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupons-" & Guid.NewGuid().ToString("N")), er As String = ""
        IO.Directory.CreateDirectory(folder)
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        ' Points the config home at the temp folder, so the connection settings saved next go
        ' there and not into the user's real settings; the old value is put back after the run.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        ' The connection the user saved, which the coupon output's settings lookups read.
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunCoupons(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer(folder)
                        f.Show()
                        ' Late-bound set of the start date control's Value.
                        Member(f, "_dtpStartDate").Value = New Date(2026, 1, 1)
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim client = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                        client.Checked = True
                        For Each r As DevExpress.XtraTreeList.Nodes.TreeListNode In client.Nodes : r.Checked = True : Next
                        Click(f, "btnRun")
                        Dim clock = Stopwatch.StartNew()
                        ' This form reports completion through its DialogResult, so the loop waits
                        ' for OK rather than for Enabled.
                        Do Until f.DialogResult = DialogResult.OK OrElse clock.Elapsed.TotalSeconds > 60 : Application.DoEvents() : Loop
                    End Using
                End Sub)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        ' Single requires exactly one Optimal coupon CSV in the folder.
        Dim lines = IO.File.ReadAllLines(IO.Directory.GetFiles(folder, "Optimal_Coupons_*.csv").Single())
        ' Skip(1) drops the header; the first comma field of each line is the coupon's account,
        ' and all three homes appear, including the one that drafts by ACH.
        Assert.Equal({"WCH-0001-01", "WCH-0002-01", "WCH-0003-01"}, lines.Skip(1).Select(Function(l) l.Split(","c)(0)).ToArray())
    End Sub

    ' Statements in the print vendors' formats: an account with more lines than the format has room for
    ' (WCH-0002: 150.00 brought forward, paid 100.00 on 1/15, then 30 assessments of 20.00) lists at most
    ' 24 lines; the oldest fold into the previous balance, so the amount due is still the account's
    ' balance (650.00), and on an invoice the sum of the open amounts.
    <Theory>
    <InlineData("SouthDataQrCode", False), InlineData("SouthDataQrCode", True), InlineData("AlternateSouthDataQrCode", False), InlineData("AlternateSouthDataQrCode", True)>
    <InlineData("Optimal", False), InlineData("Optimal", True), InlineData("HOAMailers", False), InlineData("HOAMailers", True)>
    <InlineData("BAM080056", False), InlineData("BAM080056", True), InlineData("BAM080051CP", False), InlineData("BAM080051CP", True)>
    <InlineData("BAM080051Statement", False), InlineData("BAM080051Statement", True), InlineData("AlternateSouthData", False), InlineData("AlternateSouthData", True)>
    <InlineData("SouthDataXML", False), InlineData("SouthDataXML", True), InlineData("BAM08005", False), InlineData("BAM08005", True)>
    <InlineData("BAM080081", False), InlineData("BAM080081", True)>
    Public Sub LongStatement_FoldsItsOldestLinesIntoTheAmountDue(format As String, asInvoice As Boolean)
        Dim ds As New System.Data.DataSet, er As String = ""
        ' Loads the real transaction rows the statement run would use, which the test then extends
        ' in memory only; the database itself is not changed.
        Assert.True(Caliber.StatementDataLoader.LoadTransactionData(1, #1/5/2026#, #2/28/2026#, ds, er), er)
        Dim t = ds.Tables("TransactionData"), account As String = "UnitAccountID = 2 AND TAcctID = 1"
        ' The one row of home 2's first account with SortOrder 2 serves as the template; Single
        ' fails if the data holds zero or several.
        Dim paid = t.Select(account & " AND SortOrder = 2").Single()
        For i As Integer = 1 To 30
            t.ImportRow(paid)
            Dim r = t.Rows(t.Rows.Count - 1)
            ' Each copy keeps the template's other columns and moves one day further from the base
            ' date, so the 30 added assessments fall on 30 successive days, oldest first.
            r("Date") = #1/20/2026#.AddDays(i) : r("Description") = "Assessment" : r("Amount") = 20D : r("OpenAmount") = 20D
        Next
        ' What the data server gives the mailer formats besides: the ACH drafts, the association's third billing
        ' line and fax, numeric account numbers (HOA Mailers) with no account-type suffix.
        ds.Tables.Add("ACHDat").Columns.Add("UnitAccountID", GetType(Integer))
        ' Empty columns, added only because the mailer formats read them.
        t.Columns.Add("BillingAddress3") : t.Columns.Add("BillingFax")
        For Each r As System.Data.DataRow In t.Rows : r("AccountNumber") = "1002" : Next
        ' Expected amount due. As a statement it sums Amount over the account's rows other than
        ' SortOrder 3; as an invoice it sums OpenAmount over SortOrder 2 rows only. Either way the
        ' 30 copies contribute 30 × 20.00 = 600.00 of the total.
        Dim due As Decimal = t.Select(account & If(asInvoice, " AND SortOrder = 2", " AND SortOrder <> 3")).Sum(Function(r) CDec(r(If(asInvoice, "OpenAmount", "Amount"))))
        Dim banks As New System.Data.DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadBanks", "Banks", banks, er), er)
        ' The bank is built from the LoadBanks row with BankID 1; c takes the ContactID of the
        ' template row so the writers print that contact's statement.
        Dim s As New Caliber.Statements, bank As New Common_Objects.Bank(banks.Tables("Banks").Select("BankID = 1").Single()) With {.RemoveTAcctExtensionFromCoupons = True}, c As Integer = CInt(paid("ContactID")), n As Integer, add As Boolean
        ' p, e and d are the period start, period end and due date, matching the period the data
        ' was loaded for.
        Dim items As New ArrayList, lines As New ArrayList, xml As ThirdPartyPrinting.SouthDataXMLStatementInfo = Nothing, p As Date = #1/5/2026#, e As Date = #2/28/2026#, d As Date = #3/15/2026#
        Dim ok As Boolean
        ' Each format's writer has its own parameter list; all receive the same data set, period
        ' and contact, and put their output into items, lines or, for SouthDataXML only, xml.
        Select Case format
            Case "SouthDataQrCode" : ok = s.PrintStatementByPeriodForSouthDataQrCodeOutput(False, bank, "S", "M", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, add, c, 0D, 0D, False, asInvoice, er, Nothing, False)
            Case "AlternateSouthDataQrCode" : ok = s.PrintStatementByPeriodForAlternateSouthDataOutputQrCode(False, bank, "S", "M", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, add, c, 0D, 0D, False, False, asInvoice, er, Nothing)
            Case "Optimal" : ok = s.PrintStatementByPeriodForOptimalOutput(False, bank, "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, lines, New ArrayList, add, c, 0D, 0D, False, "", Nothing, asInvoice, er)
            Case "HOAMailers" : ok = s.PrintStatementByPeriodForHOAMailers(False, bank, "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, lines, New ArrayList, add, c, 0D, 0D, False, "", Nothing, er, Nothing, False, asInvoice)
            Case "BAM080056" : ok = s.PrintStatementByPeriodForBankACountBAM080056(False, bank, "S", "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, New ArrayList, 0D, 0D, False, add, c, er, Nothing, False, asInvoice)
            Case "BAM080051CP" : ok = s.PrintStatementByPeriodForBankACountBAM080051CP(False, bank, "S", "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, New ArrayList, 0D, 0D, False, add, c, er, Nothing, False, asInvoice)
            Case "BAM080051Statement" : ok = s.PrintStatementByPeriodForBankACountBAM080051Statement(False, bank, "S", "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, New ArrayList, 0D, 0D, False, add, c, er, Nothing, False, asInvoice)
            Case "AlternateSouthData" : ok = s.PrintStatementByPeriodForAlternateSouthDataOutput(False, bank, "S", "M", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, add, c, 0D, 0D, False, False, asInvoice, er)
            Case "SouthDataXML" : ok = s.PrintStatementByPeriodForSouthDataXMLOutput(False, bank, "S", "M", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, xml, add, c, 0D, 0D, False, lines, asInvoice, er)
            Case "BAM08005" : ok = s.PrintStatementByPeriodForBankACountBAM08005(False, bank, "S", "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, New ArrayList, 0D, 0D, False, add, c, er, Nothing, False, asInvoice)
            Case "BAM080081" : ok = s.PrintStatementByPeriodForBankACountBAM080081(False, bank, "S", "WCH", 1, "", "", "", "", "", 2, p, e, d, 15, 0D, 0D, False, n, "", "", 1, ds, items, New ArrayList, 0D, 0D, False, add, c, er, Nothing, False, asInvoice)
        End Select
        Assert.True(ok, er)
        ' Flattens both output lists into text: a TransactionItem or an XML line item shows its
        ' Description, and anything else goes through Convert.ToString.
        Dim shown As String() = items.Cast(Of Object).Concat(lines.Cast(Of Object)).Select(Function(o) Convert.ToString(If(TypeOf o Is Caliber.TransactionItem, CType(o, Caliber.TransactionItem).Description, If(TypeOf o Is ThirdPartyPrinting.SouthDataXMLStatementLineItem, CType(o, ThirdPartyPrinting.SouthDataXMLStatementLineItem).Description, o)))).ToArray()
        ' Of the 30 added assessments, 20 to 24 may be listed, so every format has to fold at
        ' least six into the balance.
        Assert.InRange(shown.Count(Function(l) l.Contains("Assessment")), 20, 24)
        ' The XML format carries the amount due in PaymentAmount; the other formats are expected
        ' to hold it as the first Decimal in items.
        Assert.Equal(due, If(xml IsNot Nothing, xml.PaymentAmount, items.OfType(Of Decimal)().First()))
    End Sub

    ' The statement rows of one home (UnitAccountID, TAcctID and ContactID 1) as the statement run loads them.
    Private Shared Function StatementRows() As DataTable
        ' An empty TransactionData table; Rows.Add fills columns in the order they are added here,
        ' and any column not given stays DBNull.
        Dim t As New DataTable("TransactionData")
        For Each c In {"UnitAccountID", "TAcctID", "ContactID", "SortOrder", "GroupID"} : t.Columns.Add(c, GetType(Integer)) : Next
        t.Columns.Add("Amount", GetType(Decimal)) : t.Columns.Add("OpenAmount", GetType(Decimal)) : t.Columns.Add("Date", GetType(Date))
        For Each c In {"Description", "AccountNumber", "RefNumber", "r_Entity", "r_FirstName", "r_LastName", "r_FirstName2", "r_LastName2", "r_DisplayName", "r_InCareOf", "r_Address1",
                       "r_Address2", "r_UnitNumber", "r_City", "r_State", "r_ZipCode", "r_Country", "u_Address1", "u_UnitNumber", "ClientName", "ClientLegalName", "IncludeQRCodeStatements"}
            t.Columns.Add(c, GetType(String))
        Next
        Return t
    End Function

    ' South Data statement output of a home with a previous balance of 100.00 and 29 charges of 10.00: the oldest
    ' charges are folded into the previous balance, so 24 lines are listed and the balance stays 390.00.
    <Fact>
    Public Sub SouthDataStatement_FoldsOldChargesIntoThePreviousBalance()
        Dim t = StatementRows()
        ' By position: UnitAccountID, TAcctID, ContactID, SortOrder and GroupID all 1, Amount
        ' 100.00, OpenAmount 0, the date, the description and AccountNumber.
        t.Rows.Add(1, 1, 1, 1, 1, 100D, 0D, New Date(2026, 1, 1), "Previous Balance", "WCH-0002")
        ' Twenty-nine SortOrder 2 charges of 10.00, each fully open, on successive days.
        For i = 1 To 29 : t.Rows.Add(1, 1, 1, 2, 1, 10D, 10D, New Date(2026, 1, 1).AddDays(i), "Assessment") : Next
        Dim ds As New DataSet, items As New ArrayList, add As Boolean, er As String = ""
        ds.Tables.Add(t)
        ' The bank is a new, empty Bank object; only the data set built above feeds the writer.
        Assert.True(New Caliber.Statements().PrintStatementByPeriodForSouthDataOutput(False, New Common_Objects.Bank(), "SDI", "M", 1, "", "", "", "", "", 1, New Date(2026, 1, 1), New Date(2026, 2, 1),
                                                                                      New Date(2026, 2, 15), 0, 0D, 0D, False, 0, "", "", 1, ds, items, add, 1, 0D, 0D, False, False, er), er)
        ' 100.00 + 29 × 10.00 = 390.00: with 29 charges and room for 24, five are folded into the
        ' previous balance, and the item at index 10 must still show the full balance.
        Assert.Equal(390D, CDec(items(10)))
        ' 24 listed transaction lines on top of 20 other items.
        Assert.Equal(20 + 24, items.Count)
    End Sub

    ' Page-per-page statement output of a home in credit (a previous balance of -50.00) with a 1.5 percent late fee:
    ' the statement's late fee is 0.00.
    <Fact>
    Public Sub PagePerPageStatement_ACreditBalanceCarriesNoLateFee()
        Dim t = StatementRows()
        t.Rows.Add(1, 1, 1, 1, 1, -50D, 0D, New Date(2026, 1, 1), "Previous Balance", "WCH-0002")
        Dim ds As New DataSet, codes As New DataSet, items As New ArrayList, lines As New ArrayList, messages As New ArrayList, add As Boolean, er As String = ""
        ds.Tables.Add(t)
        ' ACHDat has its columns but no rows, so the home has no ACH draft.
        ds.Tables.Add("ACHDat").Columns.Add("UnitAccountID", GetType(Integer)) : ds.Tables("ACHDat").Columns.Add("EndDate", GetType(Date))
        ' An empty lockbox-code table with the columns the writer reads.
        codes.Tables.Add("TAPC")
        For Each c In {"TAcctID", "GroupID", "LockboxCode"} : codes.Tables("TAPC").Columns.Add(c) : Next
        ' The 1.5 passed here is the late fee rate, applied to a balance of −50.00.
        Assert.True(New Caliber.Statements().PrintStatementByPeriodForPagePerPage1(False, New Common_Objects.Bank(), "WCH", "WCH", "", "", "", "", "", 1, New Date(2026, 1, 1), New Date(2026, 2, 1),
                                                                                   New Date(2026, 2, 15), 10, 0D, 1.5D, False, 0, "", "", 1, ds, items, lines, messages, add, 1, 0D, 0D, False,
                                                                                   codes, 1, "", er, Nothing, False, False), er)
        ' The item at index 10 + 4 = 14 is the value the test treats as the late fee, expected to
        ' be 0.00 for a credit balance.
        Assert.Equal(0D, CDec(items(14)))
    End Sub

    ' A delinquency's kept statement dated 1/15/2026: the statement of 2/15/2026 is not found, the one of 1/15/2026 is.
    <Fact>
    Public Sub KeptStatement_IsFoundOnlyByItsOwnDate()
        Dim er As String = "", file As String = ""
        ' Inserts a kept statement for RefID 990 whose blob is just the PDF header text.
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Statements (RefID, RefType, StatementDate, StatementBLOB) VALUES (990, 47, '2026-01-15', '%PDF')", er), er)
        ' Looking it up by a different statement date must fail; er is not checked on this call.
        Assert.False(New Caliber.Statements().ReconstitueIndividualStatement(990, 47, file, New Date(2026, 2, 15), er))
        Assert.True(New Caliber.Statements().ReconstitueIndividualStatement(990, 47, file, New Date(2026, 1, 15), er), er)
    End Sub

    ' Statements by the direct print vendor (frmRunStatements, automated output): a home with lines in both ticked
    ' transaction accounts (WCH-0002: Assessments and Fees) whose owner takes mail is filed for mailing once.
    <Fact>
    Public Sub DirectVendorStatement_IsFiledOnceForAHomeWithTwoAccounts()
        Dim ds As New System.Data.DataSet, accounts As New System.Data.DataSet, er As String = ""
        Assert.True(Caliber.StatementDataLoader.LoadTransactionData(1, #1/5/2026#, #2/28/2026#, ds, er), er)
        Dim t = ds.Tables("TransactionData")
        ' Copies one of home 2's rows into transaction account 2, so the home has lines in both
        ' ticked accounts.
        t.ImportRow(t.Select("UnitAccountID = 2").First()) : t.Rows(t.Rows.Count - 1)("TAcctID") = 2
        ' Every row of home 2 is marked as mailed, so the vendor path applies to it.
        For Each r In t.Select("UnitAccountID = 2") : r("MailStatement") = True : Next
        Assert.True(mDB.Data.SelectFill("EXEC LoadUnitAccountsForStatementsFromClientByBank 1, 1, 1, 1, 1", "List", accounts, er), er)
        ' The output folder gets a trailing separator; the home's row comes from the stored
        ' procedure's list, and Single fails if home 2 is absent.
        Dim home = accounts.Tables("List").Select("UnitAccountID = 2").Single(), folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(folder)
        ' ProcessGroup is private, so it is found by name and its parameters are matched by name
        ' below rather than by position.
        Dim m = GetType(Caliber.frmRunStatements).GetMethod("ProcessGroup", Any), ps = m.GetParameters()
        ' A default for each parameter: GetElementType unwraps a ByRef type, strings get an empty
        ' string, value types their zero instance, and everything else Nothing.
        Dim args = ps.Select(Function(p) If(p.ParameterType.GetElementType(), p.ParameterType)).Select(Function(pt) If(pt Is GetType(String), "", If(pt.IsValueType, Activator.CreateInstance(pt), Nothing))).ToArray()
        Dim given As New Dictionary(Of String, Object) From {{"pdfQueue", New Caliber.SparseVector(Of List(Of iTextSharp.text.pdf.PdfReader))}, {"bIgnoreHold", True},
            {"pa", New ThirdPartyPrinting.Assignment With {.Provider = New ThirdPartyPrinting.LetterStream()}}, {"stadj", New Common_Objects.StatementAdjustments}, {"arFiles", New ArrayList},
            {"arSelectedTAccts", New ArrayList From {1, 2}}, {"stmtStartDate", #1/5/2026#}, {"stmtEndDate", #2/28/2026#}, {"stmtDueDate", #3/15/2026#}, {"stments", New Caliber.Statements},
            {"curBank", New Common_Objects.Bank}, {"filePath", folder}, {"arErrors", New ArrayList}, {"masterSendList", New List(Of EmailLibrary.Classes.EmailAlertHelper)},
            {"sendList", New List(Of EmailLibrary.Classes.EmailAlertHelper)}, {"arIncludedGroups", New ArrayList From {home("GroupID")}}, {"ds", New System.Data.DataSet},
            {"dsTransactionData", ds}, {"dr", home}, {"pQRRequests", New List(Of Common_Objects.QRRequest)}}
        ' Overrides the defaults by parameter name; a name that no parameter has gives index −1
        ' and throws.
        For Each g In given : args(Array.FindIndex(ps, Function(p) p.Name = g.Key)) = g.Value : Next
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunStatements()
                        ' Radio buttons chosen as a user would: PDF off, automated output on.
                        Member(f, "_rdoPDF").Checked = False
                        Member(f, "_rdoAutomatedOutput").Checked = True
                        ' Invoke writes ByRef results back into args, which is how lClientFiles is
                        ' read afterwards.
                        m.Invoke(f, args)
                    End Using
                End Sub)
        ' The home has two accounts, yet exactly one entry may be filed for mailing.
        Assert.Single(CType(args(Array.FindIndex(ps, Function(p) p.Name = "lClientFiles")), IList))
        ' Likewise, only one statement PDF may be written to the folder.
        Assert.Single(IO.Directory.GetFiles(folder, "Statement_*.pdf"))
    End Sub

    ' Statements in the Optimal advanced format (frmRunStatements, file output): a row has as many
    ' fields as the header has columns, with no comma after the last (two fields, one transaction slot
    ' of five: seven fields).
    <Fact>
    Public Sub OptimalAdvancedRow_EndsWithItsLastField()
        ' Two AR fields and no transactions, so the single transaction slot stays empty.
        Dim stmt As New Caliber.OptimalOutsourceStatementObject With {.ARFileItems = New ArrayList From {"WCH-0002", "50.00"}, .ARTransactionItems = New ArrayList}
        Dim buffer As New IO.MemoryStream, er As String = ""
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunStatements(), w As New IO.StreamWriter(buffer)
                        ' The Sta helper passes these four arguments as they stand; the method's
                        ' Boolean result must be True.
                        Assert.True(CBool(Invoke(f, "OOAddAdvancedItemLine", stmt, w, 1, er)), er)
                    End Using
                End Sub)
        ' Disposing the writer flushed it into the buffer, and ToArray still works on the closed
        ' stream. Two fields plus five empty slot fields make seven fields and six commas, with
        ' none trailing; TrimEnd drops the line break.
        Assert.Equal("WCH-0002,50.00,,,,,", System.Text.Encoding.UTF8.GetString(buffer.ToArray()).TrimEnd())
    End Sub
End Class
