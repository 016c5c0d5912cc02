' Builds NACHA-format ACH files for a bank. There are two kinds: collection files, which debit
' homeowner accounts for open balances or fixed manual amounts, and outgoing files, which credit
' payees. Each builder loads its lookup tables through CaliberData.Data and fills a Record1 header
' with Record5 batches and Record6 entries. In balanced mode it adds one offsetting entry per
' batch, then hands the tree to a second ACHFileGeneration instance, whose GenerateFile writes the
' lines and the padded file control record. Only after the file exists does it insert the batch
' row and one row per limbo record, then raise an alert. BuildNachaFileEnhanced builds clients in
' parallel through BuildClientAchBatchesEnhanced and ClientAchResult, and CalculateAchAmount with
' PerformCalculateAchAmount decides how much of each open balance row may be drawn.
Imports System.Collections.Concurrent
Imports System.Threading
Imports Common_Objects
Imports EventFactory.Attributes
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

''' <summary>
''' Instances play two roles. The builder methods run on one instance, and each builder creates a
''' second instance (nachaFile). That instance receives the finished header through ACHRecord1 and
''' writes it with GenerateFile, and its FileDate and FileTime are stored with the batch row.
''' </summary>
Public Class ACHFileGeneration
    ''' <summary>
    ''' Decides whether the builders skip the per-batch offsetting entry. Only the constructors set
    ''' it. The offset loops read the value of the instance the builder runs on, while the nachaFile
    ''' instance they create is given curBank.UnbalancedACH instead.
    ''' </summary>
    Private mUnBalanced As Boolean = False

    ''' <summary>
    ''' Caps the number of concurrent client tasks in BuildNachaFileEnhanced. GenerateFile also uses
    ''' this same value 10 as its block size: the line count is padded to a multiple of it, and the
    ''' record total is cut to that many digits.
    ''' </summary>
    Private Const cMaxACHParallelism As Integer = 10

    ''' <summary>
    ''' Raised from worker threads in BuildNachaFileEnhanced, once per client as its task starts, so
    ''' handlers run on those threads. current comes from an interlocked counter, so each value is
    ''' distinct, though values may arrive out of order; total is the client view's row count.
    ''' </summary>
    <HasTelemetry("ACH", "Generate ACH File")>
    Public Event ClientProcessingProgress(current As Integer, total As Integer, clientName As String)

    ''' <summary>
    ''' Set at construction and set again at the start of GenerateFile. ParseDate derives the two
    ''' strings below from it; FileDate and FileTime expose them, and the batch insert stores them.
    ''' </summary>
    Private mFileCreationDate As Date
    Private mFileCreationDateString As String = ""
    Private mFileCreationTimeString As String = ""

    ''' <summary>
    ''' Root of the record tree written by GenerateFile through ACHRecord1. It must be assigned
    ''' before GenerateFile runs, because GenerateFile reads its Record5s without a null check.
    ''' </summary>
    Private mRecord1 As ACHClasses.Record1


    ''' <summary>
    ''' Sequential collection-file builder. It returns False with erMsg set on any failure, and fp
    ''' returns the path written. The order is: optional auto-application, lookup loads, header,
    ''' client and plan-row walk into batches, offsets, data check, path choice, file write,
    ''' persistence, alert. A cancelled save dialog returns True with nothing written or stored.
    ''' </summary>
    <STAThread>
    <HasTelemetry("ACH", "Generate ACH File", True)>
    Public Function BuildNachaFile(ByRef erMsg As String, ByRef fp As String, ByRef dsClients As DataSet, ByRef curBank As Bank, achEndDate As Date, ACHDescription As String, EntryDate As Date, OneTimeEntries As Boolean, bAutomated As Boolean, cnString As String, wsURLstr As String, cnType As ConnectionTypes, bInputFileName As String, bRunAutoApplication As Boolean, cf As BankFormatTypes) As Boolean
        ' For the Canada format the whole job goes to ACHFileGenerationCAN, which receives this
        ' instance's mUnBalanced. Nothing below runs for that format.
        If cf = BankFormatTypes.Canada Then
            'Build the canadian ACH file
            Return New ACHFileGenerationCAN(mUnBalanced).BuildNachaFileCAN(erMsg, fp, dsClients, curBank, achEndDate, ACHDescription, EntryDate, OneTimeEntries, bAutomated, cnString, wsURLstr, cnType, bInputFileName, bRunAutoApplication)
        Else
            'Build the NACHA file
            Dim cData As CaliberData.Data = Nothing
            Dim sSQL As String = ""
            Try
                'Instantiate the connection to the data layer
                cData = New CaliberData.Data(cnString, wsURLstr, cnType)
                'initialize the file generation
                Dim nachaFile As New ACHFileGeneration(curBank.UnbalancedACH)
                ' Sequence counter for Record6 entries. It runs across every client and batch in
                ' this run and continues into the offsetting entries added after the client loop.
                Dim recordNum As Integer = 1
                Dim recs As New ArrayList
                Dim arAuto As New ARAutomation(gUsr)

                ' Auto-application runs for every client before any lookup table is loaded. The
                ' first client that fails stops the build, with erMsg filled by that call, and
                ' this method does nothing to undo the clients already processed.
                If (bRunAutoApplication) Then
                    For Each r As DataRow In dsClients.Tables("Clients").Rows
                        If Not arAuto.RunAutoApplicationOfPaymentsBatched(xNullFunctions.iNull(r("ClientID")), CCSettings.GetLastClosingDate(xNullFunctions.iNull(r("ClientID")), ClosingTypes.GL), 0, CCSettings.AppliedPaymentSortType(xNullFunctions.iNull(r("ClientID"))), False, cnString, wsURLstr, cnType, CCSettings.GetAppliedPaymentRunThroughToday(xNullFunctions.iNull(r("ClientID"))), erMsg) Then
                            Return False
                        End If
                    Next
                End If


                ' PPUnits is queried only when the caller has not already placed it in dsClients,
                ' so a caller can supply its own plan rows. The other lookup tables are fetched on
                ' every call.
                If Not dsClients.Tables.Contains("PPUnits") Then
                    'Load the PP Units
                    sSQL = "EXEC GetACHUnitPaymentPlansByBank " & xNullFunctions.iNull(curBank.BankID, 1)
                    If Not cData.SelectFill(sSQL, "PPUnits", dsClients, erMsg) Then Return False
                End If
                'Load the posting code allowed for ACH
                sSQL = "SELECT PostingCodeID,ClientID FROM PostingCodes WHERE IsDeleted = 0 AND ClientID > 0 AND ACHFlag = 1"
                ' Client-level posting codes flagged for ACH. PerformCalculateAchAmount falls back
                ' to these when a plan has no linked posting codes of its own.
                If Not cData.SelectFill(sSQL, "ACHPCs", dsClients, erMsg) Then Return False
                'Load the linked PPs
                sSQL = "SELECT l.* FROM LinkPostingCodeToPaymentPlan l INNER JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID AND ISNULL(pc.ACHFlag, 0) = 1"
                ' Posting codes linked to each payment plan, limited to ACH-flagged codes. They
                ' are read through viewPPS by PaymentPlanID to decide which balance rows a plan
                ' may collect.
                If Not cData.SelectFill(sSQL, "PPS", dsClients, erMsg) Then Return False
                'Load the additional linked taxccts
                sSQL = "SELECT * FROM LinkTAcctToPaymentPlan"
                ' Transaction accounts linked to each payment plan. They fill linkedTAs, which
                ' limits the balance rows a plan row may draw from.
                If Not cData.SelectFill(sSQL, "TA", dsClients, erMsg) Then Return False
                sSQL = "EXEC [GetValidationPostingCodes]"
                If Not cData.SelectFill(sSQL, "PaymentPCS", dsClients, erMsg) Then Return False

                Dim bHasData As Boolean = False
                Dim limboRecs As New ArrayList
                ' GroupID of the batch currently open. It is declared outside the client loop, so
                ' its value carries over from one client to the next.
                Dim cpName As Integer = 0
                Dim batchRecord As ACHClasses.Record5
                batchRecord = Nothing
                Dim rec1 As New ACHClasses.Record1
                ' Before any override, the header destination is the bank's alternate routing
                ' number when one is set, else its check routing number. The origin is the check
                ' routing number, and the origin name comes from the global gMgmtCo.
                rec1.R1ImmediateDestinationField1 = IIf(curBank.AlternateDestinationRoutingNumber = "", curBank.CheckRoutingNumber, curBank.AlternateDestinationRoutingNumber)
                rec1.R1ImmediateDestionationNameField1 = curBank.Name
                rec1.R1ImmediateOriginField1 = curBank.CheckRoutingNumber
                rec1.R1ImmediateOriginNameField1 = gMgmtCo.Name

                ' Midnight today. Manual plans are compared against it for their StartDate and end
                ' date; basDate and futDate support the open-ended end-date rule below.
                Dim begDate As New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 0, 0, 0)
                Dim basDate As New Date(2000, 1, 2)
                Dim futDate As New Date(2100, 1, 1)


                'Get the settings for the file generation here
                sSQL = "EXEC [LoadNonStandardACHSettings] " & xNullFunctions.iNull(curBank.BankID, 1)
                ' A failed settings query is not fatal, and the header keeps its bank-derived
                ' values. Each override row replaces one header field; when two rows carry the
                ' same setting type, the later row wins.
                If cData.SelectFill(sSQL, "NSSET", dsClients, erMsg) Then
                    If dsClients.Tables("NSSET").Rows.Count > 0 Then
                        Dim setList As New NonStandardACHSettings
                        For Each sr As DataRow In dsClients.Tables("NSSET").Rows
                            Dim ns As New NonStandardACHSetting(sr)

                            Select Case ns.SettingType
                                Case NonStandardACHSettings.SettingType.R1FileModifier
                                    rec1.FileModifier = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedDest
                                    rec1.R1ImmediateDestinationField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedDestName
                                    rec1.R1ImmediateDestionationNameField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedOrig
                                    rec1.R1ImmediateOriginField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedOrigName
                                    rec1.R1ImmediateOriginNameField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1RefCode
                                    rec1.ReferenceCode = ns.OverrideValue
                            End Select
                        Next
                    End If
                End If

                ' The header is attached now, and batches are added to rec1 afterwards. nachaFile
                ' sees them because it holds a reference to the same Record1 object.
                nachaFile.ACHRecord1 = rec1

                ' Clients are walked in ClientName order. Each other view is sorted on exactly the
                ' key later passed to its FindRows, since FindRows searches on the view's sort
                ' columns.
                Dim viewClients As New DataView(dsClients.Tables("Clients"), String.Empty, "ClientName", DataViewRowState.CurrentRows)
                Dim viewPPUnits As New DataView(dsClients.Tables("PPUnits"), String.Empty, "ClientID, FromWeb", DataViewRowState.CurrentRows)
                Dim viewTA As New DataView(dsClients.Tables("TA"), String.Empty, "PaymentPlanID", DataViewRowState.CurrentRows)
                Dim viewACHPCS As New DataView(dsClients.Tables("ACHPCs"), String.Empty, "ClientID", DataViewRowState.CurrentRows)
                Dim viewPPS As New DataView(dsClients.Tables("PPS"), String.Empty, "PaymentPlanID", DataViewRowState.CurrentRows)

                For Each cr As DataRowView In viewClients
                    ' FromWeb decides two things: which plan rows belong to this client pass, and
                    ' whether its batches are WEB or PPD.
                    Dim fromWeb As Boolean = cr("FromWeb")
                    Dim achDsc As String = xNullFunctions.sNull(cr("ACHDescription"))
                    ' A blank client description falls back to the fixed text shown.
                    If achDsc.Trim = "" Then achDsc = "HOA Dues"

                    batchRecord = Nothing
                    Dim cID As Integer = xNullFunctions.iNull(cr("ClientID"))
                    ' UnitBalances holds one client at a time. The previous client's table is
                    ' dropped so the next SelectFill creates a fresh one; adding the helper
                    ' columns to a table that still had them would throw a duplicate-column error.
                    If dsClients.Tables.Contains("UnitBalances") Then
                        dsClients.Tables.Remove("UnitBalances")
                    End If

                    ' Clients whose ACHCount is not positive are skipped entirely and do not set
                    ' bHasData.
                    If xNullFunctions.iNull(cr("ACHCount"), 0) > 0 Then

                        Dim defTaid As Integer = xNullFunctions.iNull(cr("DefaultTransAccountID"))
                        ' bHasData turns on for any client with a positive ACHCount, even when
                        ' none of its rows end up producing an entry.
                        bHasData = True

                        'Load the open balances for all units in this class
                        sSQL = "EXEC GetACHOpenBalancesByClient " & xNullFunctions.iNull(cID, 1) & "," & xNullFunctions.dNull(achEndDate, 1)
                        If Not cData.SelectFill(sSQL, "UnitBalances", dsClients, erMsg) Then Return False

                        'Add the used field as a place holder
                        dsClients.Tables("UnitBalances").Columns.Add("Used", GetType(String))
                        dsClients.Tables("UnitBalances").Columns.Add("RemainingBalance", GetType(Decimal))

                        ' Sorted on UnitAccountID so each plan row can pull its own unit's balance
                        ' rows with FindRows.
                        Dim dvUnitBalances As New DataView(dsClients.Tables("UnitBalances"), String.Empty, "UnitAccountID", DataViewRowState.CurrentRows)

                        Dim linkedTAs As New HashSet(Of Integer)

                        Dim currentUnitAccountId As Integer = 0
                        Dim currentAchPlanId As Integer = 0

                        ' Plan rows for this client that have the same FromWeb value as the client
                        ' row. The second key is passed as the sNull text of FromWeb.
                        Dim rowViews As DataRowView() = viewPPUnits.FindRows(New Object() {cID, xNullFunctions.sNull(cr("FromWeb"))})
                        For Each rv As DataRowView In rowViews
                            Dim r = rv.Row

                            ' linkedTAs is rebuilt only when the unit account or ACH plan differs
                            ' from the previous row, so consecutive rows for the same unit and
                            ' plan reuse the set. An empty set later means every transaction
                            ' account is allowed.
                            If currentUnitAccountId <> xNullFunctions.iNull(r("UnitAccountID")) OrElse currentAchPlanId <> xNullFunctions.iNull(r("ACHPaymentPlanID")) Then
                                linkedTAs = New HashSet(Of Integer)
                                Dim ta As DataRowView() = viewTA.FindRows(xNullFunctions.iNull(r("ACHPaymentPlanID")))
                                For Each tr As DataRowView In ta
                                    'Populate the linked taccts
                                    linkedTAs.Add(xNullFunctions.iNull(tr("TAcctID")))
                                Next
                                currentUnitAccountId = xNullFunctions.iNull(r("UnitAccountID"))
                                currentAchPlanId = xNullFunctions.iNull(r("ACHPaymentPlanID"))
                            End If

                            ' In one-time runs, the client's default transaction account is added
                            ' on every row. This also makes the set non-empty, so the allow-all
                            ' rule for an empty set no longer applies.
                            If OneTimeEntries Then
                                linkedTAs.Add(defTaid)
                            End If

                            ' Held plans are skipped, except in one-time runs, which ignore Hold.
                            If Not xNullFunctions.bNull(r("Hold")) OrElse OneTimeEntries Then
                                'Check for dates here
                                Dim pEndDate As Date = xNullFunctions.dNull(r("EndDate"))
                                ' An end date on or before basDate is treated as open-ended by
                                ' moving it to futDate, so the upper side of the date-window
                                ' checks below passes.
                                If pEndDate <= basDate Then pEndDate = futDate
                                ' A new batch starts whenever GroupID differs from the previous
                                ' row's. Rows with one GroupID share a batch only when they arrive
                                ' consecutively: GroupIDs 5, 5, 7 give two batches, but 5, 7, 5
                                ' give three.
                                If xNullFunctions.iNull(r("GroupID")) <> cpName Then
                                    cpName = xNullFunctions.iNull(r("GroupID"))
                                    If batchRecord IsNot Nothing Then
                                        ' The finished batch joins the header before the new one
                                        ' replaces it. A client's last batch is added after the
                                        ' row loop.
                                        rec1.Record5s.Add(batchRecord)
                                    End If
                                    batchRecord = New ACHClasses.Record5
                                    If fromWeb Then
                                        batchRecord.RecordGroup = ACHRecordGroup.WEB
                                    End If
                                    batchRecord.OneTimeEntries = OneTimeEntries
                                    batchRecord.R5CompanyDescriptionField = achDsc
                                    If xNullFunctions.sNull(cr("ACHCompanyID")) <> "" Then
                                        batchRecord.R5CompanyIDField1 = xNullFunctions.sNull(cr("ACHCompanyID")).Trim
                                    Else
                                        ' Without a client ACH company ID, the batch company ID is
                                        ' the bank's prefix string followed by the client's EIN.
                                        batchRecord.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(cr("EIN"))
                                    End If
                                    batchRecord.R5CompanyNameField = xNullFunctions.sNull(cr("ClientName"))
                                    batchRecord.R5EffectiveEntryDateField = EntryDate
                                    batchRecord.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                                    ' Fixed batch header values: originator status 1, service
                                    ' class 200, and EntryDate as both settlement and effective
                                    ' date. The SEC code is WEB for web clients and PPD otherwise.
                                    batchRecord.R5OriginatorStatusCodeField = "1"
                                    batchRecord.R5ServiceClassCodeField = "200"
                                    batchRecord.R5SettlementDateField = EntryDate
                                    batchRecord.R5StandardEntryClassCodeField = IIf(fromWeb, "WEB", "PPD")
                                    batchRecord.BankAccountNumber = xNullFunctions.sNull(cr("BankAccountNumber"))
                                ElseIf batchRecord Is Nothing Then
                                    'new record - shouldn't happen
                                    batchRecord = New ACHClasses.Record5
                                    ' Reached when a row's GroupID equals cpName but no batch is
                                    ' open. That happens for the first row of a client whose
                                    ' GroupID is 0, or for a client whose first GroupID equals the
                                    ' previous client's last one, because cpName survives the
                                    ' reset of batchRecord. The fields match the branch above,
                                    ' except that ACHCompanyID is used without Trim.
                                    If fromWeb Then
                                        batchRecord.RecordGroup = ACHRecordGroup.WEB
                                    End If
                                    batchRecord.OneTimeEntries = OneTimeEntries
                                    batchRecord.R5CompanyDescriptionField = achDsc
                                    If xNullFunctions.sNull(cr("ACHCompanyID")) <> "" Then
                                        batchRecord.R5CompanyIDField1 = xNullFunctions.sNull(cr("ACHCompanyID"))
                                    Else
                                        batchRecord.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(cr("EIN"))
                                    End If
                                    batchRecord.R5CompanyNameField = xNullFunctions.sNull(cr("ClientName"))
                                    batchRecord.R5EffectiveEntryDateField = EntryDate
                                    batchRecord.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                                    batchRecord.R5OriginatorStatusCodeField = "1"
                                    batchRecord.R5ServiceClassCodeField = "200"
                                    batchRecord.R5SettlementDateField = EntryDate
                                    batchRecord.R5StandardEntryClassCodeField = IIf(fromWeb, "WEB", "PPD")
                                    batchRecord.BankAccountNumber = xNullFunctions.sNull(cr("BankAccountNumber"))
                                End If

                                ' One Record6 per plan row at most. Its amount is set only after
                                ' all of the row's balance draws have been summed.
                                Dim outRec As ACHClasses.Record6 = Nothing
                                Dim totalAmount As Decimal = 0.0
                                ' Manual plans send ManualAmount as a single entry without
                                ' touching balance rows. The entry is sent only when the amount is
                                ' positive and, outside one-time runs, only when today lies in
                                ' StartDate through pEndDate, both ends inclusive.
                                If xNullFunctions.bNull(r("IsManual")) Then
                                    Dim totMan As Decimal = xNullFunctions.decNull(r("ManualAmount"))
                                    totalAmount = xNullFunctions.decNull(r("ManualAmount"))
                                    If totalAmount > 0 Then
                                        If OneTimeEntries OrElse (begDate >= xNullFunctions.dNull(r("StartDate")) AndAlso begDate <= pEndDate) Then
                                            If outRec Is Nothing Then
                                                outRec = New ACHClasses.Record6
                                                ' The entry's account and routing numbers are the
                                                ' results of DECRYPT64 applied to the stored values.
                                                outRec.HomeownersBankAccountNumber = DECRYPT64(xNullFunctions.sNull(r("AccountNumber")))
                                                outRec.HomeownersBankAccountRoutingNum = DECRYPT64(xNullFunctions.sNull(r("RoutingNumber")))
                                                outRec.IndividualNameField = xNullFunctions.sNull(r("Name"))
                                                outRec.IndividualIDField = xNullFunctions.sNull(r("UnitAccountNumber"))
                                                ' The sequence number is taken before recordNum is
                                                ' incremented, so entries are numbered 1, 2, 3 in
                                                ' creation order.
                                                outRec.SequenceNumber = recordNum
                                                ' Trace numbers need the first eight digits of the
                                                ' bank routing number. A shorter value aborts the
                                                ' whole build before any file is written.
                                                If curBank.CheckRoutingNumber.Length < 8 Then
                                                    erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                                    Return False
                                                End If
                                                outRec.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                                                ' AccountType 0, and any value other than 1, gives
                                                ' code 27; AccountType 1 gives 37. In the NACHA
                                                ' standard these are debits to a checking and to a
                                                ' savings account.
                                                If xNullFunctions.iNull(r("AccountType")) = 0 Then
                                                    outRec.TransactionCodeField = "27"
                                                ElseIf xNullFunctions.iNull(r("AccountType")) = 1 Then
                                                    outRec.TransactionCodeField = "37"
                                                Else
                                                    outRec.TransactionCodeField = "27"
                                                End If

                                                recordNum += 1
                                            End If
                                            'Add the ACH transaction record here
                                            Dim limboRec As New SharedObjects.LimboRecord
                                            ' Manual limbo records take PaymentPlanID from the ACH
                                            ' plan and carry no AR transaction or posting code.
                                            ' Their TAcctID is the plan's LinkedTAcctID, or the
                                            ' client's default account when that is not positive.
                                            limboRec.AccountingBasis = xNullFunctions.iNull(cr("ARBasis"))
                                            limboRec.Amount = totMan
                                            If xNullFunctions.iNull(r("LinkedTAcctID")) > 0 Then
                                                limboRec.TAcctID = xNullFunctions.iNull(r("LinkedTAcctID"))
                                            Else
                                                limboRec.TAcctID = defTaid
                                            End If
                                            limboRec.ClientID = xNullFunctions.iNull(cID, 0)
                                            limboRec.Committed = False
                                            limboRec.Description = ACHDescription
                                            limboRec.UnitAccountID = xNullFunctions.iNull(r("UnitAccountID"))
                                            limboRec.PaymentPlanID = xNullFunctions.iNull(r("ACHPaymentPlanID"))

                                            limboRecs.Add(limboRec)
                                        End If
                                    End If
                                    ' totalAmount ends as ManualAmount either way. It reaches the
                                    ' file only if outRec was created above, which takes a
                                    ' positive amount inside the date window.
                                    totalAmount = totMan
                                Else
                                    ' Balance-driven plans build one entry from the unit's open
                                    ' balance rows that this plan may collect.
                                    Dim uBalRows As DataRowView() = dvUnitBalances.FindRows(xNullFunctions.iNull(r("UnitAccountID"), 1))

                                    ' A balance row is eligible while it has not yet been drawn
                                    ' on, or while it has been and still shows a positive
                                    ' RemainingBalance from a partial distribution. Used persists
                                    ' in the client's table, so a later plan row for the same unit
                                    ' skips a row that is fully drawn.
                                    Dim eligibleRows = From row As DataRowView In uBalRows
                                        Where (IsDBNull(row("Used")) OrElse
                                               (Not IsDBNull(row("Used")) AndAlso xNullFunctions.decNull(row("RemainingBalance")) > 0))
                                        Select row

                                    For Each rw As DataRowView In eligibleRows
                                        Dim ubalRecord = rw.Row

                                        'Check to see if this record contains this taccount id
                                        If linkedTAs.Contains(xNullFunctions.iNull(ubalRecord("TAcctID"))) OrElse linkedTAs.Count = 0 Then
                                            'Okay we're in, subtract this amount from the total owing and create a limbo record
                                            Dim unitacctid As Integer = xNullFunctions.iNull(ubalRecord("UnitAccountID"))
                                            Dim taid As Integer = xNullFunctions.iNull(ubalRecord("TAcctID"))
                                            ' TotalAP below Amount means part of the charge is
                                            ' still open. Fully paid rows are skipped before any
                                            ' amount is computed.
                                            If xNullFunctions.decNull(ubalRecord("TotalAP")) < xNullFunctions.decNull(ubalRecord("Amount")) Then
                                                Dim ubalAmt As Decimal = CalculateAchAmount(ubalRecord, r, viewPPS, viewACHPCS, pEndDate)
                                                If ubalAmt > 0.0 OrElse (xNullFunctions.bNull(r("IsManual")) AndAlso xNullFunctions.decNull(r("ManualAmount")) > 0) Then
                                                    'Verify that there are effective dates for this unit/tacct (posting code) option
                                                    ubalAmt = Math.Round(ubalAmt, 2)
                                                    If outRec Is Nothing Then
                                                        outRec = New ACHClasses.Record6
                                                        outRec.HomeownersBankAccountNumber = DECRYPT64(xNullFunctions.sNull(r("AccountNumber")))
                                                        outRec.HomeownersBankAccountRoutingNum = DECRYPT64(xNullFunctions.sNull(r("RoutingNumber")))
                                                        outRec.IndividualNameField = xNullFunctions.sNull(r("Name"))
                                                        outRec.IndividualIDField = xNullFunctions.sNull(r("UnitAccountNumber"))
                                                        outRec.SequenceNumber = recordNum
                                                        If curBank.CheckRoutingNumber.Length < 8 Then
                                                            erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                                            Return False
                                                        End If
                                                        outRec.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                                                        If xNullFunctions.iNull(r("AccountType")) = 0 Then
                                                            outRec.TransactionCodeField = "27"
                                                        ElseIf xNullFunctions.iNull(r("AccountType")) = 1 Then
                                                            outRec.TransactionCodeField = "37"
                                                        Else
                                                            outRec.TransactionCodeField = "27"
                                                        End If

                                                        recordNum += 1
                                                    End If
                                                    ' The entry amount is the sum of every draw made for
                                                    ' this plan row. For example, draws of 40.00 and
                                                    ' 25.50 produce one entry of 65.50 and two limbo
                                                    ' records.
                                                    totalAmount += ubalAmt
                                                    If ubalAmt > 0 Then
                                                        'Add the ACH transaction record here
                                                        Dim limboRec As New SharedObjects.LimboRecord
                                                        limboRec.AccountingBasis = xNullFunctions.iNull(cr("ARBasis"))
                                                        limboRec.Amount = ubalAmt
                                                        ' Balance-driven limbo records take client, posting
                                                        ' code, transaction account, AR transaction and cost
                                                        ' center from the balance row. They leave
                                                        ' PaymentPlanID at 0 and carry the plan in
                                                        ' ACHPaymentPlanID instead.
                                                        limboRec.ClientID = xNullFunctions.iNull(ubalRecord("ClientID"))
                                                        limboRec.Committed = False
                                                        limboRec.Description = ACHDescription
                                                        limboRec.SourcePostingCodeID = xNullFunctions.iNull(ubalRecord("PostingCodeID"))
                                                        limboRec.TAcctID = xNullFunctions.iNull(ubalRecord("TAcctID"))
                                                        limboRec.UnitAccountID = xNullFunctions.iNull(ubalRecord("UnitAccountID"))
                                                        limboRec.ARTransactionID = xNullFunctions.iNull(ubalRecord("ARTransactionID"))
                                                        limboRec.CostCenterID = xNullFunctions.iNull(ubalRecord("CCID"))
                                                        limboRec.PaymentPlanID = 0
                                                        ' A missing column or an empty value makes CInt
                                                        ' throw. The exception is swallowed, and the
                                                        ' property keeps its default value.
                                                        Try
                                                            limboRec.ACHPaymentPlanID = CInt(r("ACHPaymentPlanID"))
                                                        Catch ex As Exception
                                                            'Don't assign Payment Plan of this doesn't exist
                                                        End Try
                                                        Try
                                                            limboRec.ACHDefinitionID = CInt(r("ACHDefinitionID"))
                                                        Catch ex As Exception
                                                            'Don't assign Definition Id if column is missing
                                                        End Try
                                                        limboRecs.Add(limboRec)

                                                        ' Marks the row as drawn, so the eligibility query
                                                        ' treats it as used from now on.
                                                        ubalRecord("Used") = "X"
                                                        ' RemainingBalance is written only for partial
                                                        ' distributions on non-manual plans. It starts at
                                                        ' Amount - TotalAP - ubalAmt, and each later draw
                                                        ' reduces the stored RemainingBalance by its ubalAmt.
                                                        ' Example: Amount 100, TotalAP 0, ubalAmt 50 leave
                                                        ' 50 open. Full distributions never
                                                        ' write it here.
                                                        If xNullFunctions.decNull(r("Distribution")) < 1 AndAlso Not xNullFunctions.bNull(r("IsManual")) Then
                                                            ubalRecord("RemainingBalance") = If(IsDBNull(ubalRecord("RemainingBalance")), xNullFunctions.decNull(ubalRecord("Amount")) - xNullFunctions.decNull(ubalRecord("TotalAP")), xNullFunctions.decNull(ubalRecord("RemainingBalance"))) - ubalAmt
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If

                                ' An entry joins the open batch only when something was drawn. A
                                ' plan row with nothing payable leaves no Record6, and its
                                ' sequence number is not consumed.
                                If outRec IsNot Nothing Then
                                    outRec.Amount = totalAmount
                                    batchRecord.Record6s.Add(outRec)
                                    outRec = Nothing
                                End If
                            End If
                        Next

                        ' Closes the client's last batch. batchRecord is reset at the top of the
                        ' next client.
                        If batchRecord IsNot Nothing Then
                            rec1.Record5s.Add(batchRecord)
                        End If
                    End If
                Next

                ' In balanced mode, each batch with a positive total gets one code 22 entry for
                ' that total, which is the NACHA credit to checking. It goes to the batch's client
                ' bank account at the bank's routing number, so the batch's debits and credits
                ' match: entries of 100 and 50 add a 150 credit. A batch totalling zero gets no
                ' offset.
                For Each rec5 As ACHClasses.Record5 In rec1.Record5s
                    If Not mUnBalanced Then
                        Dim pTotal As Decimal = 0.0
                        For Each rec6 As ACHClasses.Record6 In rec5.Record6s
                            pTotal += rec6.DecimalAmount
                        Next

                        If pTotal > 0.0 Then
                            Dim rec6 As New ACHClasses.Record6
                            rec6.Amount = pTotal
                            rec6.HomeownersBankAccountNumber = rec5.BankAccountNumber
                            rec6.HomeownersBankAccountRoutingNum = curBank.CheckRoutingNumber
                            rec6.IndividualNameField = rec5.R5CompanyNameField
                            rec6.SequenceNumber = recordNum
                            If curBank.CheckRoutingNumber.Length < 8 Then
                                erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                Return False
                            End If
                            rec6.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                            rec6.TransactionCodeField = "22"
                            recordNum += 1
                            rec5.Record6s.Add(rec6)
                        End If
                    End If
                Next

                ' This check runs only after every batch is built, so a run with no qualifying
                ' client stops before any dialog appears.
                If Not bHasData Then
                    erMsg = "There is no ACH data for this client, the resulting file would contain no meaningful information." & vbCrLf & "This operation will be aborted."
                    Return False
                End If

                Dim go As Boolean = False
                If Not bAutomated Then
                    ' Interactive runs ask for the path. Cancelling leaves go False, and the
                    ' method then returns True having written and stored nothing.
                    Dim fD As New SaveFileDialog
                    fD.Filter = "Text File (*.txt)|*.txt"
                    fD.DefaultExt = ".txt"
                    ' Year, month and day are joined without zero padding, so month 3 and day 5
                    ' append 35.
                    fD.FileName = "NACHA" & Date.Today.Year & Date.Today.Month & Date.Today.Day
                    If fD.ShowDialog = DialogResult.OK Then
                        fp = fD.FileName
                        go = True
                    End If
                Else
                    ' Automated runs write to the caller's bInputFileName and also return that
                    ' path through fp.
                    fp = bInputFileName
                    go = True
                End If

                If go Then
                    ' The file is written before any database change. If a later insert fails, the
                    ' file stays on disk while the method returns False.
                    If Not nachaFile.GenerateFile(fp, erMsg) Then
                        Return False
                    End If

                    'If the nacha file is generated, then put load the limbo records
                    Dim batchId As Integer = 0
                    'First put in the ACH Batch

                    sSQL = "INSERT INTO ACHBatch (ACHBatchName,ACHBatchDate,ACHReverseFileDate,ACHFileTime,BankID,CreatedBy) " &
                           "VALUES (" & xNullFunctions.sNull(fp, 1) & "," & xNullFunctions.dNull(Date.Now, 1) & "," & xNullFunctions.sNull(nachaFile.FileDate, 1) & "," & xNullFunctions.sNull(nachaFile.FileTime, 1) &
                           "," & xNullFunctions.iNull(curBank.BankID, 1) & "," & xNullFunctions.iNull(gUsr.RefID, 1) & ")"
                    ' The batch row stores the path, the current time, and the FileDate and
                    ' FileTime that GenerateFile has just set on nachaFile. InsertUnique returns
                    ' the new batch id, which every payment row below uses.
                    If Not cData.InsertUnique(sSQL, erMsg, batchId) Then Return False

                    ' Each limbo record yields two statements, an ACHBatchPayments insert and an
                    ' ARTransactions update that flags its AR transaction. All of them are sent
                    ' together in one ExecuteMultiple call.
                    If limboRecs.Count > 0 Then
                        Dim uList As New ArrayList
                        For Each rec As SharedObjects.LimboRecord In limboRecs
                            sSQL = "INSERT INTO ACHBatchPayments (ACHBatchID,AccountingBasis,PostingCodeID,PostingDate,ARTransactionID,Amount,Description,UnitAccountID,TAcctID,ClientID,PaymentPlanID, ACHPaymentPlanID, ACHDefinitionID, CostCenterID, CreatedBy)" &
                                " VALUES (" & xNullFunctions.iNull(batchId, 1) & "," & xNullFunctions.iNull(rec.AccountingBasis, 1) & "," & xNullFunctions.iNull(rec.SourcePostingCodeID, 1) &
                                    "," & xNullFunctions.dNull(Date.Now, 1) & "," & xNullFunctions.iNull(rec.ARTransactionID, 1) & "," & xNullFunctions.decNull(rec.Amount, 1) & "," & xNullFunctions.sNull(rec.Description, 1) & "," &
                                    xNullFunctions.iNull(rec.UnitAccountID, 1) & "," & xNullFunctions.iNull(rec.TAcctID, 1) & "," & xNullFunctions.iNull(rec.ClientID, 1) & "," & xNullFunctions.iNull(rec.PaymentPlanID, 1) & "," & xNullFunctions.iNull(rec.ACHPaymentPlanID, 1) & "," & xNullFunctions.iNull(rec.ACHDefinitionID, 1) & "," & xNullFunctions.iNull(rec.CostCenterID, 1) & "," & xNullFunctions.iNull(gUsr.RefID, 1) & ")"
                            uList.Add(sSQL)
                            sSQL = "UPDATE ARTransactions SET ACHApplied = 1 WHERE ARTransactionID = " & xNullFunctions.iNull(rec.ARTransactionID, 1)
                            uList.Add(sSQL)
                        Next
                        If Not cData.ExecuteMultiple(uList, erMsg) Then Return False
                    End If

                    Dim alt As New Alerts.Alert
                    alt.AlertDate = Date.Now
                    alt.AlertText = "An ACH file for " & curBank.Name & " has been generated."
                    alt.AlertEventType = AlmeVo.Enums.AlertEventTypes.ACHFileGenerated
                    ' The alert uses the same connection details as the rest of the run. It is
                    ' raised only after the file and its batch rows have been stored.
                    AlertEngine(cData.ConnectionString, cData.URL, cData.ConnectionType, "").ProcessAlert(alt, False)
                End If

            Catch ex As Exception
                ' Any exception, including ones from the dialog or the file write, becomes erMsg
                ' and a False result.
                erMsg = ex.Message
                Return False
            Finally

            End Try
        End If


        Return True
    End Function

    ''' <summary>
    ''' Same inputs, outputs and tail end as BuildNachaFile. The difference is that auto-application
    ''' and batch building happen per client inside tasks that run up to cMaxACHParallelism at a
    ''' time. Each task calls BuildClientAchBatchesEnhanced with its own DataSet, and the results
    ''' are merged afterwards in ClientName order, where sequence numbers are reassigned.
    ''' </summary>
    <STAThread>
    <HasTelemetry("ACH", "Generate ACH File")>
    Public Function BuildNachaFileEnhanced(ByRef erMsg As String, ByRef fp As String, ByRef dsClients As DataSet, ByRef curBank As Bank, achEndDate As Date, ACHDescription As String, EntryDate As Date, OneTimeEntries As Boolean, bAutomated As Boolean, cnString As String, wsURLstr As String, cnType As ConnectionTypes, bInputFileName As String, bRunAutoApplication As Boolean, cf As BankFormatTypes) As Boolean
        ' Canadian files are still built in one sequential call to ACHFileGenerationCAN.
        If cf = BankFormatTypes.Canada Then
            'Build the canadian ACH file
            Return New ACHFileGenerationCAN(mUnBalanced).BuildNachaFileCAN(erMsg, fp, dsClients, curBank, achEndDate, ACHDescription, EntryDate, OneTimeEntries, bAutomated, cnString, wsURLstr, cnType, bInputFileName, bRunAutoApplication)
        Else
            'Build the NACHA file
            Dim cData As CaliberData.Data = Nothing
            Dim sSQL As String = ""
            Try
                'Instantiate the connection to the data layer
                cData = New CaliberData.Data(cnString, wsURLstr, cnType)
                'initialize the file generation
                Dim nachaFile As New ACHFileGeneration(curBank.UnbalancedACH)
                ' Assigned only during the ordered merge below, so numbering does not depend on
                ' which thread finished first.
                Dim totalRecords As Integer = 1
                Dim recs As New ArrayList
                Dim arAuto As New ARAutomation(gUsr)


                ' As in BuildNachaFile, these lookup tables are loaded once here; afterwards the
                ' worker tasks only search them through the shared DataViews.
                If Not dsClients.Tables.Contains("PPUnits") Then
                    'Load the PP Units
                    sSQL = "EXEC GetACHUnitPaymentPlansByBank " & xNullFunctions.iNull(curBank.BankID, 1)
                    If Not cData.SelectFill(sSQL, "PPUnits", dsClients, erMsg) Then Return False
                End If
                'Load the posting code allowed for ACH
                sSQL = "SELECT PostingCodeID,ClientID FROM PostingCodes WHERE IsDeleted = 0 AND ClientID > 0 AND ACHFlag = 1"
                If Not cData.SelectFill(sSQL, "ACHPCs", dsClients, erMsg) Then Return False
                'Load the linked PPs
                sSQL = "SELECT l.* FROM LinkPostingCodeToPaymentPlan l INNER JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID AND ISNULL(pc.ACHFlag, 0) = 1"
                If Not cData.SelectFill(sSQL, "PPS", dsClients, erMsg) Then Return False
                'Load the additional linked taxccts
                sSQL = "SELECT * FROM LinkTAcctToPaymentPlan"
                If Not cData.SelectFill(sSQL, "TA", dsClients, erMsg) Then Return False
                sSQL = "EXEC [GetValidationPostingCodes]"
                If Not cData.SelectFill(sSQL, "PaymentPCS", dsClients, erMsg) Then Return False

                Dim bHasData As Boolean = False
                Dim limboRecs As New ArrayList
                Dim rec1 As New ACHClasses.Record1
                rec1.R1ImmediateDestinationField1 = IIf(curBank.AlternateDestinationRoutingNumber = "", curBank.CheckRoutingNumber, curBank.AlternateDestinationRoutingNumber)
                rec1.R1ImmediateDestionationNameField1 = curBank.Name
                rec1.R1ImmediateOriginField1 = curBank.CheckRoutingNumber
                rec1.R1ImmediateOriginNameField1 = gMgmtCo.Name

                Dim begDate As New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 0, 0, 0)
                Dim basDate As New Date(2000, 1, 2)
                Dim futDate As New Date(2100, 1, 1)


                'Get the settings for the file generation here
                sSQL = "EXEC [LoadNonStandardACHSettings] " & xNullFunctions.iNull(curBank.BankID, 1)
                If cData.SelectFill(sSQL, "NSSET", dsClients, erMsg) Then
                    If dsClients.Tables("NSSET").Rows.Count > 0 Then
                        Dim setList As New NonStandardACHSettings
                        For Each sr As DataRow In dsClients.Tables("NSSET").Rows
                            Dim ns As New NonStandardACHSetting(sr)

                            Select Case ns.SettingType
                                Case NonStandardACHSettings.SettingType.R1FileModifier
                                    rec1.FileModifier = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedDest
                                    rec1.R1ImmediateDestinationField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedDestName
                                    rec1.R1ImmediateDestionationNameField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedOrig
                                    rec1.R1ImmediateOriginField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1ImmedOrigName
                                    rec1.R1ImmediateOriginNameField1 = ns.OverrideValue
                                Case NonStandardACHSettings.SettingType.R1RefCode
                                    rec1.ReferenceCode = ns.OverrideValue
                            End Select
                        Next
                    End If
                End If

                nachaFile.ACHRecord1 = rec1

                Dim viewClients As New DataView(dsClients.Tables("Clients"), String.Empty, "ClientName", DataViewRowState.CurrentRows)
                Dim viewPPUnits As New DataView(dsClients.Tables("PPUnits"), String.Empty, "ClientID, FromWeb", DataViewRowState.CurrentRows)
                Dim viewTA As New DataView(dsClients.Tables("TA"), String.Empty, "PaymentPlanID", DataViewRowState.CurrentRows)
                Dim viewACHPCS As New DataView(dsClients.Tables("ACHPCs"), String.Empty, "ClientID", DataViewRowState.CurrentRows)
                Dim viewPPS As New DataView(dsClients.Tables("PPS"), String.Empty, "PaymentPlanID", DataViewRowState.CurrentRows)

                ' ClientIDs in ClientName order, captured before the parallel loop so the merge
                ' can restore that order.
                Dim clientIds As New List(Of Integer)

                For Each rv As DataRowView In viewClients
                    clientIds.Add(xNullFunctions.iNull(rv("ClientID")))
                Next

                ' Each client's result, stored under its ClientID by the task that built it. Tasks
                ' that fail store nothing.
                Dim clientProcessingResults As New ConcurrentDictionary(Of Integer, ClientAchResult)
                ' threadLock guards fatalError and fatalErrorMessage, so only the first failure's
                ' message is kept even when several tasks fail at once.
                Dim threadLock As Object = New Object()
                Dim fatalError As Boolean = False
                Dim fatalErrorMessage As String = ""
                Dim visCount = 0
                ' Local copy of the ByRef curBank parameter, because a lambda cannot capture a
                ' ByRef parameter.
                Dim currentBank As Bank = curBank

                ' Work for one client: report progress, optionally run auto-application, then
                ' build batches into a fresh ClientAchResult. A failure sets the shared fatal flag
                ' instead of throwing.
                Dim clientTask = Sub(rr As DataRowView)
                                     ' Interlocked gives each task a distinct count from 1 up to
                                     ' the number of clients, even when tasks start together.
                                     Dim currentVis = Interlocked.Increment(visCount)
                                     RaiseEvent ClientProcessingProgress(currentVis, viewClients.Count, xNullFunctions.sNull(rr("ClientName")))

                                     Dim cID As Integer = xNullFunctions.iNull(rr("ClientID"))
                                     Dim errMsg As String = ""

                                     If bRunAutoApplication Then
                                         ' An auto-application failure records the first error and
                                         ' skips batch building for this client entirely.
                                         If Not arAuto.RunAutoApplicationOfPaymentsBatched(cID, CCSettings.GetLastClosingDate(cID, ClosingTypes.GL), 0, CCSettings.AppliedPaymentSortType(cID), False, cnString, wsURLstr, cnType, CCSettings.GetAppliedPaymentRunThroughToday(cID), errMsg) Then
                                             SyncLock threadLock
                                                 If Not fatalError Then
                                                     fatalError = True
                                                     fatalErrorMessage = errMsg
                                                 End If
                                             End SyncLock
                                             Return
                                         End If
                                     End If

                                     Dim result = New ClientAchResult
                                     If Not BuildClientAchBatchesEnhanced(rr,
                                                      currentBank,
                                                      achEndDate,
                                                      EntryDate,
                                                      OneTimeEntries,
                                                      ACHDescription,
                                                      cnString,
                                                      wsURLstr,
                                                      cnType,
                                                      viewPPUnits,
                                                      viewTA,
                                                      viewACHPCS,
                                                      viewPPS,
                                                      begDate,
                                                      basDate,
                                                      futDate,
                                                      result,
                                                      errMsg) Then
                                         ' A batch-building failure is recorded the same way,
                                         ' keeping the first message only.
                                         SyncLock threadLock
                                             If Not fatalError Then
                                                 fatalError = True
                                                 fatalErrorMessage = errMsg
                                             End If
                                         End SyncLock
                                     Else
                                         ' Only clients that built successfully are stored, so the
                                         ' merge skips any client whose task failed.
                                         clientProcessingResults.Item(cID) = result
                                     End If
                                 End Sub

                Try
                    ' At most cMaxACHParallelism clients are processed at the same time.
                    Dim throttle As New ParallelOptions With {
                        .MaxDegreeOfParallelism = cMaxACHParallelism
                    }

                    ' After each client, the loop asks to stop once any task has failed.
                    ' Iterations already running still finish, which is why the flag is checked
                    ' again after the loop.
                    Parallel.ForEach(viewClients.Cast(Of DataRowView), throttle, Sub(rr, loopState)
                                                                                     Call clientTask(rr)

                                                                                     If fatalError Then
                                                                                         loopState.Stop()
                                                                                     End If
                                                                                 End Sub)
                Catch ex As AggregateException
                    ' An exception that escapes a task arrives wrapped in AggregateException, and
                    ' only the first inner message is reported.
                    erMsg = ex.Flatten().InnerExceptions(0).Message
                    Return False
                End Try

                ' Any recorded task failure aborts the run before a file is written.
                If fatalError Then
                    erMsg = fatalErrorMessage
                    Return False
                End If

                ' Record the ACH data records in the correct client order
                For Each clientId In clientIds
                    ' Merge in client order. Each batch's entries are renumbered from
                    ' totalRecords, replacing the per-client numbers, and then the batch joins the
                    ' header. For example, two clients with 3 and 2 entries end up numbered 1 to 3
                    ' and 4 to 5.
                    Dim achResult As ClientAchResult = Nothing

                    If clientProcessingResults.TryGetValue(clientId, achResult) Then
                        ' bHasData becomes true if any client reported HasData, which happens for
                        ' any client with a positive ACHCount.
                        If achResult.HasData Then bHasData = True

                        For Each batch In achResult.Batches
                            For Each rec As ACHClasses.Record6 In batch.Record6s
                                rec.SequenceNumber = totalRecords
                                totalRecords += 1
                            Next
                            rec1.Record5s.Add(batch)
                        Next

                        ' Limbo records are appended in the same client order as the batches.
                        limboRecs.AddRange(achResult.LimboRecords)
                    End If
                Next

                ' Offsets are added after the merge, so their sequence numbers follow every
                ' regular entry in the file.
                For Each rec5 As ACHClasses.Record5 In rec1.Record5s
                    If Not mUnBalanced Then
                        Dim pTotal As Decimal = 0.0
                        For Each rec6 As ACHClasses.Record6 In rec5.Record6s
                            pTotal += rec6.DecimalAmount
                        Next

                        If pTotal > 0.0 Then
                            Dim rec6 As New ACHClasses.Record6
                            rec6.Amount = pTotal
                            rec6.HomeownersBankAccountNumber = rec5.BankAccountNumber
                            rec6.HomeownersBankAccountRoutingNum = curBank.CheckRoutingNumber
                            rec6.IndividualNameField = rec5.R5CompanyNameField
                            rec6.SequenceNumber = totalRecords
                            If curBank.CheckRoutingNumber.Length < 8 Then
                                erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                Return False
                            End If
                            rec6.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                            rec6.TransactionCodeField = "22"
                            totalRecords += 1
                            rec5.Record6s.Add(rec6)
                        End If
                    End If
                Next

                If Not bHasData Then
                    erMsg = "There is no ACH data for this client, the resulting file would contain no meaningful information." & vbCrLf & "This operation will be aborted."
                    Return False
                End If

                Dim go As Boolean = False
                If Not bAutomated Then
                    Dim fD As New SaveFileDialog
                    fD.Filter = "Text File (*.txt)|*.txt"
                    fD.DefaultExt = ".txt"
                    fD.FileName = "NACHA" & Date.Today.Year & Date.Today.Month & Date.Today.Day
                    If fD.ShowDialog = DialogResult.OK Then
                        fp = fD.FileName
                        go = True
                    End If
                Else
                    fp = bInputFileName
                    go = True
                End If

                ' From here on, file choice, writing, persistence and alerting match
                ' BuildNachaFile.
                If go Then
                    If Not nachaFile.GenerateFile(fp, erMsg) Then
                        Return False
                    End If

                    'If the nacha file is generated, then put load the limbo records
                    Dim batchId As Integer = 0
                    'First put in the ACH Batch

                    sSQL = "INSERT INTO ACHBatch (ACHBatchName,ACHBatchDate,ACHReverseFileDate,ACHFileTime,BankID,CreatedBy) " &
                           "VALUES (" & xNullFunctions.sNull(fp, 1) & "," & xNullFunctions.dNull(Date.Now, 1) & "," & xNullFunctions.sNull(nachaFile.FileDate, 1) & "," & xNullFunctions.sNull(nachaFile.FileTime, 1) &
                           "," & xNullFunctions.iNull(curBank.BankID, 1) & "," & xNullFunctions.iNull(gUsr.RefID, 1) & ")"
                    If Not cData.InsertUnique(sSQL, erMsg, batchId) Then Return False

                    If limboRecs.Count > 0 Then
                        Dim uList As New ArrayList
                        For Each rec As SharedObjects.LimboRecord In limboRecs
                            sSQL = "INSERT INTO ACHBatchPayments (ACHBatchID,AccountingBasis,PostingCodeID,PostingDate,ARTransactionID,Amount,Description,UnitAccountID,TAcctID,ClientID,PaymentPlanID, ACHPaymentPlanID, ACHDefinitionID, CostCenterID, CreatedBy)" &
                                " VALUES (" & xNullFunctions.iNull(batchId, 1) & "," & xNullFunctions.iNull(rec.AccountingBasis, 1) & "," & xNullFunctions.iNull(rec.SourcePostingCodeID, 1) &
                                    "," & xNullFunctions.dNull(Date.Now, 1) & "," & xNullFunctions.iNull(rec.ARTransactionID, 1) & "," & xNullFunctions.decNull(rec.Amount, 1) & "," & xNullFunctions.sNull(rec.Description, 1) & "," &
                                    xNullFunctions.iNull(rec.UnitAccountID, 1) & "," & xNullFunctions.iNull(rec.TAcctID, 1) & "," & xNullFunctions.iNull(rec.ClientID, 1) & "," & xNullFunctions.iNull(rec.PaymentPlanID, 1) & "," & xNullFunctions.iNull(rec.ACHPaymentPlanID, 1) & "," & xNullFunctions.iNull(rec.ACHDefinitionID, 1) & "," & xNullFunctions.iNull(rec.CostCenterID, 1) & "," & xNullFunctions.iNull(gUsr.RefID, 1) & ")"
                            uList.Add(sSQL)
                            sSQL = "UPDATE ARTransactions SET ACHApplied = 1 WHERE ARTransactionID = " & xNullFunctions.iNull(rec.ARTransactionID, 1)
                            uList.Add(sSQL)
                        Next
                        If Not cData.ExecuteMultiple(uList, erMsg) Then Return False
                    End If

                    Dim alt As New Alerts.Alert
                    alt.AlertDate = Date.Now
                    alt.AlertText = "An ACH file for " & curBank.Name & " has been generated."
                    alt.AlertEventType = AlmeVo.Enums.AlertEventTypes.ACHFileGenerated
                    AlertEngine(cData.ConnectionString, cData.URL, cData.ConnectionType, "").ProcessAlert(alt, False)
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            Finally

            End Try
        End If


        Return True
    End Function

    ''' <summary>
    ''' Output of one client task. Only that task writes it, and it is read only after the parallel
    ''' loop ends, so it needs no locking. It holds the client's batches in build order, its limbo
    ''' records, and whether the client had ACH rows.
    ''' </summary>
    Private Class ClientAchResult
        Property Batches As List(Of ACHClasses.Record5) = New List(Of ACHClasses.Record5)
        Property LimboRecords As List(Of SharedObjects.LimboRecord) = New List(Of SharedObjects.LimboRecord)

        Public Property HasData As Boolean = False
    End Class

    ''' <summary>
    ''' Per-client body of the sequential builder. It opens its own CaliberData.Data and DataSet, so
    ''' the UnitBalances table with its Used and RemainingBalance marks stays private, and clients
    ''' can run beside each other; the shared DataViews are only searched. Sequence numbers start at
    ''' 1 for every client and are replaced during the merge. It returns False with erMsg on a query
    ''' failure, a short routing number or any exception.
    ''' </summary>
    <HasTelemetry("ACH", "Generate ACH File")>
    Private Function BuildClientAchBatchesEnhanced(rr As DataRowView, curBank As Bank, achEndDate As Date, EntryDate As Date, OneTimeEntries As Boolean, ACHDescription As String, cnString As String, wsURLstr As String, cnType As ConnectionTypes, ppUnitsView As DataView, taView As DataView, achpView As DataView, ppsView As DataView, today As Date, baseDate As Date, futureDate As Date, ByRef result As ClientAchResult, ByRef erMsg As String) As Boolean


        Try
            Dim cData = New CaliberData.Data(cnString, wsURLstr, cnType)
            Dim ds = New DataSet
            Dim sSQL As String = ""

            Dim fromWeb As Boolean = rr("FromWeb")
            Dim achDsc As String = xNullFunctions.sNull(rr("ACHDescription"))
            If achDsc.Trim = "" Then achDsc = "HOA Dues"

            Dim batchRecord As ACHClasses.Record5 = Nothing
            ' Local here, so every client starts with cpName 0 and GroupID batching never carries
            ' over between clients.
            Dim cpName As Integer = 0
            ' Per-client numbering only; the caller overwrites these values during the merge.
            Dim recordNum As Integer = 1
            Dim cId As Integer = xNullFunctions.iNull(rr("ClientID"))

            ' A client with no positive ACHCount returns True with an empty result and HasData
            ' False.
            If xNullFunctions.iNull(rr("ACHCount"), 0) > 0 Then

                Dim defTaid As Integer = xNullFunctions.iNull(rr("DefaultTransAccountID"))
                result.HasData = True

                'Load the open balances for all units in this class
                sSQL = "EXEC GetACHOpenBalancesByClient " & xNullFunctions.iNull(cId, 1) & "," & xNullFunctions.dNull(achEndDate, 1)
                ' Balance rows load into the private DataSet, so there is no earlier table to
                ' remove first.
                If Not cData.SelectFill(sSQL, "UnitBalances", ds, erMsg) Then Return False

                'Add the used field as a place holder
                ds.Tables("UnitBalances").Columns.Add("Used", GetType(String))
                ds.Tables("UnitBalances").Columns.Add("RemainingBalance", GetType(Decimal))

                Dim dvUnitBalances As New DataView(ds.Tables("UnitBalances"), String.Empty, "UnitAccountID", DataViewRowState.CurrentRows)

                Dim linkedTAs As New HashSet(Of Integer)

                Dim currentUnitAccountId As Integer = 0
                Dim currentAchPlanId As Integer = 0

                Dim rowViews As DataRowView() = ppUnitsView.FindRows(New Object() {cId, xNullFunctions.sNull(rr("FromWeb"))})
                For Each rv As DataRowView In rowViews
                    Dim r = rv.Row

                    ' linkedTAs follows the same rebuild-on-change rule as in BuildNachaFile.
                    If currentUnitAccountId <> xNullFunctions.iNull(r("UnitAccountID")) OrElse currentAchPlanId <> xNullFunctions.iNull(r("ACHPaymentPlanID")) Then
                        linkedTAs = New HashSet(Of Integer)
                        Dim ta As DataRowView() = taView.FindRows(xNullFunctions.iNull(r("ACHPaymentPlanID")))
                        For Each tr As DataRowView In ta
                            'Populate the linked taccts
                            linkedTAs.Add(xNullFunctions.iNull(tr("TAcctID")))
                        Next
                        currentUnitAccountId = xNullFunctions.iNull(r("UnitAccountID"))
                        currentAchPlanId = xNullFunctions.iNull(r("ACHPaymentPlanID"))
                    End If

                    If OneTimeEntries Then
                        linkedTAs.Add(defTaid)
                    End If

                    ' Held plans are skipped unless this is a one-time run.
                    If Not xNullFunctions.bNull(r("Hold")) OrElse OneTimeEntries Then
                        'Check for dates here
                        Dim pEndDate As Date = xNullFunctions.dNull(r("EndDate"))
                        If pEndDate <= baseDate Then pEndDate = futureDate
                        If xNullFunctions.iNull(r("GroupID")) <> cpName Then
                            cpName = xNullFunctions.iNull(r("GroupID"))
                            If batchRecord IsNot Nothing Then
                                result.Batches.Add(batchRecord)
                            End If
                            batchRecord = New ACHClasses.Record5
                            If fromWeb Then
                                batchRecord.RecordGroup = ACHRecordGroup.WEB
                            End If
                            batchRecord.OneTimeEntries = OneTimeEntries
                            batchRecord.R5CompanyDescriptionField = achDsc
                            If xNullFunctions.sNull(rr("ACHCompanyID")) <> "" Then
                                batchRecord.R5CompanyIDField1 = xNullFunctions.sNull(rr("ACHCompanyID")).Trim
                            Else
                                batchRecord.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(rr("EIN"))
                            End If
                            batchRecord.R5CompanyNameField = xNullFunctions.sNull(rr("ClientName"))
                            batchRecord.R5EffectiveEntryDateField = EntryDate
                            batchRecord.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                            batchRecord.R5OriginatorStatusCodeField = "1"
                            batchRecord.R5ServiceClassCodeField = "200"
                            batchRecord.R5SettlementDateField = EntryDate
                            batchRecord.R5StandardEntryClassCodeField = IIf(fromWeb, "WEB", "PPD")
                            batchRecord.BankAccountNumber = xNullFunctions.sNull(rr("BankAccountNumber"))
                        ElseIf batchRecord Is Nothing Then
                            'new record - shouldn't happen
                            batchRecord = New ACHClasses.Record5
                            If fromWeb Then
                                batchRecord.RecordGroup = ACHRecordGroup.WEB
                            End If
                            batchRecord.OneTimeEntries = OneTimeEntries
                            batchRecord.R5CompanyDescriptionField = achDsc
                            If xNullFunctions.sNull(rr("ACHCompanyID")) <> "" Then
                                batchRecord.R5CompanyIDField1 = xNullFunctions.sNull(rr("ACHCompanyID"))
                            Else
                                batchRecord.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(rr("EIN"))
                            End If
                            batchRecord.R5CompanyNameField = xNullFunctions.sNull(rr("ClientName"))
                            batchRecord.R5EffectiveEntryDateField = EntryDate
                            batchRecord.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                            batchRecord.R5OriginatorStatusCodeField = "1"
                            batchRecord.R5ServiceClassCodeField = "200"
                            batchRecord.R5SettlementDateField = EntryDate
                            batchRecord.R5StandardEntryClassCodeField = IIf(fromWeb, "WEB", "PPD")
                            batchRecord.BankAccountNumber = xNullFunctions.sNull(rr("BankAccountNumber"))
                        End If

                        Dim outRec As ACHClasses.Record6 = Nothing
                        Dim totalAmount As Decimal = 0.0
                        If xNullFunctions.bNull(r("IsManual")) Then
                            Dim totMan As Decimal = xNullFunctions.decNull(r("ManualAmount"))
                            totalAmount = xNullFunctions.decNull(r("ManualAmount"))
                            If totalAmount > 0 Then
                                ' today is the begDate passed in by the caller; the window is
                                ' inclusive at both ends.
                                If OneTimeEntries OrElse (today >= xNullFunctions.dNull(r("StartDate")) AndAlso today <= pEndDate) Then
                                    If outRec Is Nothing Then
                                        outRec = New ACHClasses.Record6
                                        outRec.HomeownersBankAccountNumber = DECRYPT64(xNullFunctions.sNull(r("AccountNumber")))
                                        outRec.HomeownersBankAccountRoutingNum = DECRYPT64(xNullFunctions.sNull(r("RoutingNumber")))
                                        outRec.IndividualNameField = xNullFunctions.sNull(r("Name"))
                                        outRec.IndividualIDField = xNullFunctions.sNull(r("UnitAccountNumber"))
                                        outRec.SequenceNumber = recordNum
                                        If curBank.CheckRoutingNumber.Length < 8 Then
                                            erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                            Return False
                                        End If
                                        outRec.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                                        If xNullFunctions.iNull(r("AccountType")) = 0 Then
                                            outRec.TransactionCodeField = "27"
                                        ElseIf xNullFunctions.iNull(r("AccountType")) = 1 Then
                                            outRec.TransactionCodeField = "37"
                                        Else
                                            outRec.TransactionCodeField = "27"
                                        End If

                                        recordNum += 1
                                    End If
                                    'Add the ACH transaction record here
                                    Dim limboRec As New SharedObjects.LimboRecord
                                    limboRec.AccountingBasis = xNullFunctions.iNull(rr("ARBasis"))
                                    limboRec.Amount = totMan
                                    If xNullFunctions.iNull(r("LinkedTAcctID")) > 0 Then
                                        limboRec.TAcctID = xNullFunctions.iNull(r("LinkedTAcctID"))
                                    Else
                                        limboRec.TAcctID = defTaid
                                    End If
                                    limboRec.ClientID = xNullFunctions.iNull(cId, 0)
                                    limboRec.Committed = False
                                    limboRec.Description = ACHDescription
                                    limboRec.UnitAccountID = xNullFunctions.iNull(r("UnitAccountID"))
                                    limboRec.PaymentPlanID = xNullFunctions.iNull(r("ACHPaymentPlanID"))

                                    result.LimboRecords.Add(limboRec)
                                End If
                            End If
                            totalAmount = totMan
                        Else
                            Dim uBalRows As DataRowView() = dvUnitBalances.FindRows(xNullFunctions.iNull(r("UnitAccountID"), 1))

                            ' Rows already drawn in full stay excluded, while rows partially drawn
                            ' remain available to later plan rows of the same unit.
                            Dim eligibleRows = From row As DataRowView In uBalRows
                                               Where (IsDBNull(row("Used")) OrElse
                                                      (Not IsDBNull(row("Used")) AndAlso xNullFunctions.decNull(row("RemainingBalance")) > 0))
                                               Select row

                            For Each rw As DataRowView In eligibleRows
                                Dim ubalRecord = rw.Row

                                'Check to see if this record contains this taccount id
                                If linkedTAs.Contains(xNullFunctions.iNull(ubalRecord("TAcctID"))) OrElse linkedTAs.Count = 0 Then
                                    'Okay we're in, subtract this amount from the total owing and create a limbo record
                                    Dim unitacctid As Integer = xNullFunctions.iNull(ubalRecord("UnitAccountID"))
                                    Dim taid As Integer = xNullFunctions.iNull(ubalRecord("TAcctID"))
                                    If xNullFunctions.decNull(ubalRecord("TotalAP")) < xNullFunctions.decNull(ubalRecord("Amount")) Then
                                        Dim ubalAmt As Decimal = CalculateAchAmount(ubalRecord, r, ppsView, achpView, pEndDate)
                                        If ubalAmt > 0.0 OrElse (xNullFunctions.bNull(r("IsManual")) AndAlso xNullFunctions.decNull(r("ManualAmount")) > 0) Then
                                            'Verify that there are effective dates for this unit/tacct (posting code) option
                                            ubalAmt = Math.Round(ubalAmt, 2)
                                            If outRec Is Nothing Then
                                                outRec = New ACHClasses.Record6
                                                outRec.HomeownersBankAccountNumber = DECRYPT64(xNullFunctions.sNull(r("AccountNumber")))
                                                outRec.HomeownersBankAccountRoutingNum = DECRYPT64(xNullFunctions.sNull(r("RoutingNumber")))
                                                outRec.IndividualNameField = xNullFunctions.sNull(r("Name"))
                                                outRec.IndividualIDField = xNullFunctions.sNull(r("UnitAccountNumber"))
                                                outRec.SequenceNumber = recordNum
                                                If curBank.CheckRoutingNumber.Length < 8 Then
                                                    erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                                    Return False
                                                End If
                                                outRec.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                                                If xNullFunctions.iNull(r("AccountType")) = 0 Then
                                                    outRec.TransactionCodeField = "27"
                                                ElseIf xNullFunctions.iNull(r("AccountType")) = 1 Then
                                                    outRec.TransactionCodeField = "37"
                                                Else
                                                    outRec.TransactionCodeField = "27"
                                                End If

                                                recordNum += 1
                                            End If
                                            totalAmount += ubalAmt
                                            If ubalAmt > 0 Then
                                                'Add the ACH transaction record here
                                                Dim limboRec As New SharedObjects.LimboRecord
                                                limboRec.AccountingBasis = xNullFunctions.iNull(rr("ARBasis"))
                                                limboRec.Amount = ubalAmt
                                                limboRec.ClientID = xNullFunctions.iNull(ubalRecord("ClientID"))
                                                limboRec.Committed = False
                                                limboRec.Description = ACHDescription
                                                limboRec.SourcePostingCodeID = xNullFunctions.iNull(ubalRecord("PostingCodeID"))
                                                limboRec.TAcctID = xNullFunctions.iNull(ubalRecord("TAcctID"))
                                                limboRec.UnitAccountID = xNullFunctions.iNull(ubalRecord("UnitAccountID"))
                                                limboRec.ARTransactionID = xNullFunctions.iNull(ubalRecord("ARTransactionID"))
                                                limboRec.CostCenterID = xNullFunctions.iNull(ubalRecord("CCID"))
                                                limboRec.PaymentPlanID = 0
                                                Try
                                                    limboRec.ACHPaymentPlanID = CInt(r("ACHPaymentPlanID"))
                                                Catch ex As Exception
                                                    'Don't assign Payment Plan of this doesn't exist
                                                End Try
                                                Try
                                                    limboRec.ACHDefinitionID = CInt(r("ACHDefinitionID"))
                                                Catch ex As Exception
                                                    'Don't assign Definition Id if column is missing
                                                End Try
                                                result.LimboRecords.Add(limboRec)

                                                ubalRecord("Used") = "X"
                                                ' Partial, non-manual distributions keep track of
                                                ' what is left. The first draw starts from Amount
                                                ' minus TotalAP, and each later draw subtracts from
                                                ' the stored value: with Amount 100 and TotalAP 20,
                                                ' draws of 30 and then 25 leave 50 and then 25.
                                                If xNullFunctions.decNull(r("Distribution")) < 1 AndAlso Not xNullFunctions.bNull(r("IsManual")) Then
                                                    ubalRecord("RemainingBalance") = If(IsDBNull(ubalRecord("RemainingBalance")), xNullFunctions.decNull(ubalRecord("Amount")) - xNullFunctions.decNull(ubalRecord("TotalAP")), xNullFunctions.decNull(ubalRecord("RemainingBalance"))) - ubalAmt
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        ' The entry joins the open batch only when a draw created it.
                        If outRec IsNot Nothing Then
                            outRec.Amount = totalAmount
                            batchRecord.Record6s.Add(outRec)
                            outRec = Nothing
                        End If
                    End If
                Next

                ' The client's last open batch is added to its result.
                If batchRecord IsNot Nothing Then
                    result.Batches.Add(batchRecord)
                End If
            End If

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns how much this plan row may draw from one balance row, or 0 when it may not draw. The
    ''' balance must be posted on or after the plan's StartDate and strictly before endDate, and
    ''' PerformCalculateAchAmount must allow it. The result is the smaller of two values: the plan's
    ''' share minus what ACH already applied, and the open part of the charge.
    ''' </summary>
    <HasTelemetry("ACH", "Generate ACH File")>
    Private Function CalculateAchAmount(ByRef unitBalanceRow As DataRow, ByRef ppUnitsRow As DataRow, ByRef ppsView As DataView, ByRef achpView As DataView, endDate As Date) As Decimal
        Dim cAmount As Decimal = 0.0
        ' endDate is exclusive here, unlike the inclusive end date used for manual plans.
        If xNullFunctions.dNull(unitBalanceRow("PostingDate")) >= xNullFunctions.dNull(ppUnitsRow("StartDate")) AndAlso xNullFunctions.dNull(unitBalanceRow("PostingDate")) < endDate Then
            If PerformCalculateAchAmount(unitBalanceRow, ppUnitsRow, ppsView, achpView) Then
                ' With Amount 200, Distribution 0.5, AppliedAchTotal 40 and TotalAP 120, ubMax1 is
                ' 60 and ubMax2 is 80, so 60 is returned; with TotalAP 170 the result is 30.
                ' Manual plans use a share of 1. A negative ubMax1 is returned as it is and fails
                ' the caller's positive test.
                Dim ubMax1 As Decimal = xNullFunctions.decNull(unitBalanceRow("Amount")) * IIf(xNullFunctions.bNull(ppUnitsRow("IsManual")), 1, xNullFunctions.decNull(ppUnitsRow("Distribution"))) - xNullFunctions.decNull(unitBalanceRow("AppliedAchTotal"))
                Dim ubMax2 As Decimal = xNullFunctions.decNull(unitBalanceRow("Amount")) - xNullFunctions.decNull(unitBalanceRow("TotalAP"))
                If ubMax1 > ubMax2 Then
                    cAmount = ubMax2
                Else
                    cAmount = ubMax1
                End If
            End If
        End If
        Return cAmount
    End Function

    ''' <summary>
    ''' Decides whether this plan row may collect a balance row, by order of precedence. A balance
    ''' row flagged ACH is allowed only for the plan named in its own ACHPaymentPlanID. Otherwise,
    ''' when the plan has linked posting codes in ppsView, the row's posting code must be among
    ''' them. Otherwise it must be one of the client's ACH-flagged codes in achpView, and no match
    ''' returns False.
    ''' </summary>
    <HasTelemetry("ACH", "Generate ACH File")>
    Private Function PerformCalculateAchAmount(ByRef unitBalanceRow As DataRow, ByRef ppUnitsRow As DataRow, ByRef ppsView As DataView, ByRef achpView As DataView) As Boolean
        Dim qAllowed As Boolean = False
        'Not marked, run the routine to determine if the amount is asked for according to the S&A
        Dim sForUnit() As DataRowView = ppsView.FindRows(xNullFunctions.iNull(ppUnitsRow("ACHPaymentPlanID"), 1))
        ' For ACH-flagged balance rows the posting code is not checked at all; only the plan id
        ' must match.
        If xNullFunctions.bNull(unitBalanceRow("ACH")) Then
            If xNullFunctions.iNull(unitBalanceRow("ACHPaymentPlanID")) = xNullFunctions.iNull(ppUnitsRow("ACHPaymentPlanID")) Then
                qAllowed = True
            End If
        ElseIf sForUnit.Any Then
            For Each drv As DataRowView In sForUnit
                If xNullFunctions.iNull(drv.Row("PostingCodeID")) = xNullFunctions.iNull(unitBalanceRow("PostingCodeID")) Then
                    qAllowed = True
                    Exit For
                End If
            Next
        Else
            'Load the posting codes for this client
            Dim cForClient() As DataRowView = achpView.FindRows(xNullFunctions.iNull(ppUnitsRow("ClientID"), 1))
            For Each drv As DataRowView In cForClient
                If xNullFunctions.iNull(drv.Row("PostingCodeID")) = xNullFunctions.iNull(unitBalanceRow("PostingCodeID")) Then
                    qAllowed = True
                    Exit For
                End If
            Next
        End If

        Return qAllowed
    End Function

    ''' <summary>
    ''' Builds a credit file that pays out the rows of ds.Tables(0), one entry per row, grouped by
    ''' client, by client bank account and by payee type. Unlike the collection builders it shows no
    ''' dialog, writes straight to fp, and records PaymentACHBatch and PaymentACHBatchItems rows. In
    ''' balanced mode it offsets each batch with a debit. It returns False with erMsg on failure.
    ''' </summary>
    <STAThread>
    <HasTelemetry("ACH", "Generate ACH File", True)>
    Public Function BuildOutgoingNachaFile(ByRef erMsg As String, ByRef fp As String, ByRef ds As DataSet, ByRef curBank As Bank, ACHDescription As String, EntryDate As Date, cnString As String, wsURLstr As String, cnType As ConnectionTypes, bInputFileName As String) As Boolean
        Dim cData As CaliberData.Data = Nothing
        Dim sSQL As String = ""
        Try
            'Instantiate the connection to the data layer
            cData = New CaliberData.Data(cnString, wsURLstr, cnType)
            'initialize the file generation
            Dim nachaFile As New ACHFileGeneration(curBank.UnbalancedACH)
            ' Entry sequence counter for the whole file, including the offsets added at the end.
            Dim recordNum As Integer = 1
            Dim recs As New ArrayList
            Dim arAuto As New ARAutomation(gUsr)

            Dim bHasData As Boolean = False

            Dim limboRecs As New ArrayList
            Dim batchRecord As ACHClasses.Record5
            batchRecord = Nothing
            Dim rec1 As New ACHClasses.Record1
            rec1.R1ImmediateDestinationField1 = IIf(curBank.AlternateDestinationRoutingNumber = "", curBank.CheckRoutingNumber, curBank.AlternateDestinationRoutingNumber)
            rec1.R1ImmediateDestionationNameField1 = curBank.Name
            rec1.R1ImmediateOriginField1 = curBank.CheckRoutingNumber
            rec1.R1ImmediateOriginNameField1 = gMgmtCo.Name

            'Get the settings for the file generation here
            sSQL = "EXEC [LoadNonStandardACHSettings] " & xNullFunctions.iNull(curBank.BankID, 1)
            If cData.SelectFill(sSQL, "NSSET", ds, erMsg) Then
                If ds.Tables("NSSET").Rows.Count > 0 Then
                    Dim setList As New NonStandardACHSettings
                    For Each sr As DataRow In ds.Tables("NSSET").Rows
                        Dim ns As New NonStandardACHSetting(sr)

                        Select Case ns.SettingType
                            Case NonStandardACHSettings.SettingType.R1FileModifier
                                rec1.FileModifier = ns.OverrideValue
                            Case NonStandardACHSettings.SettingType.R1ImmedDest
                                rec1.R1ImmediateDestinationField1 = ns.OverrideValue
                            Case NonStandardACHSettings.SettingType.R1ImmedDestName
                                rec1.R1ImmediateDestionationNameField1 = ns.OverrideValue
                            Case NonStandardACHSettings.SettingType.R1ImmedOrig
                                rec1.R1ImmediateOriginField1 = ns.OverrideValue
                            Case NonStandardACHSettings.SettingType.R1ImmedOrigName
                                rec1.R1ImmediateOriginNameField1 = ns.OverrideValue
                            Case NonStandardACHSettings.SettingType.R1RefCode
                                rec1.ReferenceCode = ns.OverrideValue
                        End Select
                    Next
                End If
            End If

            nachaFile.ACHRecord1 = rec1

            ' Distinct ClientIDs in the order they first appear in the table.
            Dim lClients As New ArrayList
            For Each cr As DataRow In ds.Tables(0).Rows
                If Not lClients.Contains(xNullFunctions.iNull(cr("ClientID"))) Then
                    lClients.Add(xNullFunctions.iNull(cr("ClientID")))
                End If
            Next

            For Each cr As Integer In lClients
                Dim achDsc As String = ACHDescription
                ' A blank description becomes the fixed text shown, for every batch in this run.
                If achDsc.Trim = "" Then achDsc = "Payment"
                batchRecord = Nothing

                ' Any client present sets bHasData, so only an empty input table produces the
                ' no-data message.
                bHasData = True
                Dim sFilter As String = "ClientID = " & xNullFunctions.iNull(cr, 1)
                Dim bankAccts As New ArrayList
                Dim recAccts As New ArrayList
                ' Rows come back sorted by BankAccountNumber and are bucketed by account:
                ' bankAccts holds each distinct number, and recAccts holds that account's rows at
                ' the same index. For example, rows for accounts B, A, B give A with one row, then
                ' B with two.
                Dim rcords() As DataRow = ds.Tables(0).Select(sFilter, "BankAccountNumber")
                For Each rec As DataRow In rcords
                    Dim sAccNum As String = xNullFunctions.sNull(rec("BankAccountNumber"))
                    Dim idx As Integer = bankAccts.IndexOf(sAccNum)
                    If idx < 0 Then
                        bankAccts.Add(sAccNum)
                        recAccts.Add(New ArrayList)
                        idx = bankAccts.Count - 1
                    End If
                    Dim rl As ArrayList = recAccts(idx)
                    rl.Add(rec)
                Next

                For strt As Integer = 0 To recAccts.Count - 1
                    Dim recs1 As ArrayList = CType(recAccts(strt), ArrayList)
                    Dim empRecs As New ArrayList
                    Dim nonEmpRecs As New ArrayList

                    For Each rec As DataRow In recs1
                        ' PayeeType 24 rows go to the second list and all other rows to the first.
                        ' Each non-empty list becomes its own batch.
                        If xNullFunctions.iNull(rec("PayeeType")) = 24 Then
                            nonEmpRecs.Add(rec)
                        Else
                            empRecs.Add(rec)
                        End If
                    Next

                    Dim vendEmpRecs() As ArrayList = {empRecs, nonEmpRecs}

                    For recs5 As Integer = 0 To vendEmpRecs.Length - 1
                        Dim recList As ArrayList = vendEmpRecs(recs5)
                        If recList.Count <> 0 Then
                            Dim batchRec As DataRow = recList(0)

                            batchRecord = New ACHClasses.Record5
                            batchRecord.R5CompanyDescriptionField = achDsc
                            If xNullFunctions.sNull(batchRec("ACHCompanyID")) <> "" Then
                                batchRecord.R5CompanyIDField1 = xNullFunctions.sNull(batchRec("ACHCompanyID"))
                            Else
                                batchRecord.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(batchRec("EIN"))
                            End If

                            batchRecord.R5CompanyNameField = xNullFunctions.sNull(batchRec("ClientName"))
                            batchRecord.R5EffectiveEntryDateField = EntryDate
                            batchRecord.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                            batchRecord.R5OriginatorStatusCodeField = "1"
                            batchRecord.R5ServiceClassCodeField = "200"
                            batchRecord.R5SettlementDateField = EntryDate
                            ' The first list's batch gets SEC code CCD, and the PayeeType 24 batch
                            ' gets PPD.
                            batchRecord.R5StandardEntryClassCodeField = IIf(recs5 = 0, "CCD", "PPD")
                            ' The batch keeps the account number of its group; the offsetting
                            ' entry later uses it as its account.
                            batchRecord.BankAccountNumber = CType(bankAccts(strt), String)

                            For Each rec As DataRow In recList
                                Dim outRec As ACHClasses.Record6 = Nothing
                                Dim payAmount As Decimal = xNullFunctions.decNull(rec("Amount"))
                                outRec = New ACHClasses.Record6
                                outRec.HomeownersBankAccountNumber = DECRYPT64(xNullFunctions.sNull(rec("ACHAccountNumber")))
                                outRec.HomeownersBankAccountRoutingNum = DECRYPT64(xNullFunctions.sNull(rec("ACHRoutingNumber")))
                                ' The name falls back to PayeeName when ACHDisplayName is empty.
                                outRec.IndividualNameField = IIf(xNullFunctions.sNull(rec("ACHDisplayName")) = "", xNullFunctions.sNull(rec("PayeeName")), xNullFunctions.sNull(rec("ACHDisplayName")))
                                outRec.IndividualIDField = xNullFunctions.sNull(rec("ACHIdentifier"))
                                outRec.SequenceNumber = recordNum

                                If curBank.CheckRoutingNumber.Length < 8 Then
                                    erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                    Return False
                                End If
                                outRec.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                                ' The default is code 22, a credit to checking. Only rows in the
                                ' PayeeType 24 batch whose table has an AccountType column with
                                ' value 1 switch to 32, a credit to savings.
                                outRec.TransactionCodeField = "22"

                                If recs5 = 1 Then
                                    If rec.Table.Columns.Contains("AccountType") Then
                                        'set EFT for Vendor checks
                                        If xNullFunctions.iNull(rec("AccountType")) = 1 Then
                                            outRec.TransactionCodeField = "32"
                                        End If
                                    End If
                                End If

                                outRec.Amount = xNullFunctions.decNull(rec("Amount"))

                                recordNum += 1
                                batchRecord.Record6s.Add(outRec)

                                ' Each entry gets a matching payment limbo record, which becomes
                                ' one PaymentACHBatchItems row after the file is written.
                                Dim limboRec As New SharedObjects.PaymentLimboRecord
                                limboRec.Amount = payAmount
                                limboRec.ClientID = CInt(cr)
                                limboRec.PayeeID = xNullFunctions.iNull(rec("PayeeID"))
                                limboRec.PayeeType = xNullFunctions.iNull(rec("PayeeType"))
                                limboRec.PaymentID = xNullFunctions.iNull(rec("PaymentID"))
                                limboRecs.Add(limboRec)
                            Next

                            ' Each list closes its own batch, so one account can produce two
                            ' batches for one client.
                            rec1.Record5s.Add(batchRecord)
                            batchRecord = Nothing
                        End If
                    Next
                Next

            Next

            ' Here the offset is code 27, a debit to checking against the batch's client account
            ' for the batch total, which balances the credits above.
            For Each rec5 As ACHClasses.Record5 In rec1.Record5s
                If Not mUnBalanced Then
                    Dim pTotal As Decimal = 0.0
                    For Each rec6 As ACHClasses.Record6 In rec5.Record6s
                        pTotal += rec6.DecimalAmount
                    Next

                    If pTotal > 0.0 Then
                        Dim rec6 As New ACHClasses.Record6
                        rec6.Amount = pTotal
                        rec6.HomeownersBankAccountNumber = rec5.BankAccountNumber
                        rec6.HomeownersBankAccountRoutingNum = curBank.CheckRoutingNumber
                        rec6.IndividualNameField = rec5.R5CompanyNameField
                        rec6.SequenceNumber = recordNum
                        If curBank.CheckRoutingNumber.Length < 8 Then
                            erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                            Return False
                        End If
                        rec6.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                        rec6.TransactionCodeField = "27"
                        recordNum += 1
                        rec5.Record6s.Add(rec6)
                    End If
                End If
            Next

            If mUnBalanced Then
                For Each b As ACHClasses.Record5 In rec1.Record5s
                    If b.Record6s.Count > 0 Then
                        Exit For
                    End If
                Next
            End If


            If Not bHasData Then
                erMsg = "There is no ACH data for this client, the resulting file would contain no meaningful information." & vbCrLf & "This operation will be aborted."
                Return False
            End If

            ' The file is written before any database row, so a later insert failure leaves the
            ' file on disk and returns False.
            If Not nachaFile.GenerateFile(fp, erMsg) Then
                Return False
            Else
                'If the nacha file is generated, then put load the limbo records
                Dim batchId As Integer = 0
                'First put in the ACH Batch

                sSQL = "INSERT INTO PaymentACHBatch (ACHBatchName,ACHBatchDate,ACHReverseFileDate,ACHFileTime,BankID,CreatedBy) " &
                       "VALUES (" & xNullFunctions.sNull(fp, 1) & "," & xNullFunctions.dNull(Date.Now, 1) & "," & xNullFunctions.sNull(nachaFile.FileDate, 1) & "," & xNullFunctions.sNull(nachaFile.FileTime, 1) &
                       "," & xNullFunctions.iNull(curBank.BankID, 1) & "," & xNullFunctions.iNull(gUsr.RefID, 1) & ")"
                ' Outgoing runs store their batch in PaymentACHBatch, separate from the collection
                ' batches, and use the returned id for every item row.
                If Not cData.InsertUnique(sSQL, erMsg, batchId) Then Return False

                ' All item inserts go through one ExecuteMultiple call.
                If limboRecs.Count > 0 Then
                    Dim uList As New ArrayList
                    For Each rec As SharedObjects.PaymentLimboRecord In limboRecs
                        sSQL = "INSERT INTO PaymentACHBatchItems (ACHBatchID, PaymentID, PayeeID, PayeeType, ClientID, Amount, CreatedBy) " &
                                " VALUES (" & xNullFunctions.iNull(batchId, 1) & "," & xNullFunctions.iNull(rec.PaymentID, 1) & "," & xNullFunctions.iNull(rec.PayeeID, 1) &
                                    "," & xNullFunctions.iNull(rec.PayeeType, 1) & "," & xNullFunctions.iNull(rec.ClientID, 1) & "," & xNullFunctions.decNull(rec.Amount, 1) & "," &
                                    xNullFunctions.iNull(gUsr.RefID, 1) & ")"
                        uList.Add(sSQL)
                    Next
                    If Not cData.ExecuteMultiple(uList, erMsg) Then Return False
                End If

                Dim alt As New Alerts.Alert
                alt.AlertDate = Date.Now
                alt.AlertText = "An ACH file for " & curBank.Name & " has been generated."
                alt.AlertEventType = AlmeVo.Enums.AlertEventTypes.ACHFileGenerated
                AlertEngine(cData.ConnectionString, cData.URL, cData.ConnectionType, "").ProcessAlert(alt, False)
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally

        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes ACHRecord1 to fPath, replacing any existing file, then appends the type 9 file
    ''' control line and lines of 94 nines until the line count reaches a multiple of 10. The header
    ''' and batch text, together with the counts and totals used in the control line, come from
    ''' Record1.GenerateRecordString. Both streams are closed in Finally, so an early False return
    ''' still releases the file and leaves whatever was written.
    ''' </summary>
    <HasTelemetry("ACH", "Generate ACH File")>
    Public Function GenerateFile(ByVal fPath As String, ByRef erMsg As String) As Boolean
        'Initialize the file creation date
        mFileCreationDate = Date.Now
        SharedFunctions.ParseDate(mFileCreationDate, mFileCreationDateString, mFileCreationTimeString)

        Dim lineNum As Integer = 1
        Dim fFile As New System.IO.FileStream(fPath, IO.FileMode.Create)
        Dim fReader As New System.IO.StreamWriter(fFile)
        Try
        ' Passed by reference to GenerateRecordString. After that call, the padding code below
        ' treats it as the number of lines written so far.
        Dim entryHash As Integer = 0
        Dim batchCount As Integer = 0
        Dim blockCount As Integer = 0
        Dim debitTotal As Decimal = 0.0
        Dim creditTotal As Decimal = 0.0
        Dim recordTotal As Long = 0
        Dim entryCount As Integer = 0
        Dim sOut As New System.Text.StringBuilder
        Dim totalEntries As Integer = 0
        ' Counts entries across all batches. With none, GenerateRecordString is not called, and
        ' the file holds only the control line and its padding.
        If ACHRecord1.Record5s.Count > 0 Then
            For Each r5 As ACHClasses.Record5 In ACHRecord1.Record5s
                totalEntries += r5.Record6s.Count
            Next
        End If

        If totalEntries > 0 Then
            If Not ACHRecord1.GenerateRecordString(sOut, batchCount, entryHash, recordTotal, debitTotal, creditTotal, entryCount, lineNum, mFileCreationDateString, mFileCreationTimeString, erMsg) Then Return False
            fReader.Write(sOut.ToString)
        End If

        'Check to see if we have to pad the number of actual blocks in the file
        Dim pIdx As Integer = entryHash + 1
        blockCount = 0
        ' blockCount becomes the number of 10-line blocks needed for entryHash plus 1 lines, the
        ' extra one being the control line. Each pass takes 10 off pIdx while it is still
        ' positive: entryHash 23 gives pIdx 24, and three passes take it to -6, so blockCount is
        ' 3.
        For qq As Integer = 0 To entryHash + 1 Step cMaxACHParallelism
            If pIdx > 0 Then
                blockCount += 1
                pIdx -= cMaxACHParallelism
            End If
        Next
        If pIdx > 0 Then
            blockCount += 1
        End If

        Dim strRecordTotal As String = recordTotal
        ' Keeps only the rightmost 10 digits when the total is longer; for example, 12345678901
        ' becomes 2345678901.
        If strRecordTotal.Length > cMaxACHParallelism Then
            strRecordTotal = strRecordTotal.Substring(strRecordTotal.Length - cMaxACHParallelism, cMaxACHParallelism)
            recordTotal = Long.Parse(strRecordTotal)
        End If

        Dim fileControl As New System.Text.StringBuilder
        ' Control line layout: record type 9, batch count (6), block count (6), entry count (8),
        ' recordTotal (10), debit and credit totals (12 each) and 39 spaces, 94 characters in all.
        fileControl.Append("9")
        fileControl.Append(PadValueLeft(batchCount, 6))
        fileControl.Append(PadValueLeft(blockCount, 6))
        fileControl.Append(PadValueLeft(entryCount, 8))
        fileControl.Append(PadValueLeft(recordTotal, cMaxACHParallelism))
        fileControl.Append(PadValueMoney(debitTotal, 12))
        fileControl.Append(PadValueMoney(creditTotal, 12))
        fileControl.Append(PadValue(" ", 39))
        ' Counts the control line itself before padding. For example, entryHash 23 becomes 24, and
        ' the loop below then writes six filler lines to reach 30.
        entryHash += 1
        fReader.WriteLine(fileControl.ToString)

        Dim nineRec As New System.Text.StringBuilder
        ' 0 To 93 appends 94 nines, one full-length filler line.
        For idx As Integer = 0 To 93
            nineRec.Append("9")
        Next
        'Pad with 9s until the total number of counted lines mod 10 is 0
        Do Until entryHash Mod cMaxACHParallelism = 0
            fReader.WriteLine(nineRec.ToString)
            entryHash += 1
        Loop

        ' Pushes buffered text from the writer into the stream and then from the stream to the
        ' file before Finally closes both.
        fReader.Flush()
        fFile.Flush()
        Finally
        fReader.Close()
        fFile.Close()
        End Try

        fFile = Nothing
        fReader = Nothing

        Return True
    End Function

