' Builds one account's statement record from a DataSet of transaction, ACH and contact rows that
' the caller has already loaded. The record is a flat, positional list of values plus a list of
' transaction items. It first sums the account's amounts to decide whether a zero-balance
' statement is skipped. It then finds the contact row, lockbox code and detail rows, keeps running
' balances, works out a late fee, and appends header, remit, note and QR slots, followed by a
' five-value group for each listed transaction. Results come back through ByRef arguments, and the
' lockbox DataSet is loaded once and can be passed back on later calls.
Imports System.Data.SqlClient
Imports System.Reflection
Imports APVBCheckPrinting
Imports Common_Objects
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraSpellChecker.Parser
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Microsoft.Web.WebView2.Core
Imports AutoUpdaterDotNET
Imports SharedObjects.Functions


Partial Public Class Statements
    Public Function PrintStatementByPeriodForPagePerPage1(
        ByVal bDoubleNames As Boolean, ByVal CurBank As Common_Objects.Bank,
        ByVal ClientCode As String, ByVal PPPClientCode As String,
        ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String,
        ByVal UnitAccountID As Int32,
        ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date,
        ByVal DaysLateForFeeCharge As Int32, ByVal LateAmountFixed As Decimal, ByVal LateAmountPercentage As Decimal,
        ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer,
        ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal TAcctID As Int32,
        ByVal ds As DataSet, ByRef arFileItems As ArrayList, ByRef arTransactions As ArrayList, ByRef arMessages As ArrayList, ByRef bAddStatement As Boolean,
        ByVal ContactID As Int32, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean,
        ByRef dsTAcctLockboxCode As DataSet, ByVal iclientid As Integer, ByVal couponNote As String, ByRef eMsg As String, qrRequest As List(Of QRRequest),
        bIsACHAccount As Boolean, pPrintAsInvoice As Boolean) As Boolean

        ' Every argument is passed to the timing logger before any work starts. The Finally block
        ' at the end logs the elapsed time on every exit path, including the early Return
        ' statements inside the inner Try.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation",
            New Object() {bDoubleNames, CurBank, ClientCode, PPPClientCode, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip,
                          UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateAmountPercentage,
                          ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arTransactions, arMessages,
                          bAddStatement, ContactID, dMin, dMax, bLimit, dsTAcctLockboxCode, iclientid, couponNote, eMsg, qrRequest,
                          bIsACHAccount, pPrintAsInvoice}, False)
        ' Started before the inner Try so that the elapsed time also covers the lockbox load and
        ' any failure path.
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim cmd = ""
            Try
                Dim drContactInfo As DataRow = Nothing

                ' dsTAcctLockboxCode is ByRef, so the DataSet created here replaces the caller's
                ' reference. Later calls that pass it back skip the stored procedure. If the fill
                ' fails, the method returns False without building anything.
                If dsTAcctLockboxCode Is Nothing Then
                    cmd = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
                    dsTAcctLockboxCode = New DataSet
                    If (Not (DT.SelectFill(cmd, "TAPC", dsTAcctLockboxCode, eMsg))) Then Return False
                End If

                'factor in whether we are strictly printing accounts with balances
                bAddStatement = True

                ' Only the first matching row is kept as the contact row, because the While loop
                ' exits on its first pass. If no rows match, drContactInfo stays Nothing and the
                ' statement body below is skipped.
                If Not ds.Tables("TransactionData") Is Nothing Then
                    Dim rowcontactinfo() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True))
                    Dim ciContactKey As Integer = 0
                    While (ciContactKey < rowcontactinfo.Length())
                        drContactInfo = rowcontactinfo(ciContactKey)
                        Exit While
                    End While
                End If

                ' The balance is the plain sum of every matching Amount, including the
                ' beginning-balance row. For example, rows of 100, 50 and -150 sum to 0 and
                ' trigger the skip below.
                Dim currentBal As Decimal = 0
                Dim rowtrans() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True))
                Dim ci As Integer
                For ci = 0 To rowtrans.Length - 1
                    Dim dr As DataRow = rowtrans(ci)
                    currentBal += AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True)
                Next
                ' When skipping, the method returns True with bAddStatement False. iCount is not
                ' incremented and the item lists are left as the caller passed them.
                If currentBal = 0 And (Not ZeroBalanceStatements) Then
                    bAddStatement = False
                    Return True
                End If
                ' A due date on or before 1/1/2001 is treated as unset and replaced with today,
                ' before the late date is derived from it.
                If dueDate <= #1/1/2001# Then dueDate = Date.Today
                Dim LateDate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)

                Dim arPayments As New ArrayList()

                ' When no contact row was found, this whole block is skipped. bAddStatement stays
                ' True, iCount is still incremented below, and arFileItems and arTransactions are
                ' not reset.
                If Not drContactInfo Is Nothing Then

                    Dim LockboxCode As String = ""
                    ' If several lockbox rows match the account and group, the loop leaves
                    ' LockboxCode holding the last one. With no match it stays empty.
                    Dim rowlb() As DataRow = dsTAcctLockboxCode.Tables("TAPC").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(drContactInfo.Item("GroupID"), 0, True))
                    Dim cilb As Integer
                    For cilb = 0 To rowlb.Length - 1
                        Dim drLB As DataRow = rowlb(cilb)
                        LockboxCode = AlmeVo.xNullFunctions.sNull(drLB.Item("LockboxCode"), 0, True)
                    Next

                    Dim ClientName As String
                    If bDoubleNames = True Then
                        'started statement code that allows us to use DoubleNames or ContactNames
                        If AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Entity"), 0, True) <> "" Then
                            ClientName = AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Entity"), 0, True)
                        Else
                            ClientName = AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_FirstName"), 0, True) & " " & AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_LastName"), 0, True)
                        End If
                    Else
                        If AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Entity"), 0, True) <> "" Then
                            ClientName = AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Entity"), 0, True)
                        Else
                            ClientName = AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_DisplayName"), 0, True)
                        End If
                    End If

                    ' Both lists are replaced with new instances, so the caller receives fresh
                    ' lists for this account rather than additions to earlier ones.
                    arFileItems = New ArrayList

                    Dim runningTotal As Decimal = 0
                    arTransactions = New ArrayList

                    Dim drs As DataRow()
                    Dim TxnDate As Date = prevDate

                    ' The Combined column is added if it is missing, so the "Combined IS NULL"
                    ' filter below can run. Rows that already carry a Combined value are left out
                    ' of the detail.
                    If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then ds.Tables("TransactionData").Columns.Add("Combined", GetType(System.String))

                    Dim dblTotalBalance As Decimal = 0
                    Dim txnDateLocal = TxnDate
                    Dim itDisplay As TransactionItem = Nothing
                    Dim sChargeDescription As String = ""
                    Dim cd As Integer
                    ' Sorting by SortOrder and then Date puts the beginning-balance row (1) ahead
                    ' of the detail rows (2), with detail rows in date order. Rows with any other
                    ' SortOrder are read but ignored.
                    drs = ds.Tables("TransactionData").Select(
                        "ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) &
                        " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) &
                        " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND Combined IS NULL",
                        "SortOrder, Date")

                    For cd = 0 To drs.Length - 1
                        Dim dr As DataRow = drs(cd)
                        Dim iSelected As Boolean = False
                        Select Case AlmeVo.xNullFunctions.iNull(dr.Item("SortOrder"), 0, True)
                            ' The beginning balance replaces, rather than adds to, the running
                            ' total and the starting balance. In invoice mode it is ignored, so
                            ' both start at 0.
                            Case 1  'beginning balance std and special
                                iSelected = True
                                If pPrintAsInvoice = False Then
                                    runningTotal = AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True)
                                    dblTotalBalance = AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True)
                                    txnDateLocal = TxnDate
                                End If
                            Case 2  'CD
                                ' Invoice mode uses the row's OpenAmount instead of Amount. The
                                ' amount is added to runningTotal before it is decided whether the
                                ' line is listed.
                                Dim decAT As Decimal = IIf(pPrintAsInvoice, AlmeVo.xNullFunctions.decNull(dr.Item("OpenAmount"), 0, True), AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True))

                                runningTotal += decAT
                                itDisplay = New TransactionItem
                                itDisplay.TransactionDate = AlmeVo.xNullFunctions.dNull(dr.Item("Date"), 0, True)

                                itDisplay.Amount = decAT
                                itDisplay.Description = ClearStringOfSpecialChars(AlmeVo.xNullFunctions.sNull(dr.Item("Description"), 0, True) & IIf(AlmeVo.xNullFunctions.sNull(dr.Item("RefNumber"), 0, True) = "", "", " Ref#: " & AlmeVo.xNullFunctions.sNull(dr.Item("RefNumber"), 0, True)))
                                itDisplay.RunningBalance = runningTotal

                                ' A zero amount gets no LineType and is not listed. In invoice
                                ' mode, credits still lower runningTotal even though iSelected is
                                ' false and they are not listed.
                                If decAT > 0 Then
                                    itDisplay.LineType = "CHARGE"
                                    iSelected = True
                                ElseIf decAT < 0 Then
                                    itDisplay.LineType = "PAYMENT"
                                    iSelected = Not pPrintAsInvoice
                                End If
                                If iSelected = True And Not itDisplay Is Nothing Then
                                    arTransactions.Add(itDisplay)
                                    ' The description of the last listed charge mentioning "dues"
                                    ' or "assessment" (any case) is kept for slot 35. A later
                                    ' match overwrites an earlier one.
                                    If itDisplay.LineType = "CHARGE" AndAlso itDisplay.Amount > 0 AndAlso (itDisplay.Description.ToLower.IndexOf("dues") > -1 Or itDisplay.Description.ToLower.IndexOf("assessment") > -1) Then
                                        Dim CurAmount As Decimal = itDisplay.Amount
                                        sChargeDescription = itDisplay.Description
                                    End If
                                End If
                        End Select
                    Next

                    ' Slots are purely positional, and the trailing comments give their indexes.
                    ' Adding or removing any Add shifts every later slot, including the
                    ' transaction groups at the end.
                    arFileItems.Add(Format(curDate, "MM/dd/yyyy"))                  'arfileitems1

                    arFileItems.Add("")                                             'arFileItems2
                    arFileItems.Add("")                                             'arFileItems3
                    arFileItems.Add("")                                             'arFileItems4

                    arFileItems.Add(Trunc(LockboxCode, 16))                         'arFileItems5 - Client Posting Instructions
                    arFileItems.Add(Trunc(LockboxCode, 16))                         'arFileItems6 - Intuit Posting Instructions

                    'AccountNumber
                    Dim AccountNumber As String = GetAccountNumber(iclientid, CurBank, AlmeVo.xNullFunctions.sNull(drContactInfo.Item("AccountNumber"), 0, True), TAcctID, False)
                    arFileItems.Add(Trunc(AccountNumber, 16))                       'arFileItems7

                    Dim sReference As String = ""
                    sReference = Trunc(sReference, 16)
                    arFileItems.Add(sReference)                                     'arFileItems8

                    Dim sMemo As String = ""
                    sMemo = Trunc(sMemo, 16)
                    arFileItems.Add(sMemo)                                          'arFileItems9

                    Dim sPromoCode As String = ""
                    sPromoCode = Trunc(sPromoCode, 16)
                    arFileItems.Add(sPromoCode)                                     'arFileItems10

                    'MGMT CO
                    arFileItems.Add(CurBank.MgmtCoID)                               'arfileitems11 - MGMT CO

                    ' A percentage fee is used only when no fixed fee is given and the balance is
                    ' positive. For example, a balance of 250.00 at 1.5 gives 3.75, so slot 13
                    ' holds 250.00 and slot 14 holds 253.75.
                    If LateAmountFixed <= 0 And LateAmountPercentage > 0 And runningTotal > 0 Then
                        LateAmountFixed = Math.Round(runningTotal * (LateAmountPercentage / 100), 2)
                    End If

                    arFileItems.Add(runningTotal)                                                     'arfileitems12 - balance
                    ' A credit or zero balance shows 0 as due and 0 after the late fee. Slot 12
                    ' still carries the signed balance.
                    arFileItems.Add(IIf(runningTotal > 0, runningTotal, 0))                           'arfileitems13 - amount due
                    arFileItems.Add(IIf(runningTotal > 0, runningTotal + LateAmountFixed, 0))         'arfileitems14 - amount due after late fee
                    arFileItems.Add(LateAmountFixed)                                                  'arfileitems15 - late fee

                    arFileItems.Add(Format(dueDate, "MM/dd/yyyy"))                                    'arfileitems16 - due date
                    arFileItems.Add(Format(LateDate, "MM/dd/yyyy"))                                   'arfileitems17 - late date

                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_FirstName"), 0, True), 50))      'arfileitems18 - billing contact information
                    ' Slot 19 holds the entity name when one is present, otherwise the last name.
                    ' Slot 18 holds the first name either way.
                    arFileItems.Add(Trunc(IIf(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Entity"), 0, True) <> "", AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Entity"), 0, True), AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_LastName"), 0, True)), 50))              'arfileitems19 - billing contact information

                    'Records should be in the order of first name 1st last name 1st first name 2nd last name 2nd

                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_FirstName2"), 0, True), 50))    'arfileitems20
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_LastName2"), 0, True), 50))     'arfileitems21

                    'service address
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("u_Address1"), 0, True) &        'arfileitems22
                                          IIf(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("u_UnitNumber"), 0, True) <> "", " #" & AlmeVo.xNullFunctions.sNull(drContactInfo.Item("u_UnitNumber"), 0, True), ""),
                                          100))

                    'mailing address
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Address1"), 0, True) &
                                          IIf(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_UnitNumber"), 0, True) = "", "", " " & AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_UnitNumber"), 0, True)), 100))  'arfileitems23
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Address2"), 0, True), 100))                                                                         'arfileitems24
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_City"), 0, True), 100))                                                                              'arfileitems25
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_State"), 0, True), 100))                                                                             'arfileitems26
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Zipcode"), 0, True), 100))                                                                           'arfileitems27
                    arFileItems.Add(Trunc(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("r_Country"), 0, True), 100))                                                                           'arfileitems28

                    ' The legal name is preferred, and ClientName is used only when the legal name
                    ' is empty.
                    arFileItems.Add(Trunc(IIf(AlmeVo.xNullFunctions.sNull(drContactInfo.Item("ClientLegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(drContactInfo.Item("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(drContactInfo.Item("ClientLegalName"), 0, True)).ToString, 100))   'arfileitems29
                    arFileItems.Add(Trunc(RemitAddress1, 100))                                                                                      'arfileitems30

                    arFileItems.Add(Trunc(RemitAddress2, 100))                                                                                      'arfileitems31
                    arFileItems.Add(RemitCity)                                                                                                      'arfileitems32
                    arFileItems.Add(Trunc(RemitState, 100))                                                                                         'arfileitems33
                    arFileItems.Add(Trunc(RemitZip, 100))                                                                                           'arfileitems34

                    arFileItems.Add(Trunc(sChargeDescription, 100))                                                                                 'arfileitems35

                    Dim statementNoteText As String = ""
                    If gMgmtCO.StatementNote IsNot "" Then
                        statementNoteText = gMgmtCO.StatementNote
                    End If
                    arFileItems.Add(statementNoteText)                                                                                              'arfileitems36

                    'ach statement note
                    Dim achNoteBool As Boolean = False
                    Dim ach() As DataRow
                    ' ACH rows are matched by unit account alone, not by contact or TAcct. Any row
                    ' whose EndDate is on or after curDate, or on or before 1/1/2001 (treated as
                    ' no end date), turns the ACH note on.
                    ach = ds.Tables("ACHDat").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True))
                    Dim ciach As Integer
                    For ciach = 0 To ach.Length - 1
                        Dim drach As DataRow = ach(ciach)
                        If AlmeVo.xNullFunctions.dNull(drach.Item("EndDate"), 0, True) >= curDate Or AlmeVo.xNullFunctions.dNull(drach.Item("EndDate"), 0, True) <= #1/1/2001# Then achNoteBool = True
                    Next

                    ' The ACH note goes in only when the flag is set and a note is configured.
                    ' Otherwise an empty string keeps slot 37 in place.
                    If achNoteBool = True And Not gMgmtCO.AchStatementNote = "" Then
                        arFileItems.Add(gMgmtCO.AchStatementNote)                                                                                   'arfileitems37
                    Else
                        arFileItems.Add("")
                    End If

                    arFileItems.Add(sClientNoteString)                                                                                              'arfileitems38

                    arFileItems.Add(couponNote)                                                                                                     'arfileitems39

                    ' The flag is compared as text, so only a value reading "true" (any case)
                    ' turns the link on. Accounts paying by ACH never get one. With no entry in
                    ' qrRequest for this client and account number, the slot stays empty.
                    If AlmeVo.xNullFunctions.sNull(drContactInfo.Item("IncludeQRCodeStatements"), 0, True).ToLower = "true" AndAlso Not bIsACHAccount Then
                        ' Only the first qrRequest entry with this client id is searched. The
                        ' null-conditional operators make the slot Nothing when either lookup
                        ' finds no match.
                        arFileItems.Add(qrRequest.FirstOrDefault(Function(w) w.Ctid = iclientid)?.Accounts.FirstOrDefault(Function(w2) w2.AccountNumber = AccountNumber)?.QrUrl)   'arfileitems40
                    Else
                        arFileItems.Add(String.Empty)
                    End If

                    ' This starts the beginning-balance row of three values. In invoice mode the
                    ' label and amount are blank, while the date is still prevDate.
                    arFileItems.Add(Format(txnDateLocal, "MM/dd/yyyy"))                                     'arfileitems41
                    arFileItems.Add(IIf(pPrintAsInvoice, "", "Beginning Balance"))                          'arfileitems42
                    arFileItems.Add(IIf(pPrintAsInvoice, "", dblTotalBalance.ToString))                     'arfileitems43

                    ' The printed running balance is rebuilt from the starting balance and the
                    ' listed items only. In invoice mode it starts from 0, so it can differ from
                    ' runningTotal when credits were left unlisted.
                    Dim runningtotal2 As Decimal = 0
                    runningtotal2 = dblTotalBalance
                    Dim achist As TransactionItem
                    ' Each listed item adds five values: date, description, charge, payment and
                    ' balance. For example, with a start of 100, a 50 charge gives 50, blank, 150,
                    ' and a -30 payment then gives blank, 30, 120.
                    For Each achist In arTransactions
                        arFileItems.Add(Format(achist.TransactionDate, "MM/dd/yyyy"))
                        arFileItems.Add(Trunc(achist.Description, 100))
                        If achist.Amount > 0 Then
                            arFileItems.Add(Math.Abs(achist.Amount))
                        Else
                            arFileItems.Add("")
                        End If
                        If achist.Amount > 0 Then
                            arFileItems.Add("")
                        Else
                            arFileItems.Add(Math.Abs(achist.Amount))
                        End If
                        runningtotal2 += achist.Amount
                        arFileItems.Add(runningtotal2)
                    Next

                    ' This second zero check uses runningTotal, which in invoice mode excludes the
                    ' beginning balance and uses open amounts. It can therefore drop a statement
                    ' that passed the earlier sum.
                    If runningTotal = 0 And (Not ZeroBalanceStatements) Then
                        bAddStatement = False
                    End If

                    ' Both limits are inclusive. With dMin 10 and dMax 500, a balance of 9.99 is
                    ' dropped and 500 is kept.
                    If bLimit = True Then
                        If runningTotal < dMin Or runningTotal > dMax Then
                            bAddStatement = False
                        End If
                    End If

                End If

            Catch ex As Exception
                ' Any failure while building the record is reported through eMsg and a False
                ' result. The GoTo skips the iCount increment, and the timer is still logged in
                ' Finally.
                eMsg = ex.Message
                PrintStatementByPeriodForPagePerPage1 = False
                GoTo ExitFunction
            End Try

            ' The count goes up only on a path that reaches here. That includes a record dropped
            ' by the balance or range checks and the case with no contact row.
            iCount = iCount + 1

            PrintStatementByPeriodForPagePerPage1 = True
ExitFunction:
        Catch faultEx As Exception
            ' This catches only failures outside the inner Try. It records the fault and rethrows
            ' it to the caller unchanged.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

End Class
