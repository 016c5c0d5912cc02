' Builds NACHA-style ACH text files for one bank and records each file it writes in the database.
' BuildNachaFileCAN turns open unit charges and manual plan amounts into Record6 entries under
' Record5 batches. BuildOutgoingNachaFile does the same for payee payments. Both attach their
' batches to one Record1, pass it to a second ACHFileGenerationCAN instance through ACHRecord1,
' call GenerateFile, and then insert batch rows stamped with FileDate and FileTime. GenerateFile
' writes the record text, a control line and filler lines, and sets the stamps those properties
' return. A constructor sets the unbalanced flag, and the four-argument form can also fill in the
' global user and management company that the build methods read.
Imports BelteLin.ACHClassesCAN
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports System.Windows.Forms

Public Class ACHFileGenerationCAN

    ''' <summary>
    ''' When False, both build methods add one balancing Record6 per batch, equal to the sum of that
    ''' batch's entries. The build methods test this field on the instance they are called on. The
    ''' ACHGen instance they create receives curBank.UnbalancedACH, but its flag is not consulted in
    ''' those methods.
    ''' </summary>
    Dim mUnBalanced As Boolean = False
    ''' <summary>
    ''' Creation stamp set by each constructor and set again by GenerateFile. ParseDate turns it
    ''' into the two strings below, which FileDate and FileTime expose for the batch-row inserts.
    ''' </summary>
    Dim mFileCreationDate As DateTime
    Dim mFileCreationDateString As String = ""
    Dim mFileCreationTimeString As String = ""

    ''' <summary>
    ''' Produces the collection file for one bank. It can run automatic payment application per
    ''' client, then loads lookup tables into dsClients and builds one Record5 per run of equal
    ''' GroupIDs, with one Record6 per qualifying payment-plan row. It adds balancing entries, asks
    ''' for or takes the output path, and writes the file. Last, it stores an ACHBatch row plus, per
    ''' limbo record, one ACHBatchPayments insert and one ARTransactions update. Handled failures
    ''' return False with erMsg set; fp returns the path used.
    ''' </summary>
    <STAThread>
    Public Function BuildNachaFileCAN(ByRef erMsg As String, ByRef fp As String, ByRef dsClients As DataSet, ByRef curBank As Bank, ByVal achEndDate As Date, ByVal ACHDescription As String, ByVal EntryDate As Date, ByVal OneTimeEntries As Boolean, ByVal bAutomated As Boolean, ByVal cnString As String, ByVal wsURLstr As String, ByVal cnType As Enums.ConnectionTypes, ByVal bInputFileName As String, ByVal bRunAutoApplication As Boolean) As Boolean
        Dim meth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(meth, "ACH.Generate ACH File", New Object() {erMsg, fp, dsClients, curBank, achEndDate, ACHDescription, EntryDate, OneTimeEntries, bAutomated, cnString, wsURLstr, cnType, bInputFileName, bRunAutoApplication}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dbCal As CaliberData.Data = Nothing
            Dim strSQL As String = ""
            Try

                ' Every read and write below goes through this one data object, built from the
                ' passed connection settings.
                dbCal = New CaliberData.Data(cnString, wsURLstr, cnType)

                ' Separate instance that only receives the finished Record1 and writes the file.
                ' Its stamps become FileDate and FileTime for the ACHBatch insert.
                Dim ACHGen As New ACHFileGenerationCAN(curBank.UnbalancedACH)

                ' Running sequence number shared by every Record6 in the file, the balancing
                ' entries included. Each new Record6 takes the current value and then increments
                ' it.
                Dim rowNum As Integer = 1
                ' Collects one LimboRecord per amount drawn into the file. These become
                ' ACHBatchPayments rows only after the file has been written.
                Dim alNach As New ArrayList
                ' Set as soon as any client has a positive ACHCount, even if that client then
                ' yields no entry. The empty-data check before saving relies on it.
                Dim bNewFileCreated As Boolean = False

                Dim autoapp As New ARAutomation(SharedObjects.Globals.gUsr)

                ' Runs before any balances are read. A failure for any one client returns False at
                ' once with erMsg from the call, so no file is produced.
                If bRunAutoApplication Then
                    For Each drAACH As DataRow In dsClients.Tables("Clients").Rows

                        ' Each client's run uses its last AR closing date, its applied-payment
                        ' sort type and its run-through-today setting, all taken from CCSettings.
                        If Not autoapp.RunAutoApplicationOfPaymentsBatched(xNullFunctions.iNull(drAACH.Item("ClientID"), 0, True), SharedObjects.Globals.CCSettings.GetLastClosingDate(xNullFunctions.iNull(drAACH.Item("ClientID"), 0, True), Enums.ClosingTypes.AR), Nothing, SharedObjects.Globals.CCSettings.AppliedPaymentSortType(xNullFunctions.iNull(drAACH.Item("ClientID"), 0, True)), False, cnString, wsURLstr, cnType, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(xNullFunctions.iNull(drAACH.Item("ClientID"), 0, True)), erMsg) Then
                            Return False
                        End If

                    Next
                End If

                ' A caller may supply PPUnits already in dsClients. The bank's plan list is
                ' fetched only when that table is absent.
                If Not dsClients.Tables.Contains("PPUnits") Then
                    strSQL = "EXEC GetACHUnitPaymentPlansByBank " & xNullFunctions.iNull(curBank.BankID, 1, True)
                    If Not dbCal.SelectFill(strSQL, "PPUnits", dsClients, erMsg) Then Return False
                End If

                ' ACHPCs holds each client's ACH-flagged posting codes. It is the fallback used
                ' below when a payment plan has no linked posting codes in PPS.
                strSQL = "SELECT PostingCodeID,ClientID FROM PostingCodes WHERE IsDeleted = 0 AND ClientID > 0 AND ACHFlag = 1"
                If Not dbCal.SelectFill(strSQL, "ACHPCs", dsClients, erMsg) Then Return False

                ' PPS links payment plans to ACH-flagged posting codes. When a plan has any links
                ' here, a non-ACH charge qualifies for that plan only if its posting code is among
                ' them.
                strSQL = "SELECT l.* FROM LinkPostingCodeToPaymentPlan l INNER JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID AND ISNULL(pc.ACHFlag, 0) = 1"
                If Not dbCal.SelectFill(strSQL, "PPS", dsClients, erMsg) Then Return False

                ' TA lists the transaction accounts tied to each payment plan. These become
                ' altAccts, which limits which charges a plan may draw from.
                strSQL = "SELECT * FROM LinkTAcctToPaymentPlan"
                If Not dbCal.SelectFill(strSQL, "TA", dsClients, erMsg) Then Return False

                strSQL = "EXEC [GetValidationPostingCodes]"
                If Not dbCal.SelectFill(strSQL, "PaymentPCS", dsClients, erMsg) Then Return False

                ' Declared outside the client loop, so it carries the last GroupID from one client
                ' to the next. Because acc is reset per client, the ElseIf branch below is what
                ' creates a batch when a new client starts with that same GroupID.
                Dim iLastGroupID As Integer = 0
                ' The batch being filled. It is pushed into Rec1.Record5s when the GroupID changes
                ' and at the end of each client.
                Dim acc As ACHClassesCAN.Record5 = Nothing

                ' The immediate destination is the bank's alternate routing number when one is
                ' set, and its check routing number otherwise. The origin is always the check
                ' routing number, and the origin name comes from the global management company.
                Dim Rec1 As New ACHClassesCAN.Record1
                Rec1.R1ImmediateDestinationField = IIf(curBank.AlternateDestinationRoutingNumber = "", curBank.CheckRoutingNumber, curBank.AlternateDestinationRoutingNumber)
                Rec1.R1ImmediateDestionationNameField = curBank.Name
                Rec1.R1ImmediateOriginField = curBank.CheckRoutingNumber
                Rec1.R1ImmediateOriginNameField = Globals.gMgmtCo.Name

                ' From here on, ACHGen holds Rec1, and GenerateFile writes the Record5s added to
                ' it below.
                ACHGen.ACHRecord1 = Rec1

                ' Clients are processed in ClientName order, which fixes the order of batches in
                ' the file.
                For Each ClientRW As DataRow In dsClients.Tables("Clients").Select("", "ClientName")

                    Dim IsFromWeb As Boolean = ClientRW.Item("FromWeb")

                    Dim strACHDesc As String = xNullFunctions.sNull(ClientRW.Item("ACHDescription"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)

                    ' A blank client description falls back to a fixed text, which becomes the
                    ' batch's company description.
                    If strACHDesc.Trim = "" Then strACHDesc = "HOA Dues"

                    acc = Nothing
                    Dim curClientID As Integer = xNullFunctions.iNull(ClientRW.Item("ClientID"), 0, True)

                    ' Dropped per client so the balances fill starts with a fresh table.
                    ' DataTable.Columns.Add throws if a column with the same name already exists,
                    ' so adding Used and RemainingBalance again would fail.
                    If dsClients.Tables.Contains("UnitBalances") Then dsClients.Tables.Remove("UnitBalances")

                    ' Clients with no ACH plans produce no batch and leave bNewFileCreated
                    ' unchanged.
                    If xNullFunctions.iNull(ClientRW.Item("ACHCount"), 0, True) > 0 Then

                        Dim iDefTAID As Integer = 0

                        ' The client's default transaction account receives manual amounts that
                        ' have no linked account. It is also the account one-time runs add to
                        ' altAccts.
                        strSQL = "EXEC GetDefaultTransAccountIDForClient " & xNullFunctions.iNull(curClientID, 1, True)
                        ' A failed lookup stops the build, with erMsg as the call set it.
                        If Not dbCal.SelectScalarInteger(strSQL, iDefTAID, erMsg) Then Return False

                        bNewFileCreated = True

                        ' Fetches this client's open charges up to achEndDate into UnitBalances.
                        ' The plan loop below filters this table per unit account.
                        strSQL = "EXEC GetACHOpenBalancesByClient " & xNullFunctions.iNull(curClientID, 1, True) & "," & xNullFunctions.dNull(achEndDate, 1, True)
                        If Not dbCal.SelectFill(strSQL, "UnitBalances", dsClients, erMsg) Then Return False

                        ' Used marks charges already drawn, and RemainingBalance keeps the undrawn
                        ' part when a plan takes only a share. Both start empty, and the filter
                        ' below treats empty as unused.
                        dsClients.Tables("UnitBalances").Columns.Add("Used", GetType(String))
                        dsClients.Tables("UnitBalances").Columns.Add("RemainingBalance", GetType(Decimal))

                        ' altAccts, lastUnitAcctID and lastPPID cache the account list for the
                        ' current unit and plan pair. Consecutive PPUnits rows with the same pair
                        ' reuse the list instead of rebuilding it.
                        Dim altAccts As New ArrayList
                        Dim lastUnitAcctID As Integer = 0
                        Dim lastPPID As Integer = 0

                        ' Each selected row is one payment plan on one unit for this client and
                        ' web source. Rows come in table order, with no sort applied.
                        For Each UnPP As DataRow In dsClients.Tables("PPUnits").Select(String.Format("ClientID = {0} AND FromWeb = {1}", curClientID, ClientRW.Item("FromWeb")))

                            ' The list is rebuilt only when the unit account or the plan differs
                            ' from the previous row. Rows for the same pair that are not adjacent
                            ' therefore rebuild it again.
                            If lastUnitAcctID <> xNullFunctions.iNull(UnPP.Item("UnitAccountID"), 0, True) Or lastPPID <> xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), 0, True) Then
                                altAccts = New ArrayList
                                ' When the plan has no TA rows, the list stays empty, and the
                                ' account check below then accepts every transaction account.
                                If dsClients.Tables("TA").Select("PaymentPlanID = " & xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), 0, True)).Length > 0 Then
                                    For Each TAaccts As DataRow In dsClients.Tables("TA").Select("PaymentPlanID = " & xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), 0, True))
                                        altAccts.Add(xNullFunctions.iNull(TAaccts.Item("TAcctID"), 0, True))
                                    Next
                                End If
                                lastUnitAcctID = CInt(xNullFunctions.iNull(UnPP.Item("UnitAccountID"), 0, True))
                                lastPPID = CInt(xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), 0, True))
                            End If

                            ' One-time runs always allow the default account. It is added after
                            ' any rebuild, so the list is never empty in those runs, and only
                            ' linked accounts and the default account qualify.
                            If OneTimeEntries Then
                                If Not altAccts.Contains(iDefTAID) Then
                                    altAccts.Add(iDefTAID)
                                End If

                            End If

                            ' Held plans are skipped unless the run is for one-time entries.
                            If Not xNullFunctions.bNull(UnPP.Item("Hold"), 0, True) Or OneTimeEntries Then 'Use this PP because it is not on hold or this is a one time entry
                                ' The variable named startDate holds the plan's EndDate. An empty
                                ' or very early end date is replaced by a far-future date, so the
                                ' plan stays open.
                                Dim startDate As Date = CDate(xNullFunctions.dNull(UnPP.Item("EndDate"), 0, True))
                                If startDate <= New Date(2000, 1, 2) Then startDate = New Date(2100, 1, 1)
                                ' A change of GroupID closes the current batch and starts a new
                                ' one, so only adjacent rows with equal GroupIDs share a Record5.
                                ' Example: GroupIDs 4, 4, 7 give two batches, while 4, 7, 4 give
                                ' three.
                                If xNullFunctions.iNull(UnPP.Item("GroupID"), 0, True) <> iLastGroupID Then
                                    iLastGroupID = CInt(xNullFunctions.iNull(UnPP.Item("GroupID"), 0, True))
                                    If acc IsNot Nothing Then Rec1.Record5s.Add(acc)
                                    acc = New ACHClassesCAN.Record5
                                    ' Web clients get the Web record group and the WEB class code;
                                    ' all other clients get PPD.
                                    If IsFromWeb Then acc.RecordGroup = Enums.ACHRecordGroup.Web
                                    acc.R5CompanyDescriptionField = strACHDesc
                                    ' The client's own ACH company ID takes precedence. Otherwise
                                    ' the bank's company ID string is prefixed to the client's
                                    ' EIN.
                                    If xNullFunctions.sNull(ClientRW.Item("ACHCompanyID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) <> "" Then
                                        acc.R5CompanyIDField1 = xNullFunctions.sNull(ClientRW.Item("ACHCompanyID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True).Trim
                                    Else
                                        acc.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(ClientRW.Item("EIN"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                    End If
                                    acc.R5CompanyNameField = xNullFunctions.sNull(ClientRW.Item("ClientName"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                    acc.R5EffectiveEntryDateField = EntryDate
                                    acc.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                                    acc.R5OriginatorStatusCodeField = "1"
                                    acc.R5ServiceClassCodeField = "200"
                                    acc.R5SettlementDateField = EntryDate
                                    acc.R5StandardEntryClassCodeField = IIf(IsFromWeb, "WEB", "PPD")
                                    acc.BankAccountNumber = xNullFunctions.sNull(ClientRW.Item("BankAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                ElseIf acc Is Nothing Then
                                    acc = New ACHClassesCAN.Record5
                                    If IsFromWeb Then acc.RecordGroup = Enums.ACHRecordGroup.Web
                                    acc.R5CompanyDescriptionField = strACHDesc
                                    If xNullFunctions.sNull(ClientRW.Item("ACHCompanyID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) <> "" Then
                                        acc.R5CompanyIDField1 = xNullFunctions.sNull(ClientRW.Item("ACHCompanyID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                    Else
                                        acc.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(ClientRW.Item("EIN"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                    End If
                                    acc.R5CompanyNameField = xNullFunctions.sNull(ClientRW.Item("ClientName"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                    acc.R5EffectiveEntryDateField = EntryDate
                                    acc.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                                    acc.R5OriginatorStatusCodeField = "1"
                                    acc.R5ServiceClassCodeField = "200"
                                    acc.R5SettlementDateField = EntryDate
                                    acc.R5StandardEntryClassCodeField = IIf(IsFromWeb, "WEB", "PPD")
                                    acc.BankAccountNumber = xNullFunctions.sNull(ClientRW.Item("BankAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                End If

                                ' A plan row yields at most one Record6. Every amount the row
                                ' draws is added into homeTotal, which becomes that entry's amount
                                ' at the end.
                                Dim rec6 As Record6 = Nothing
                                Dim homeTotal As Decimal = 0

                                Dim thisSet As Decimal
                                ' Manual plans send a fixed ManualAmount instead of drawing from
                                ' open charges.
                                If CBool(xNullFunctions.bNull(UnPP.Item("IsManual"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)) Then
                                    thisSet = CDec(xNullFunctions.decNull(UnPP.Item("ManualAmount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing))
                                    homeTotal = CDec(xNullFunctions.decNull(UnPP.Item("ManualAmount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing))

                                    ' The manual amount is used only when it is positive and
                                    ' either the run is one-time or today falls between StartDate
                                    ' and the end date held in startDate, both inclusive. A zero
                                    ' or negative amount, or a date outside that range, produces
                                    ' no entry.
                                    If homeTotal > 0 And (OneTimeEntries Or (New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 0, 0, 0) >= xNullFunctions.dNull(UnPP.Item("StartDate"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) And New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 0, 0, 0) <= startDate)) Then
                                        'IF THE HOME TOTAL IS > 0, then do a record6 for this units entry.
                                        If rec6 Is Nothing Then
                                            rec6 = New ACHClassesCAN.Record6
                                            ' The account and routing numbers are passed through
                                            ' DECRYPT64 before they go into the entry.
                                            rec6.HomeownersBankAccountNumber = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(UnPP.Item("AccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                                            rec6.HomeownersBankAccountRoutingNum = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(UnPP.Item("RoutingNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                                            rec6.IndividualNameField = xNullFunctions.sNull(UnPP.Item("Name"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                            rec6.IndividualIDField = xNullFunctions.sNull(UnPP.Item("UnitAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                            rec6.SequenceNumber = rowNum
                                            ' Checked before Substring, which throws on a string
                                            ' shorter than eight characters. The left part of the
                                            ' trace number is the first eight characters of the
                                            ' check routing number.
                                            If curBank.CheckRoutingNumber.Length < 8 Then
                                                erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                                Return False
                                            End If
                                            rec6.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)

                                            ' AccountType 1 gets transaction code 37; 0 and any
                                            ' other value get 27.
                                            If xNullFunctions.iNull(UnPP.Item("AccountType"), 0, True) = 0 Then
                                                rec6.TransactionCodeField = "27"
                                            ElseIf xNullFunctions.iNull(UnPP.Item("AccountType"), 0, True) = 1 Then
                                                rec6.TransactionCodeField = "37"
                                            Else
                                                rec6.TransactionCodeField = "27"
                                            End If
                                            rowNum += 1
                                        End If
                                        ' Manual limbo records carry the plan in PaymentPlanID and
                                        ' have no AR transaction, source posting code or cost
                                        ' center. The charge-based records below fill those
                                        ' fields.
                                        Dim lr As New SharedObjects.LimboRecord
                                        lr.AccountingBasis = xNullFunctions.iNull(ClientRW.Item("ARBasis"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                        lr.Amount = thisSet

                                        ' A linked account on the plan row takes precedence.
                                        ' Otherwise the amount is booked to the client's default
                                        ' account.
                                        If xNullFunctions.iNull(UnPP.Item("LinkedTAcctID"), 0, True) > 0 Then
                                            lr.TAcctID = xNullFunctions.iNull(UnPP.Item("LinkedTAcctID"), 0, True)
                                        Else
                                            lr.TAcctID = iDefTAID
                                        End If

                                        lr.ClientID = xNullFunctions.iNull(curClientID, ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                        lr.Committed = False
                                        lr.Description = ACHDescription
                                        lr.UnitAccountID = xNullFunctions.iNull(UnPP.Item("UnitAccountID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                        lr.PaymentPlanID = xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) 'payment plan id

                                        'Make arLimbo entry
                                        alNach.Add(lr)
                                    End If

                                    homeTotal = thisSet

                                Else

                                    ' Candidate charges for this unit are those never drawn, plus
                                    ' those drawn before that still have a positive
                                    ' RemainingBalance. A charge drawn in full leaves
                                    ' RemainingBalance empty, which ISNULL turns into 0, so later
                                    ' plans skip it.
                                    For Each drAR As DataRow In dsClients.Tables("UnitBalances").Select("UnitAccountID = " & xNullFunctions.iNull(UnPP.Item("UnitAccountID"), 1, True) & " AND  (Used IS NULL OR (Used IS NOT NULL AND ISNULL(RemainingBalance, 0) > 0))")

                                        ' The charge's transaction account must be in altAccts,
                                        ' unless that list is empty.
                                        If altAccts.Contains(xNullFunctions.iNull(drAR.Item("TAcctID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)) Or altAccts.Count = 0 Then
                                            ' Only charges not yet fully paid are drawn, that is,
                                            ' where TotalAP is below Amount.
                                            If xNullFunctions.decNull(drAR.Item("TotalAP"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) < xNullFunctions.decNull(drAR.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) Then
                                                Dim subAmt As Decimal = 0
                                                ' The posting date must be on or after the plan's
                                                ' StartDate and strictly before the end date held in
                                                ' startDate. Charges outside that range leave subAmt
                                                ' at 0.
                                                If xNullFunctions.dNull(drAR.Item("PostingDate"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) >= xNullFunctions.dNull(UnPP.Item("StartDate"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) And xNullFunctions.dNull(drAR.Item("PostingDate"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) < startDate Then
                                                    If xNullFunctions.bNull(drAR.Item("ACH"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) Then
                                                        'Only using the ACh transactions if they also have an entry in ACHPaymentPlans.
                                                        If xNullFunctions.iNull(drAR.Item("ACHPaymentPlanID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) = xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) Then

                                                            ' ACH-flagged charges belong only to the plan whose
                                                            ' ACHPaymentPlanID they carry. Here the share is
                                                            ' taken before the paid part is subtracted: Amount
                                                            ' 200, Distribution 0.5 and TotalAP 20 give 200 ×
                                                            ' 0.5 − 20 = 80.
                                                            subAmt = (xNullFunctions.decNull(drAR.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) * IIf(xNullFunctions.bNull(UnPP.Item("IsManual"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True), 1, xNullFunctions.decNull(UnPP.Item("Distribution"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing))) - xNullFunctions.decNull(drAR.Item("TotalAP"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)

                                                        End If
                                                    Else
                                                        'Make sure this ach payment plan is valid for the AR transaction posting code
                                                        If dsClients.Tables("PPS").Select("PaymentPlanID = " & xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), 1, True)).Length > 0 Then
                                                            ' The plan restricts which posting codes it
                                                            ' collects. The first link matching the charge's
                                                            ' posting code sets the amount, and if none matches,
                                                            ' subAmt stays 0.
                                                            For Each drPPS As DataRow In dsClients.Tables("PPS").Select("PaymentPlanID = " & xNullFunctions.iNull(UnPP.Item("ACHPaymentPlanID"), 1, True))
                                                                If xNullFunctions.iNull(drPPS.Item("PostingCodeID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) = xNullFunctions.iNull(drAR.Item("PostingCodeID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) Then
                                                                    ' For non-ACH charges the paid part is removed
                                                                    ' before the share is taken: Amount 200, TotalAP 20
                                                                    ' and Distribution 0.5 give (200 − 20) × 0.5 = 90.
                                                                    subAmt = ((xNullFunctions.decNull(drAR.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) - xNullFunctions.decNull(drAR.Item("TotalAP"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)) * IIf(xNullFunctions.bNull(UnPP.Item("IsManual"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True), 1, xNullFunctions.decNull(UnPP.Item("Distribution"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)))
                                                                    Exit For
                                                                End If
                                                            Next
                                                        Else
                                                            'Use the ACH Posting code for that record
                                                            For Each drPPS As DataRow In dsClients.Tables("ACHPCs").Select("ClientID = " & xNullFunctions.iNull(curClientID, 1, True))
                                                                ' When the plan has no posting-code links, the
                                                                ' client's ACH-flagged posting codes decide instead,
                                                                ' and the first match sets the amount.
                                                                If xNullFunctions.iNull(drPPS.Item("PostingCodeID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) = xNullFunctions.iNull(drAR.Item("PostingCodeID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) Then
                                                                    subAmt = ((xNullFunctions.decNull(drAR.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) - xNullFunctions.decNull(drAR.Item("TotalAP"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)) * IIf(xNullFunctions.bNull(UnPP.Item("IsManual"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True), 1, xNullFunctions.decNull(UnPP.Item("Distribution"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)))
                                                                    Exit For
                                                                End If
                                                            Next

                                                        End If

                                                    End If
                                                End If


                                                ' A positive share creates this row's entry if
                                                ' needed and adds to its total.
                                                If subAmt > 0 Or (xNullFunctions.bNull(UnPP.Item("IsManual"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) And xNullFunctions.decNull(UnPP.Item("ManualAmount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) > 0) Then

                                                    ' Rounded to cents before it is added to the total
                                                    ' and stored in the limbo record. Math.Round on
                                                    ' Decimal rounds halves to even, so 0.125 becomes
                                                    ' 0.12. A share of 0.004 passes the check above but
                                                    ' rounds to 0, so it adds nothing and creates no
                                                    ' limbo record.
                                                    subAmt = Math.Round(subAmt, 2)

                                                    If rec6 Is Nothing Then
                                                        rec6 = New ACHClassesCAN.Record6
                                                        rec6.HomeownersBankAccountNumber = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(UnPP.Item("AccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                                                        rec6.HomeownersBankAccountRoutingNum = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(UnPP.Item("RoutingNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                                                        rec6.IndividualNameField = xNullFunctions.sNull(UnPP.Item("Name"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        rec6.IndividualIDField = xNullFunctions.sNull(UnPP.Item("UnitAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        rec6.SequenceNumber = rowNum
                                                        If curBank.CheckRoutingNumber.Length < 8 Then
                                                            erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                                            Return False
                                                        End If
                                                        rec6.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)

                                                        If xNullFunctions.iNull(UnPP.Item("AccountType"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) = 0 Then
                                                            rec6.TransactionCodeField = "27"
                                                        ElseIf xNullFunctions.iNull(UnPP.Item("AccountType"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) = 1 Then
                                                            rec6.TransactionCodeField = "37"
                                                        Else
                                                            rec6.TransactionCodeField = "27"
                                                        End If
                                                        rowNum += 1
                                                    End If
                                                    ' homeTotal sums every share this plan row draws
                                                    ' across its charges. Example: shares of 80 and
                                                    ' 45.50 give an entry amount of 125.50.
                                                    homeTotal = homeTotal + subAmt

                                                    If subAmt > 0 Then
                                                        Dim lr As New SharedObjects.LimboRecord
                                                        lr.AccountingBasis = xNullFunctions.iNull(ClientRW.Item("ARBasis"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        lr.Amount = subAmt
                                                        ' Client, account, unit and cost center come from
                                                        ' the charge row. The plan is recorded in
                                                        ' ACHPaymentPlanID, with PaymentPlanID left at 0.
                                                        lr.ClientID = xNullFunctions.iNull(drAR.Item("ClientID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        lr.Committed = False

                                                        lr.Description = ACHDescription
                                                        lr.SourcePostingCodeID = xNullFunctions.iNull(drAR.Item("PostingCodeID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        lr.TAcctID = xNullFunctions.iNull(drAR.Item("TAcctID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        lr.UnitAccountID = xNullFunctions.iNull(drAR.Item("UnitAccountID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                                                        lr.ARTransactionID = xNullFunctions.iNull(drAR.Item("ARTransactionID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)

                                                        lr.CostCenterID = xNullFunctions.iNull(drAR.Item("CCID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)

                                                        lr.PaymentPlanID = 0

                                                        ' CInt throws on a DBNull value. The empty handlers
                                                        ' here and just below leave the property at its
                                                        ' default, so a missing plan or definition ID does
                                                        ' not stop the run.
                                                        Try
                                                            lr.ACHPaymentPlanID = CInt(UnPP.Item("ACHPaymentPlanID"))
                                                        Catch ex As Exception

                                                        End Try

                                                        Try
                                                            lr.ACHDefinitionID = CInt(UnPP.Item("ACHDefinitionID"))
                                                        Catch ex As Exception

                                                        End Try
                                                        'Make arLimbo entry
                                                        alNach.Add(lr)

                                                        ' Marks the charge as drawn. Unless a remainder is
                                                        ' stored just below, the filter above now excludes
                                                        ' it from the rest of this client's plans.
                                                        drAR.Item("Used") = "X"
                                                        ' Only partial-share plans keep a remainder. A
                                                        ' Distribution of 1 or more, or a manual plan,
                                                        ' leaves RemainingBalance empty.
                                                        If xNullFunctions.decNull(UnPP.Item("Distribution"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing) < 1 And Not xNullFunctions.bNull(UnPP.Item("IsManual"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) Then
                                                            ' Stores what is left of the charge after this
                                                            ' share, so the filter above can pick it up again.
                                                            ' With Amount 200, TotalAP 0, subAmt 100 and no
                                                            ' stored remainder, the result is 100. A second
                                                            ' share of 100 then leaves 100 − 100 = 0,
                                                            ' and the charge drops out.
                                                            drAR.Item("RemainingBalance") = If(IsDBNull(drAR.Item("RemainingBalance")), CDec(xNullFunctions.decNull(drAR.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)) - CDec(xNullFunctions.decNull(drAR.Item("TotalAP"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing)), CDec(drAR.Item("RemainingBalance"))) - subAmt
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If

                                ' An entry exists only when something was drawn or a manual amount
                                ' applied. The batch itself may still end up with no entries.
                                If rec6 IsNot Nothing Then
                                    rec6.Amount = homeTotal
                                    acc.Record6s.Add(rec6)

                                    rec6 = Nothing
                                End If
                            End If
                        Next

                        ' Closes the client's last batch. Batches that received no Record6 are
                        ' still added, and GenerateFile counts them as contributing no entries.
                        If acc IsNot Nothing Then Rec1.Record5s.Add(acc)
                    End If

                Next

                ' Balancing pass: for each batch, the DecimalAmount of its entries is summed. When
                ' the sum is positive, one entry for that total is added with code 22, against the
                ' batch's BankAccountNumber and the bank's routing number, under the company name.
                ' Example: entries of 80 and 125.50 add an offset of 205.50.
                For Each x As ACHClassesCAN.Record5 In Rec1.Record5s
                    If Not mUnBalanced Then
                        Dim dTotalAmount As Decimal = 0
                        For Each y As ACHClassesCAN.Record6 In x.Record6s
                            dTotalAmount += y.DecimalAmount
                        Next

                        If dTotalAmount > 0 Then
                            Dim y = New ACHClassesCAN.Record6
                            y.Amount = dTotalAmount
                            y.HomeownersBankAccountNumber = x.BankAccountNumber
                            y.HomeownersBankAccountRoutingNum = curBank.CheckRoutingNumber
                            y.IndividualNameField = x.R5CompanyNameField
                            y.SequenceNumber = rowNum
                            If curBank.CheckRoutingNumber.Length < 8 Then
                                erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                Return False
                            End If
                            y.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                            y.TransactionCodeField = "22"
                            rowNum += 1
                            x.Record6s.Add(y)
                        End If
                    End If
                Next

                If mUnBalanced Then
                    For Each x As ACHClassesCAN.Record5 In Rec1.Record5s
                        If x.Record6s.Count > 0 Then
                            Exit For
                        End If
                    Next
                End If

                ' Fails only when no client had any ACH plans. The check comes after batch
                ' building, so a run that found plans but produced no entries still goes on to
                ' write a file.
                If Not bNewFileCreated Then
                    erMsg = "There is no ACH data for this client, the resulting file would contain no meaningful information." & vbCrLf & "This operation will be aborted."
                    Return False
                End If


                Dim bRetVal As Boolean = False

                ' Interactive runs ask for a path, with a default name built from "NACHA" and
                ' today's year, month and day, unpadded. Automated runs use bInputFileName as
                ' given.
                If Not bAutomated Then


                    Dim objSave As New SaveFileDialog
                    objSave.Filter = "Text File (*.txt)|*.txt"

                    objSave.DefaultExt = ".txt"

                    objSave.FileName = "NACHA" & Date.Today.Year & Date.Today.Month & Date.Today.Day
                    ' Cancelling the dialog leaves bRetVal False. Nothing is then written or
                    ' recorded, and the method still returns True.
                    If objSave.ShowDialog = DialogResult.OK Then
                        fp = objSave.FileName()
                        bRetVal = True
                    End If
                Else
                    fp = bInputFileName
                    bRetVal = True
                End If

                If bRetVal Then

                    ' The file is written before any database insert, so a failed write leaves no
                    ' batch rows. GenerateFile also resets the stamps that FileDate and FileTime
                    ' return.
                    If Not ACHGen.GenerateFile(curBank, fp, erMsg) Then Return False

                    Dim plID As Integer = 0

                    ' FileDate and FileTime are the strings ParseDate produced when GenerateFile
                    ' ran. The batch row stores them with the path, the bank and the current
                    ' user's RefID.
                    strSQL = "INSERT INTO ACHBatch (ACHBatchName,ACHBatchDate,ACHReverseFileDate,ACHFileTime,BankID,CreatedBy) VALUES (" &
                        xNullFunctions.sNull(fp, 1, True) & "," &
                        xNullFunctions.dNull(Date.Now, 1, True) & "," &
                        xNullFunctions.sNull(ACHGen.FileDate, 1, True) & "," &
                        xNullFunctions.sNull(ACHGen.FileTime, 1, True) & "," &
                        xNullFunctions.iNull(curBank.BankID, 1, True) & "," &
                        xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"

                    ' The plID from this insert is used as ACHBatchID in every payment row below.
                    If Not dbCal.InsertUnique(strSQL, erMsg, plID) Then Return False

                    ' Each limbo record yields two statements, its payment row and an ACHApplied
                    ' flag on its AR transaction. All of them are sent together through
                    ' ExecuteMultiple after the batch row already exists.
                    If alNach.Count > 0 Then
                        Dim sqls As New ArrayList
                        For Each l As SharedObjects.LimboRecord In alNach
                            strSQL = "INSERT INTO ACHBatchPayments (ACHBatchID,AccountingBasis,PostingCodeID,PostingDate,ARTransactionID,Amount,Description,UnitAccountID,TAcctID,ClientID,PaymentPlanID, ACHPaymentPlanID, ACHDefinitionID, CostCenterID, CreatedBy) VALUES (" &
                        xNullFunctions.iNull(plID, 1, True) & "," &
                        xNullFunctions.iNull(l.AccountingBasis, 1, True) & "," &
                        xNullFunctions.iNull(l.SourcePostingCodeID, 1, True) & "," &
                        xNullFunctions.dNull(Date.Now, 1, True) & "," &
                        xNullFunctions.iNull(l.ARTransactionID, 1, True) & "," &
                        xNullFunctions.decNull(l.Amount, 1, True, Nothing) & "," &
                        xNullFunctions.sNull(l.Description, 1, True) & "," &
                        xNullFunctions.iNull(l.UnitAccountID, 1, True) & "," &
                        xNullFunctions.iNull(l.TAcctID, 1, True) & "," &
                        xNullFunctions.iNull(l.ClientID, 1, True) & "," &
                        xNullFunctions.iNull(l.PaymentPlanID, 1, True) & "," &
                        xNullFunctions.iNull(l.ACHPaymentPlanID, 1, True) & "," &
                        xNullFunctions.iNull(l.ACHDefinitionID, 1, True) & "," &
                        xNullFunctions.iNull(l.CostCenterID, 1, True) & "," &
                        xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"
                            sqls.Add(strSQL)

                            ' Uses the record's ARTransactionID, which manual limbo records never
                            ' set.
                            strSQL = "UPDATE ARTransactions SET ACHApplied = 1 WHERE ARTransactionID = " & xNullFunctions.iNull(l.ARTransactionID, 1, True)
                            sqls.Add(strSQL)

                        Next

                        If Not dbCal.ExecuteMultiple(sqls, erMsg) Then Return False

                    End If

                    ' A general alert is raised only after the file and all rows are in place.
                    Dim alert As New Alerts.Alert
                    With alert
                        .AlertDate = Date.Now
                        .AlertText = "An ACH file for " & curBank.Name & " has been generated."
                        .AlertEventType = Enums.AlertEventTypes.General

                        Globals.AlertEngine(dbCal.ConnectionString, dbCal.URL, dbCal.ConnectionType, "").ProcessAlert(alert, False)

                    End With

                End If

            Catch ex As Exception
                ' Handled errors come back as erMsg with a False result, so the caller sees no
                ' exception from this block.
                erMsg = ex.Message
                Return False
            Finally


            End Try

            Return True

        Catch ex As Exception
            ' Only exceptions raised outside the inner block reach here. They are logged as faults
            ' and rethrown.
            LoggingService.MethodTimeLogger.Fault(meth, ex)
            Throw

        Finally
            ' Elapsed time is logged whether the method returns or throws.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(meth, sw.ElapsedMilliseconds, "ACH.Generate ACH File")
        End Try

    End Function

    ''' <summary>
    ''' Produces the payment file for one bank from ds.Tables(0), where each row is one payment to a
    ''' payee. Rows are grouped by client in first-seen order and, within a client, by
    ''' BankAccountNumber. Each group becomes a CCD Record5, and each row becomes one Record6 with
    ''' code 22. The file goes straight to fp, after which a PaymentACHBatch row and one
    ''' PaymentACHBatchItems row per payment are stored. Handled failures return False with erMsg
    ''' set.
    ''' </summary>
    <STAThread>
    Public Function BuildOutgoingNachaFile(ByRef erMsg As String, ByRef fp As String, ByRef ds As DataSet, ByRef curBank As Bank, ByVal ACHDescription As String, ByVal EntryDate As Date, ByVal cnString As String, ByVal wsURLstr As String, ByVal cnType As Enums.ConnectionTypes, ByVal bInputFileName As String) As Boolean
        Dim meth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(meth, "ACH.Generate ACH File", New Object() {erMsg, fp, ds, curBank, ACHDescription, EntryDate, cnString, wsURLstr, cnType, bInputFileName}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dbCal As CaliberData.Data = Nothing
            Dim strSQL As String = ""

            Try

                dbCal = New CaliberData.Data(cnString, wsURLstr, cnType)

                Dim ACHGen As New ACHFileGenerationCAN(curBank.UnbalancedACH)

                Dim rowNum As Integer = 1
                Dim alNach As New ArrayList

                Dim bNewFileCreated As Boolean = False
                Dim autoapp As New ARAutomation(SharedObjects.Globals.gUsr)

                Dim acc As ACHClassesCAN.Record5 = Nothing

                Dim Rec1 As New ACHClassesCAN.Record1
                Rec1.R1ImmediateDestinationField = IIf(curBank.AlternateDestinationRoutingNumber = "", curBank.CheckRoutingNumber, curBank.AlternateDestinationRoutingNumber)
                Rec1.R1ImmediateDestionationNameField = curBank.Name
                Rec1.R1ImmediateOriginField = curBank.CheckRoutingNumber
                Rec1.R1ImmediateOriginNameField = Globals.gMgmtCo.Name

                ACHGen.ACHRecord1 = Rec1
                ' Distinct ClientIDs in the order they first appear. ArrayList.Contains scans the
                ' list for every row.
                Dim alClients As New ArrayList

                For Each dr As DataRow In ds.Tables(0).Rows
                    If Not alClients.Contains(xNullFunctions.iNull(dr.Item("ClientID"), 0, True)) Then
                        alClients.Add(xNullFunctions.iNull(dr.Item("ClientID"), 0, True))
                    End If
                Next

                For Each iClientID As Integer In alClients

                    ' Every batch in this file gets the same fixed description.
                    Dim strACHDesc As String = ""

                    If strACHDesc.Trim = "" Then strACHDesc = "Payment"

                    acc = Nothing

                    ' Set for every client found, so the empty-data check below fails only when
                    ' ds.Tables(0) has no rows.
                    bNewFileCreated = True

                    Dim payName As String = String.Empty

                    ' Sorting by BankAccountNumber puts rows for the same account next to each
                    ' other, which the check below needs to keep one batch per account. Example:
                    ' accounts B, A, B sort to A, B, B and give two batches.
                    For Each ClientRW As DataRow In ds.Tables(0).Select("ClientID = " & xNullFunctions.iNull(iClientID, 1, True), "BankAccountNumber")

                        ' A new batch starts on a client's first row or when the account changes,
                        ' and the previous batch is pushed first.
                        If acc Is Nothing Or payName <> xNullFunctions.sNull(ClientRW.Item("BankAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) Then
                            If acc IsNot Nothing Then
                                Rec1.Record5s.Add(acc)
                            End If
                            payName = xNullFunctions.sNull(ClientRW.Item("BankAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                            acc = New ACHClassesCAN.Record5
                            acc.R5CompanyDescriptionField = strACHDesc
                            If xNullFunctions.sNull(ClientRW.Item("ACHCompanyID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) <> "" Then
                                acc.R5CompanyIDField1 = xNullFunctions.sNull(ClientRW.Item("ACHCompanyID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                            Else
                                acc.R5CompanyIDField1 = curBank.ACHCompanyIDString & xNullFunctions.sNull(ClientRW.Item("EIN"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                            End If
                            acc.R5CompanyNameField = xNullFunctions.sNull(ClientRW.Item("ClientName"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                            acc.R5EffectiveEntryDateField = EntryDate
                            acc.R5OrginatingDFIIDField = curBank.CheckRoutingNumber
                            acc.R5OriginatorStatusCodeField = "1"
                            acc.R5ServiceClassCodeField = "200"
                            acc.R5SettlementDateField = EntryDate
                            ' Every batch here uses the CCD class code and no web record group.
                            acc.R5StandardEntryClassCodeField = "CCD"
                            acc.BankAccountNumber = xNullFunctions.sNull(ClientRW.Item("BankAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                        End If

                        Dim rec6 As Record6 = Nothing
                        Dim homeTotal As Decimal = 0

                        Dim amtToUse As Decimal = CDec(xNullFunctions.decNull(ClientRW.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing))

                        ' Each payment row yields its own entry. The name is ACHDisplayName when
                        ' present, otherwise PayeeName, and ACHIdentifier fills the ID field.
                        rec6 = New ACHClassesCAN.Record6
                        rec6.HomeownersBankAccountNumber = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(ClientRW.Item("ACHAccountNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                        rec6.HomeownersBankAccountRoutingNum = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(ClientRW.Item("ACHRoutingNumber"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                        rec6.IndividualNameField = IIf(xNullFunctions.sNull(ClientRW.Item("ACHDisplayName"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True) = "", xNullFunctions.sNull(ClientRW.Item("PayeeName"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True), xNullFunctions.sNull(ClientRW.Item("ACHDisplayName"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True))
                        rec6.IndividualIDField = xNullFunctions.sNull(ClientRW.Item("ACHIdentifier"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                        rec6.SequenceNumber = rowNum
                        ' Same eight-character routing check as in the collection build. A failure
                        ' aborts before the file is written.
                        If curBank.CheckRoutingNumber.Length < 8 Then
                            erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                            Return False
                        End If
                        rec6.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                        rec6.TransactionCodeField = "22"
                        rec6.Amount = CDec(xNullFunctions.decNull(ClientRW.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing))
                        rowNum += 1
                        acc.Record6s.Add(rec6)

                        homeTotal = homeTotal + amtToUse

                        ' Payment limbo records hold only the amount, the client, and payee and
                        ' payment identifiers. They become PaymentACHBatchItems rows after the
                        ' file is written.
                        Dim lr As New SharedObjects.PaymentLimboRecord
                        lr.Amount = CDec(xNullFunctions.decNull(ClientRW.Item("Amount"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True, Nothing))
                        lr.ClientID = iClientID
                        lr.PayeeID = xNullFunctions.iNull(ClientRW.Item("PayeeID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                        lr.PayeeType = xNullFunctions.iNull(ClientRW.Item("PayeeType"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                        lr.PaymentID = xNullFunctions.iNull(ClientRW.Item("PaymentID"), ENUMS.xNULLRETURNTYPE.RETURNDEFAULT, True)
                        alNach.Add(lr)

                    Next

                    If acc IsNot Nothing Then Rec1.Record5s.Add(acc)
                    acc = Nothing

                Next


                ' Balancing pass as in the collection build, except that the offset entry uses
                ' code 27, where the entries above use 22.
                For Each x As ACHClassesCAN.Record5 In Rec1.Record5s
                    If Not mUnBalanced Then
                        Dim dTotalAmount As Decimal = 0
                        For Each y As ACHClassesCAN.Record6 In x.Record6s
                            dTotalAmount += y.DecimalAmount
                        Next

                        If dTotalAmount > 0 Then
                            Dim y = New ACHClassesCAN.Record6
                            y.Amount = dTotalAmount
                            y.HomeownersBankAccountNumber = x.BankAccountNumber
                            y.HomeownersBankAccountRoutingNum = curBank.CheckRoutingNumber
                            y.IndividualNameField = x.R5CompanyNameField
                            y.SequenceNumber = rowNum
                            If curBank.CheckRoutingNumber.Length < 8 Then
                                erMsg = "The check routing number at the master bank configuration is missing or invalid.  This process can not complete.  Please update the bank information and try again."
                                Return False

                            End If
                            y.TraceNumberFieldLeft = curBank.CheckRoutingNumber.Substring(0, 8)
                            y.TransactionCodeField = "27"
                            rowNum += 1
                            x.Record6s.Add(y)
                        End If
                    End If
                Next

                If mUnBalanced Then
                    For Each x As ACHClassesCAN.Record5 In Rec1.Record5s
                        If x.Record6s.Count > 0 Then
                            Exit For
                        End If
                    Next
                End If

                ' Reached only when ds.Tables(0) had no rows.
                If Not bNewFileCreated Then
                    erMsg = "There is no ACH data for this client, the resulting file would contain no meaningful information." & vbCrLf & "This operation will be aborted."
                    Return False
                End If

                ' No save dialog here; the file goes to fp exactly as the caller passed it.
                If Not ACHGen.GenerateFile(curBank, fp, erMsg) Then Return False

                Dim plID As Integer = 0

                ' Payment batches go to their own tables, and no AR transaction is updated.
                strSQL = "INSERT INTO PaymentACHBatch (ACHBatchName,ACHBatchDate,ACHReverseFileDate,ACHFileTime,BankID,CreatedBy) VALUES (" &
                xNullFunctions.sNull(fp, 1, True) & "," &
                xNullFunctions.dNull(Date.Now, 1, True) & "," &
                xNullFunctions.sNull(ACHGen.FileDate, 1, True) & "," &
                xNullFunctions.sNull(ACHGen.FileTime, 1, True) & "," &
                xNullFunctions.iNull(curBank.BankID, 1, True) & "," &
                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"

                If Not dbCal.InsertUnique(strSQL, erMsg, plID) Then Return False

                If alNach.Count > 0 Then
                    Dim sqls As New ArrayList
                    For Each l As SharedObjects.PaymentLimboRecord In alNach
                        strSQL = "INSERT INTO PaymentACHBatchItems (ACHBatchID, PaymentID, PayeeID, PayeeType, ClientID, Amount, CreatedBy) " &
                            " VALUES (" &
                            xNullFunctions.iNull(plID, 1, True) & "," &
                            xNullFunctions.iNull(l.PaymentID, 1, True) & "," &
                            xNullFunctions.iNull(l.PayeeID, 1, True) & "," &
                            xNullFunctions.iNull(l.PayeeType, 1, True) & "," &
                            xNullFunctions.iNull(l.ClientID, 1, True) & "," &
                            xNullFunctions.decNull(l.Amount, 1, True, Nothing) & "," &
                            xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"
                        sqls.Add(strSQL)
                    Next

                    ' All item inserts are sent together, after the batch row exists.
                    If Not dbCal.ExecuteMultiple(sqls, erMsg) Then Return False

                End If


                Dim alert As New Alerts.Alert
                With alert
                    .AlertDate = Date.Now
                    .AlertText = "An ACH file for " & curBank.Name & " has been generated."
                    .AlertEventType = Enums.AlertEventTypes.General

                    Globals.AlertEngine(dbCal.ConnectionString, dbCal.URL, dbCal.ConnectionType, "").ProcessAlert(alert, False)

                End With


            Catch ex As Exception
                ' Handled errors come back as erMsg with a False result, so the caller sees no
                ' exception from this block.
                erMsg = ex.Message
                Return False
            Finally


            End Try

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(meth, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(meth, sw.ElapsedMilliseconds, "ACH.Generate ACH File")
        End Try

    End Function

    ''' <summary>
    ''' Writes the file for ACHRecord1 to fPath, replacing any existing file. The output is the text
    ''' produced by Record1.GenerateRecordString, then one control line starting with 9, then all-9
    ''' filler lines until the line count is a multiple of ten. ACHRecord1 must be set before the
    ''' call. Returns False, with erMsg from GenerateRecordString, when that call fails; write
    ''' errors close the streams and are rethrown.
    ''' </summary>
    Public Function GenerateFile(ByVal curbank As Bank, ByVal fPath As String, ByRef erMsg As String) As Boolean
        Dim meth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(meth, "ACH.Generate ACH File", New Object() {curbank, fPath, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Restamps the creation time for this file. From now on, FileDate and FileTime return
            ' these values, and the same strings are passed into the record text.
            mFileCreationDate = Date.Now

            ParseDate(mFileCreationDate, mFileCreationDateString, mFileCreationTimeString)
            'file record counters for the nacha file
            Dim tcRowsNum As Integer = 1
            'Open the text file for writing
            Dim fs As New System.IO.FileStream(fPath, System.IO.FileMode.Create)
            ' The stream opened just above uses FileMode.Create, so any existing file at fPath is
            ' replaced.
            Dim sw1 As New System.IO.StreamWriter(fs)
            Try
            Dim ret As Boolean

            ' These counters and totals go into GenerateRecordString and then feed the control
            ' line. They keep their starting values when there are no entries.
            Dim fileRecordCounter As Integer = 0
            Dim bacthRecordCounter As Integer = 0
            Dim entryRecordCounter As Integer = 0
            Dim rdfiHashTotal As Decimal = 0
            Dim entryDollarTotal As Decimal = 0
            Dim fileHashTotal As Long = 0
            Dim totalLines As Integer = 0
            Dim output As New System.Text.StringBuilder
            Dim cnt As Integer = 0

            ' Counts entries across all batches; batches with no Record6 add nothing.
            If ACHRecord1.Record5s.Count > 0 Then
                For Each rec5 As ACHClassesCAN.Record5 In ACHRecord1.Record5s
                    cnt += rec5.Record6s.Count
                Next
            End If

            ' With no entries at all, the header and batch text are skipped. The file then holds
            ' only the control line and filler, built from the starting values of the counters.
            If cnt > 0 Then
                ret = ACHRecord1.GenerateRecordString(curbank, output, bacthRecordCounter, fileRecordCounter, fileHashTotal, rdfiHashTotal,
                entryDollarTotal,
                totalLines, tcRowsNum, mFileCreationDateString, mFileCreationTimeString, erMsg)
                ' A failed GenerateRecordString leaves an empty file at fPath, because output is
                ' written only after success.
                If Not ret Then ' Test the return
                    sw1.Close()
                    fs.Close()
                    Return False  ' if it does not test perfect; abort.
                End If
                ' The whole record text goes out in one write, followed by a line break.
                sw1.WriteLine(output.ToString)
            End If

            'Because child rows skip digits if the number is small like 1 to 9:.  Need to calculate total number of lines
            'For a more accurate line record.
            Dim entryCount As Integer = fileRecordCounter + 1 'The nach record 1 plus the actual record 5 count
            ' Counts how many ten-line groups fileRecordCounter + 1 lines need, rounding up.
            ' Example: fileRecordCounter 14 gives 15 lines and yields 2; fileRecordCounter 9 gives
            ' 10 lines and yields exactly 1.
            entryRecordCounter = 0
            For x = 0 To fileRecordCounter + 1 Step 10
                If entryCount > 0 Then
                    entryRecordCounter += 1
                    entryCount = entryCount - 10
                End If
            Next

            If entryCount > 0 Then
                entryRecordCounter += 1
            End If

            ' Keeps only the rightmost ten digits of the hash total, so it fits its ten-character
            ' field: 12345678901 becomes 2345678901.
            Dim hashTotalText = fileHashTotal.ToString
            If hashTotalText.Length > 10 Then
                hashTotalText = hashTotalText.Substring(hashTotalText.Length - 10, 10)
                fileHashTotal = Long.Parse(hashTotalText)
            End If

            ' Control line: 9, the batch count in 6, the ten-line group count in 6, totalLines in
            ' 8, the hash in 10, two money totals in 12 each, and 39 spaces. The width arguments
            ' sum to 94, the same width as the filler lines.
            Dim Rec9 As New System.Text.StringBuilder
            Rec9.Append("9")
            Rec9.Append(SharedObjects.Functions.PadValueLeft(bacthRecordCounter, 6))
            Rec9.Append(SharedObjects.Functions.PadValueLeft(entryRecordCounter, 6))
            Rec9.Append(SharedObjects.Functions.PadValueLeft(totalLines, 8))
            Rec9.Append(SharedObjects.Functions.PadValueLeft(fileHashTotal, 10))
            Rec9.Append(SharedObjects.Functions.PadValueMoney(rdfiHashTotal, 12))
            Rec9.Append(SharedObjects.Functions.PadValueMoney(entryDollarTotal, 12))
            Rec9.Append(SharedObjects.Functions.PadValue(" ", 39))
            ' Counts the control line, so the filler below pads the total to the next multiple of
            ' ten. Example: 13 lines before it make 14, so six filler lines are added to reach 20.
            fileRecordCounter += 1 'always add at least 1 for a record 9
            sw1.WriteLine(Rec9.ToString)

            Dim Rec9Filler As New System.Text.StringBuilder
            ' Builds one filler line of 94 nines.
            For x1 As Integer = 0 To 93
                Rec9Filler.Append("9")
            Next

            ' If the count is already a multiple of ten after the control line, no filler is
            ' written.
            While fileRecordCounter Mod 10 <> 0
                sw1.WriteLine(Rec9Filler.ToString)
                fileRecordCounter += 1
            End While

            ' The writer is flushed and closed before its stream, so buffered text reaches the
            ' file before it is closed.
            sw1.Flush()
            fs.Flush()
            'Finally, close the file
            sw1.Close()
            fs.Close()

            fs = Nothing
            sw1 = Nothing
            Return True
            Catch
                sw1.Close()
                fs.Close()
                Throw
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(meth, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(meth, sw.ElapsedMilliseconds, "ACH.Generate ACH File")
        End Try

    End Function

    ''' <summary>
    ''' Date string from the latest stamp, set by the constructor and replaced by each GenerateFile
    ''' call.
    ''' </summary>
    Public ReadOnly Property FileDate As String
        Get
            Return mFileCreationDateString
        End Get
    End Property

    ''' <summary>
    ''' Time string from the same stamp as FileDate, replaced together with it.
    ''' </summary>
    Public ReadOnly Property FileTime As String
        Get
            Return mFileCreationTimeString
        End Get
    End Property

    ''' <summary>
    ''' Formats a timestamp as a six-character date (two-digit year, month and day) and a
    ''' four-character 24-hour time (two-digit hour and minute). Single-digit parts get a leading
    ''' zero, so month 3 becomes 03 and minute 5 becomes 05. Returns False if formatting throws,
    ''' leaving any output not yet assigned unchanged; every caller here ignores the result.
    ''' </summary>
    Public Shared Function ParseDate(ByVal input As DateTime, ByRef dateOutput As String, ByRef timeOutput As String) As Boolean
        Dim meth As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(meth, "ACH.Generate ACH File", New Object() {input, dateOutput, timeOutput}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                Dim vYear As Integer = 0
                Dim vMonth As Integer = 0
                Dim vDay As Integer = 0

                vYear = input.Year
                vMonth = input.Month
                vDay = input.Day
                Dim vHour As Integer = 0
                Dim vMinute As Integer = 0

                vHour = input.Hour
                vMinute = input.Minute

                ' Substring(2) drops the first two characters of the year, so a four-digit year
                ' keeps its last two digits.
                dateOutput = vYear.ToString.Substring(2) & IIf(vMonth.ToString.Length = 1, "0" & vMonth.ToString, vMonth.ToString) & IIf(vDay.ToString.Length = 1, "0" & vDay.ToString, vDay.ToString)
                timeOutput = IIf(vHour.ToString.Length = 1, "0" & vHour.ToString, vHour.ToString) & IIf(vMinute.ToString.Length = 1, "0" & vMinute.ToString, vMinute.ToString)

            Catch ex As Exception
                Return False
            End Try

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(meth, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(meth, sw.ElapsedMilliseconds, "ACH.Generate ACH File")
        End Try

    End Function

    ''' <summary>
    ''' Besides the flag and the stamps, this form can set up the globals the build methods read.
    ''' With a non-empty connection string, it creates a placeholder user when none exists and loads
    ''' the management company when none is loaded. Any error in that setup is swallowed, leaving
    ''' the globals as they were.
    ''' </summary>
    Public Sub New(ByVal Unbalanced As Boolean, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As Enums.ConnectionTypes)

        mFileCreationDate = Date.Now
        ParseDate(mFileCreationDate, mFileCreationDateString, mFileCreationTimeString)
        mUnBalanced = Unbalanced

        Dim cnData As CaliberData.Data = Nothing
        Try
            ' An empty connection string skips the global setup entirely.
            If cnString <> "" Then
                cnData = New CaliberData.Data(cnString, wsURLStr, cnType)

                If SharedObjects.Globals.gUsr Is Nothing Then
                    SharedObjects.Globals.gUsr = New SharedObjects.Usr
                    SharedObjects.Globals.gUsr.RefID = -1
                    SharedObjects.Globals.gUsr.AddProp("Administrator")
                End If

                ' The management company's Name becomes the origin name in each file header, and
                ' the user's RefID fills CreatedBy in the batch inserts.
                If Globals.gMgmtCo Is Nothing Then Globals.gMgmtCo = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr, cnData)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets only the flag and the stamps. The global user and management company must already exist
    ''' before a build method runs.
    ''' </summary>
    Public Sub New(ByVal Unbalanced As Boolean)

        mFileCreationDate = Date.Now
        ParseDate(mFileCreationDate, mFileCreationDateString, mFileCreationTimeString)
        mUnBalanced = Unbalanced

    End Sub

    ''' <summary>
    ''' Holds the header record whose Record5s GenerateFile writes. It is Nothing until ACHRecord1
    ''' is set and must be set before GenerateFile runs.
    ''' </summary>
    Private mRecord1 As ACHClassesCAN.Record1

    Public Property ACHRecord1 As ACHClassesCAN.Record1
        Get
            Return mRecord1
        End Get

        Set
            mRecord1 = Value
        End Set
    End Property

End Class