#Region "Properties, Fields and Methods"

    ''' <summary>
    ''' Creation date text produced by ParseDate. After GenerateFile it describes the write time,
    ''' and the builders store it in the batch row.
    ''' </summary>
    ReadOnly Property FileDate() As String
        Get
            Return mFileCreationDateString
        End Get
    End Property

    ''' <summary>
    ''' Creation time text produced alongside FileDate, refreshed by GenerateFile in the same way.
    ''' </summary>
    ReadOnly Property FileTime() As String
        Get
            Return mFileCreationTimeString
        End Get
    End Property

    ''' <summary>
    ''' Sets the time strings and the balance flag. With a non-empty connection string it also opens
    ''' CaliberData.Data and fills missing globals: a gUsr with RefID -1 carrying the Administrator
    ''' property, and a gMgmtCo loaded through it, whose Name later fills the header origin name.
    ''' Any exception here is swallowed, and construction still succeeds.
    ''' </summary>
    Sub New(Unbalanced As Boolean, cnString As String, wsURLStr As String, cnType As ConnectionTypes)
        mFileCreationDate = Date.Now()
        SharedFunctions.ParseDate(mFileCreationDate, mFileCreationDateString, mFileCreationTimeString)

        mUnBalanced = Unbalanced
        Dim cData As CaliberData.Data = Nothing
        Try
            If cnString <> "" Then
                cData = New CaliberData.Data(cnString, wsURLStr, cnType)
                If gUsr Is Nothing Then
                    gUsr = New Usr
                    gUsr.RefID = -1
                    gUsr.AddProp("Administrator")
                End If
                If gMgmtCo Is Nothing Then
                    gMgmtCo = New MgmtCo(gUsr, cData)
                End If
            End If
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Used by every builder for its nachaFile instance. It sets only the time strings and the
    ''' balance flag and touches no globals.
    ''' </summary>
    Sub New(Unbalanced As Boolean)
        mFileCreationDate = Date.Now()
        SharedFunctions.ParseDate(mFileCreationDate, mFileCreationDateString, mFileCreationTimeString)

        mUnBalanced = Unbalanced
    End Sub

    ''' <summary>
    ''' The tree that GenerateFile writes. The builders assign it before adding batches and keep
    ''' filling the same Record1 afterwards, so GenerateFile sees every batch.
    ''' </summary>
    Property ACHRecord1 As ACHClasses.Record1
        Get
            Return mRecord1
        End Get
        Set(value As ACHClasses.Record1)
            mRecord1 = value
        End Set
    End Property

#End Region
End Class
