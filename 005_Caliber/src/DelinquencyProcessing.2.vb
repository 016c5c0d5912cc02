' Runs one client's delinquency pass. It loads the client's open delinquency processes, open
' charges, late fee exceptions, last payment data, stage settings and open balances into one
' DataSet, then walks each selected process and fills a ClientDelinquencyUnits with one
' DelinquencyUnitItems per unit account and TAcct pair. Processes that do not group transactions
' are handed to RunDelinquencyByCharge. Grouped processes are handled inline: consecutive charges
' of one unit account and TAcct are gathered into a DelinquencyUnit, checked against the process
' balance limits, and joined with due open delinquencies through ProcessThisExistingDelinquency
' and ApplyMostAdvancedStage. A "Used" column on the loaded tables is the shared state that stops
' a charge or open delinquency from being claimed twice across processes. The finished units are
' stored in clientResults under the client ID, and interest results are attached per unit account
' when requested.
Imports System.Threading
Imports Caliber.Common_Objects
Imports Caliber.Delinquency
Imports Caliber.Global_Variables
Imports DataCore
Imports DataCore.Core
Imports DevExpress.XtraSpellChecker.Parser
Imports Caliber.LoggingService
Imports System.Collections.Concurrent
Imports AlmeVo
Partial Public Class DelinquencyProcessing
#Region "delinquency process"
    ''' <summary>
    ''' Returns True when the client was processed. Returns False with erMsg set when any load, save
    ''' or procedure call fails or an exception is raised in the body. ClientCount and DelinquencyID
    ''' are counters passed ByRef and advanced with Interlocked. arIncludedTaccts limits both the
    ''' charges and the open delinquencies that are considered. bIncludePriorOwners decides whether
    ''' rows with IsCurrent = 0 are dropped right after each load.
    ''' </summary>
    Private Function RunDelinquencyGrouped(ByVal ClientID As Integer, ByRef ClientCount As Integer, ByVal ClientTotal As Integer, ByRef arProcesses As ArrayList, ByRef DS As DataSet, ByVal PostingDate As Date, ByVal LateFeeDate As Date, ByRef DelinquencyID As Integer, ByVal clientResults As ConcurrentDictionary(Of Integer, ClientDelinquencyUnits), ByVal arSelectedStages As ArrayList, ByVal bRunInterest As Boolean, ByVal arIncludedTaccts As List(Of Integer), ByVal bIncludePriorOwners As Boolean, ByRef erMsg As String) As Boolean
        Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        ' The parameter values as they stand on entry are handed to the logger; the Finally block
        ' at the end closes the same entry with the elapsed time.
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Delinquency.Run Delinquency Process", New Object() {ClientID, ClientCount, ClientTotal, arProcesses, DS, PostingDate, LateFeeDate, DelinquencyID, clientResults, arSelectedStages, bRunInterest, arIncludedTaccts, bIncludePriorOwners, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Every exception raised in the body is caught by this inner handler and turned into a
            ' False result with the message in erMsg, so callers learn of failures through the
            ' return value rather than through an exception.
            Try
                ' ClientCount is ByRef, so the increment lands in the caller's variable;
                ' Interlocked keeps it atomic if several clients are processed on separate threads
                ' against the same counter.
                Interlocked.Increment(ClientCount)
                Dim qry As String = ""
                ' dsClient gathers every table this client needs. It is passed whole to
                ' RunDelinquencyByCharge, ProcessThisExistingDelinquency and
                ' ApplyMostAdvancedStage, and all the code here reads it by table name, so the
                ' table names used in the loads must stay as they are.
                Dim dsClient As New DataSet
                qry = "EXEC [LoadDelinquencyOpenProcessesByClient] " & xNullFunctions.iNull(ClientID, 1, True)
                ' SelectFill fills the named table in the given DataSet and reports failure
                ' through its Boolean result and erMsg; every load below follows this pattern and
                ' stops the client at the first failure.
                If Not DT.SelectFill(qry, "OpenDelinquencyProcesses", dsClient, erMsg) Then
                    Return (False)
                End If
                'Add Address column in the stage query.
                If Not dsClient.Tables("OpenDelinquencyProcesses").Columns.Contains("Address") Then
                    ' The three display columns are added only when the procedure did not return
                    ' them. Later reads such as tr("Address") then find a column holding null
                    ' instead of raising an error for a missing column.
                    dsClient.Tables("OpenDelinquencyProcesses").Columns.Add("Address", GetType(String))
                End If
                If Not dsClient.Tables("OpenDelinquencyProcesses").Columns.Contains("LastName") Then
                    dsClient.Tables("OpenDelinquencyProcesses").Columns.Add("LastName", GetType(String))
                End If
                If Not dsClient.Tables("OpenDelinquencyProcesses").Columns.Contains("LotNumber") Then
                    dsClient.Tables("OpenDelinquencyProcesses").Columns.Add("LotNumber", GetType(String))
                End If
                'Prior owner restriction
                Dim arDelete As New ArrayList
                ' When prior owners are excluded, rows with IsCurrent = 0 are collected first and
                ' then deleted. AcceptChanges removes the deleted rows from the table, so later
                ' Select calls and row reads never meet a row in the Deleted state, whose values
                ' cannot be read.
                If Not bIncludePriorOwners Then
                    For Each r As DataRow In dsClient.Tables("OpenDelinquencyProcesses").Select("IsCurrent = 0")
                        arDelete.Add(r)
                    Next
                    For Each rr As DataRow In arDelete
                        rr.Delete()
                    Next
                    dsClient.Tables("OpenDelinquencyProcesses").AcceptChanges()
                End If
                ' Used marks an open delinquency that is settled for this run. It is set here for
                ' auto-closed, manual-only and excluded-TAcct rows, and later for rows claimed by
                ' a process; the claim searches filter on Used IS NULL. The Add is unconditional,
                ' so the procedure must not return a Used column of its own, or Add raises a
                ' duplicate-name error.
                dsClient.Tables("OpenDelinquencyProcesses").Columns.Add("Used", GetType(String))
                ' Rows with a DelinquentAmount of 0 and the AutoClose flag set are closed now.
                ' First an action note dated today is saved, then CloseDelinquency runs with the
                ' row's DelinquencyID and the current user. This runs before the ManualProcessOnly
                ' and TAcct filters, so such a row is closed even when its process is manual-only
                ' or its TAcct is not included. Zero-amount rows without AutoClose stay available.
                For Each r As DataRow In dsClient.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                    If xNullFunctions.bNull(r("AutoClose"), 0, True) Then
                        Dim da As New DelinquencyAction(CInt(xNullFunctions.iNull(r("DelinquencyID"), 0, True)), 0)
                        da.Action = "Auto close delinquency process. Balance of $0.00"
                        da.ActionDate = Date.Today
                        If Not da.Save(erMsg, DT) Then
                            Return (False)
                        End If
                        ' The parameter list is built as an ArrayList and converted to a typed
                        ' OleDbParameter array, which is the form ExecuteSP takes here; the
                        ' DelinquencyID comes back from the saved action.
                        Dim arParams As OleDb.OleDbParameter() = New ArrayList From {
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, da.DelinquencyID, "@DelinquencyID",
                                                  ParameterDirection.Input),
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID",
                                                  ParameterDirection.Input)
                        }.ToArray(GetType(OleDb.OleDbParameter))
                        If Not DT.ExecuteSP("CloseDelinquency", arParams, erMsg) Then
                            Return (False)
                        Else
                            ' Only a successful close marks the row. A failed save or close
                            ' returns False at once and leaves the remaining zero-balance rows
                            ' untouched.
                            r("Used") = "X"
                        End If
                    End If
                Next

                ' Processes flagged ManualProcessOnly are not taken by this automatic run; marking
                ' them Used hides them from the later searches that require Used IS NULL.
                For Each r As DataRow In dsClient.Tables("OpenDelinquencyProcesses").Select("ManualProcessOnly = " & xNullFunctions.bNull(True, 1, True))
                    r("Used") = "X"
                Next
                ' Open delinquencies on a TAcct outside arIncludedTaccts are taken out of the
                ' claim searches the same way. The stage summary at the end selects rows without
                ' the Used filter, so these rows still feed it.
                For Each r As DataRow In dsClient.Tables("OpenDelinquencyProcesses").Select("Used IS NULL")
                    If Not arIncludedTaccts.Contains(xNullFunctions.iNull(r("TAcctID"), 0, True)) Then
                        r("Used") = "X"
                    End If
                Next
                dsClient.Tables("OpenDelinquencyProcesses").AcceptChanges()

                Dim arCDP As New ArrayList
                Dim arClientPostingCodeIDs As New ArrayList

                ' A ClientDelinquencyProcess is built for every process passed in, not only those
                ' with selected stages. The posting codes of all of them are gathered without
                ' duplicates, so the charge load covers every process's codes; the same list is
                ' later passed to ProcessThisExistingDelinquency.
                For Each dp As DelinquencyProcess In arProcesses
                    Dim cdp As New ClientDelinquencyProcess(ClientID, dp, DS)
                    arCDP.Add(cdp)
                    For Each pc As Integer In cdp.PostingCodeIDs
                        If Not arClientPostingCodeIDs.Contains(pc) Then
                            arClientPostingCodeIDs.Add(pc)
                        End If
                    Next
                Next

                Dim qryString As String = ""
                ' Builds a filter string from the distinct codes. The closing parenthesis is added
                ' when the current code is the last one in the list, and IndexOf finds that
                ' position because the list holds no duplicates. Two codes A and B give "
                ' (t.PostingCodeID = A OR t.PostingCodeID = B) ". The string is passed to the load
                ' procedure as a value.
                For Each pc As Integer In arClientPostingCodeIDs
                    If qryString = "" Then
                        qryString = qryString & "  (t.PostingCodeID = " & xNullFunctions.iNull(pc, 1, True)
                    Else
                        qryString = qryString & " OR t.PostingCodeID = " & xNullFunctions.iNull(pc, 1, True)
                    End If
                    If arClientPostingCodeIDs.IndexOf(pc) = arClientPostingCodeIDs.Count - 1 Then
                        qryString = qryString & ") "
                    End If
                Next
                ' With no posting codes, the filter still has to be a valid expression, so it
                ' falls back to a single comparison with 0.
                If qryString = "" Then qryString = "(t.PostingCodeID = 0)"

                ' The late fee date is moved to 23:59:59 of the same day. This value is the upper
                ' date passed to the charge, last payment and open balance loads, and
                ' RunDelinquencyByCharge gets an equal value built the same way.
                Dim lateFeeDateWithTime As DateTime = New DateTime(LateFeeDate.Year, LateFeeDate.Month, LateFeeDate.Day, 23, 59, 59)

                ' Charges are loaded from DateSerial(2000, 1, 1) up to the end of the late fee
                ' day, for the posting codes collected above.
                qry = " EXEC LoadOpenDelinquencyChargesbyclientAndPC " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(New Date(2000, 1, 1), 1, True) & "," & xNullFunctions.dNull(lateFeeDateWithTime, 1, True) & "," & xNullFunctions.sNull(qryString, 1, True)
                If Not DT.SelectFill(qry, "OpenLateCharges", dsClient, erMsg) Then
                    Return (False)
                End If
                'Prior owner restriction
                arDelete = New ArrayList
                ' The same prior-owner removal as for the open processes, applied to the charges
                ' before they are filtered by TAcct.
                If Not bIncludePriorOwners Then
                    For Each r As DataRow In dsClient.Tables("OpenLateCharges").Select("IsCurrent = 0")
                        arDelete.Add(r)
                    Next
                    For Each rr As DataRow In arDelete
                        rr.Delete()
                    Next
                    dsClient.Tables("OpenLateCharges").AcceptChanges()
                End If
                Dim arTaxIds As New ArrayList
                ' The charge table is rebuilt to hold only rows of the included TAccts. Clone
                ' copies the schema without rows, and matching rows are copied in through
                ' ItemArray. The rows come out grouped in arIncludedTaccts order, and a TAcct
                ' listed twice has its charges copied twice.
                Dim dtTaccts As DataTable = dsClient.Tables("OpenLateCharges").Clone
                For Each iTaccID As Integer In arIncludedTaccts
                    For Each r As DataRow In dsClient.Tables("OpenLateCharges").Select("TacctID = " & xNullFunctions.iNull(iTaccID, 1, True))
                        dtTaccts.Rows.Add(r.ItemArray)
                    Next
                Next
                dtTaccts.TableName = "OpenLateCharges"
                ' The old table must be removed before the replacement is added, because a DataSet
                ' cannot hold two tables with the same name.
                dsClient.Tables.Remove("OpenLateCharges")
                dsClient.Tables.Add(dtTaccts)
                ' Exceptions are loaded for the whole client. A row with the Delinquency flag set
                ' and an EndDate on or after LateFeeDate suspends its unit account, both in the
                ' charge loop and in the sweep of existing delinquencies below.
                qry = "EXEC GetLateFeeExceptionsByClient " & xNullFunctions.iNull(ClientID, 1, True)
                If Not DT.SelectFill(qry, "LateFeeExceptions", dsClient, erMsg) Then
                    Return (False)
                End If
                For Each iTaccID As Integer In arIncludedTaccts
                    'Get the last payment data for the taccts that we are delinquency for.
                    Dim dsLP As New DataSet
                    ' Last payment data is loaded one included TAcct at a time and collected in a
                    ' single LastPaymentData table in dsClient. If arIncludedTaccts is empty, that
                    ' table is never created.
                    qry = "EXEC [LoadLastPaymentDataByClientByTAcct] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(lateFeeDateWithTime, 1, True) & ", " & xNullFunctions.iNull(iTaccID, 1, True)
                    If Not DT.SelectFill(qry, "LastPaymentData", dsLP, erMsg) Then
                        Return (False)
                    End If
                    ' The first result is added as a copy, because a DataTable that already
                    ' belongs to dsLP cannot be added to a second DataSet; later results are
                    ' merged into it.
                    If dsClient.Tables.Contains("LastPaymentData") Then
                        dsClient.Tables("LastPaymentData").Merge(dsLP.Tables("LastPaymentData").Copy)
                    Else
                        dsClient.Tables.Add(dsLP.Tables("LastPaymentData").Copy)
                    End If
                Next

                qry = "EXEC [LoadClientDelinquencyStages] " & xNullFunctions.iNull(ClientID, 1, True)
                If Not DT.SelectFill(qry, "ClientStageOverrides", dsClient, erMsg) Then
                    Return (False)
                End If

                qry = "EXEC [LoadOpenBalancesByClientToDate] " & xNullFunctions.iNull(ClientID, 1, True) & ", " & xNullFunctions.dNull(lateFeeDateWithTime, 1, True)
                If Not DT.SelectFill(qry, "OpenBalances", dsClient, erMsg) Then
                    Return (False)
                End If

                ' State carried through the grouped charge loop. lastUnitID and lastTAcctID
                ' identify the group being built, prevRow is that group's DelinquencyUnit, and
                ' amountChargesOnAccount is the running total of its staged charge balances. All
                ' of them are reset between grouped processes, so a group never spans two
                ' processes.
                Dim lastUnitID As Integer = 0
                Dim lastTAcctID As Integer = 0
                Dim prevRow As DelinquencyUnit = Nothing
                Dim amountChargesOnAccount As Decimal = 0
                Dim RowsUsed As Integer = 0
                ' duItems gets one DelinquencyUnitItems per unit account and TAcct pair for this
                ' client. Both processing paths add to it, and it becomes the client's value in
                ' clientResults.
                Dim duItems As New ClientDelinquencyUnits
                duItems.ClientID = ClientID

                ' The Used column goes on the rebuilt charge table, so it must be added after the
                ' replacement above. Charges claimed by one grouped process are then skipped by
                ' the grouped processes that follow.
                dsClient.Tables("OpenLateCharges").Columns.Add("Used", GetType(String))

                Dim arCD As New ArrayList
                ' Only processes with at least one stage in arSelectedStages take part; the others
                ' are skipped without touching any row.
                For Each dp As DelinquencyProcess In arProcesses
                    Dim MatchingStageFound As Boolean = False
                    For Each stage As DelinquencyStage In dp.Stages
                        If arSelectedStages.Contains(stage.StageID) Then
                            MatchingStageFound = True
                            Exit For
                        End If
                    Next
                    If MatchingStageFound Then


                        ' charges for ClientDelinquencyProcessID(Process) that has limit the account to automatic reversals
                        Dim cdp As New ClientDelinquencyProcess(ClientID, dp, DS)
                        ' The new ClientDelinquencyProcess supplies the balance limits, posting
                        ' codes, fee overrides and cost center settings for this process, and the
                        ' running total and row count restart with it.
                        amountChargesOnAccount = 0
                        RowsUsed = 0
                        ' Processes that do not group transactions are handed whole to
                        ' RunDelinquencyByCharge with the same dsClient and duItems, so its
                        ' results join the grouped ones. A failure there stops the whole client
                        ' with False.
                        If Not dp.GroupTransactions Then

                            ' Run by charge for each selected process.
                            Dim newlateFeeDate = New DateTime(LateFeeDate.Year, LateFeeDate.Month, LateFeeDate.Day, 23, 59, 59)
                            If Not RunDelinquencyByCharge(LateFeeDate, PostingDate, cdp, dsClient, duItems, RowsUsed, dp, newlateFeeDate, bIncludePriorOwners, erMsg) Then
                                Return False
                            End If
                        Else
                            'group charges by PC
                            'charges for ClientDelinquencyProcessID that does not have limitation to automatic reversals(by default case)

                            If cdp.PostingCodeIDs.Count > 0 Then
                                ' snvp narrows the charges to this process's posting codes as "
                                ' AND (PostingCodeID = A OR PostingCodeID = B) ", using the same
                                ' closing-parenthesis rule as the client-wide filter. It is
                                ' appended to a DataTable.Select expression. A process with no
                                ' posting codes skips the charge loop and goes straight to the
                                ' closing and sweeping steps.
                                Dim snvp As String = ""
                                For Each i As Integer In cdp.PostingCodeIDs
                                    If snvp = "" Then
                                        snvp = snvp & " AND (PostingCodeID = " & xNullFunctions.iNull(i, 1, True)
                                    Else
                                        snvp = snvp & " OR PostingCodeID = " & xNullFunctions.iNull(i, 1, True)
                                    End If
                                    If cdp.PostingCodeIDs.IndexOf(i) = cdp.PostingCodeIDs.Count - 1 Then
                                        snvp = snvp & ") "
                                    End If
                                Next
                                ' The same guard as for the open processes: Address, LastName and
                                ' LotNumber are read from every staged charge below, so the
                                ' columns must exist even when the load did not return them.
                                If Not dsClient.Tables("OpenLateCharges").Columns.Contains("Address") Then
                                    dsClient.Tables("OpenLateCharges").Columns.Add("Address", GetType(String))
                                End If
                                If Not dsClient.Tables("OpenLateCharges").Columns.Contains("LastName") Then
                                    dsClient.Tables("OpenLateCharges").Columns.Add("LastName", GetType(String))
                                End If
                                If Not dsClient.Tables("OpenLateCharges").Columns.Contains("LotNumber") Then
                                    dsClient.Tables("OpenLateCharges").Columns.Add("LotNumber", GetType(String))
                                End If
                                Dim taTotal As Integer = dsClient.Tables("OpenLateCharges").Select("HasConfiguredStage IS NOT NULL " & snvp).Length
                                'recently added to improve performance
                                Dim rowsInOpenLateCharges As DataRow() = dsClient.Tables("OpenLateCharges").Select("HasConfiguredStage IS NOT NULL AND Used IS NULL" & snvp, "UnitAccountID,TAcctID")

                                For Each r As DataRow In rowsInOpenLateCharges
                                    'Check if late fee ignore for Tacct is turned on for charge
                                    Dim bIgnoreFeeCharge As Boolean = False

                                    ' A charge is skipped when its unit account has any exception
                                    ' with the Delinquency flag set and an EndDate on or after
                                    ' LateFeeDate. An exception ending after the late fee date
                                    ' skips the charge; one that ended before it does not.
                                    Dim arExceptions As DataRow() = dsClient.Tables("LateFeeExceptions").Select("UnitAccountID=" & xNullFunctions.iNull(r("UnitAccountID"), 1, True))
                                    For Each rException As DataRow In arExceptions
                                        If LateFeeDate <= xNullFunctions.dNull(rException("EndDate"), 0, True) And xNullFunctions.bNull(rException("Delinquency"), 0, True) Then
                                            bIgnoreFeeCharge = True
                                        End If
                                    Next
                                    If Not bIgnoreFeeCharge Then
                                        ' Client code and name are copied from each accepted
                                        ' charge, so they hold the values of the last charge read.
                                        ' RowsUsed counts the charges not excluded by an
                                        ' exception.
                                        duItems.ClientCode = xNullFunctions.sNull(r("ClientCode"), 0, True)
                                        duItems.ClientName = xNullFunctions.sNull(r("ClientName"), 0, True)
                                        RowsUsed += 1
                                        ' Only charges with a positive Balance open or extend a
                                        ' group. Zero or credit balances are passed over entirely
                                        ' and do not close the current group.
                                        If cdp.PostingCodeIDs.Contains(xNullFunctions.iNull(r("PostingCodeID"), 0, True)) Then
                                            If xNullFunctions.decNull(r("Balance"), 0, True) > 0 Then
                                                ' A change of unit account or TAcct from the
                                                ' previous positive charge closes the current group
                                                ' and starts a new DelinquencyUnit with this charge.
                                                If lastUnitID <> xNullFunctions.iNull(r("UnitAccountID"), 0, True) Or lastTAcctID <> xNullFunctions.iNull(r("TAcctID"), 0, True) Then
                                                    'Like the new row is different from the prev row
                                                    If Not prevRow Is Nothing Then
                                                        'Not the beginning of the loop
                                                        'If does not meet process minimum or maximum balance delete data
                                                        If prevRow.ProcessID > 0 Then

                                                            ' A group is kept only when it has at least one
                                                            ' charge placed in a stage, which ProcessID > 0
                                                            ' shows, since in this method ProcessID is set only
                                                            ' in the staging block below. Its staged total must
                                                            ' also lie within the process limits: at least
                                                            ' MinimumBalance and at most MaximumBalance, where a
                                                            ' MaximumBalance of 0 means no upper limit. With
                                                            ' Minimum 50 and Maximum 0, staged charges of 30 and
                                                            ' 40 give 70 and the group is kept; with Maximum 60
                                                            ' it is dropped.
                                                            If amountChargesOnAccount >= cdp.MinimumBalance And (amountChargesOnAccount <= cdp.MaximumBalance Or cdp.MaximumBalance = 0) Then
                                                                ' duItems is searched by UnitAccountID and TAcctID. An
                                                                ' entry is reused only if both match; otherwise
                                                                ' a separate entry is created for the same unit
                                                                ' account.
                                                                Dim delItems As DelinquencyUnitItems = duItems.Find(prevRow.UnitAccountID, prevRow.TAcctID)
                                                                Dim diu As DelinquencyUnitItems
                                                                If Not delItems Is Nothing Then
                                                                    'Ther delinquency item has already been started
                                                                    diu = delItems
                                                                Else
                                                                    ' A new entry is built from the details stored on
                                                                    ' prevRow, including its last payment data, and
                                                                    ' takes the process's CombineFees setting.
                                                                    diu = CreateDelUnitItems(cdp.ClientID, prevRow.MostAdvancedDelStatus, prevRow.MostAdvancedDelStageID, prevRow.MostAdvancedDelStatusDisplayOrder, cdp.DelinquencyProcess.CombineFees, prevRow.TAcctID, prevRow.TAcctName, prevRow.UnitAccountID, prevRow.GroupID, prevRow.AccountNumber, prevRow.HomeOwnerName, prevRow.IsCurrentOwner, prevRow.UnitNumber, prevRow.GroupName, prevRow.UnitID, prevRow.LastPaymentAmount1, prevRow.LastPaymentDate, prevRow.CurrentAccountBalance, prevRow.LastName, prevRow.Address, prevRow.LotNumber, prevRow.PreferredLanguage)
                                                                    duItems.Add(diu)
                                                                End If
                                                                ' Each charge of a kept group is marked Used, both
                                                                ' on its ObjectDataRow and on every OpenLateCharges
                                                                ' row with the same ARTransactionID, so later
                                                                ' processes do not claim it again. Charges of a
                                                                ' dropped group stay free for those processes.
                                                                For Each artr As ObjectDataRow In prevRow.ArTransactionRows
                                                                    artr("Used") = "X"
                                                                    For Each rr As DataRow In dsClient.Tables("OpenLateCharges").Select("ARTransactionID = " & xNullFunctions.iNull(artr("ARTransactionID"), 1, True))
                                                                        rr("Used") = "X"
                                                                    Next
                                                                Next
                                                                'Close any open delinquency processes that are the same process and account
                                                                Dim arOpenDel() As DataRow = dsClient.Tables("OpenDelinquencyProcesses").Select("TAcctID = " & xNullFunctions.iNull(prevRow.TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(prevRow.UnitAccountID, 1, True) & " AND ProcessID = " & xNullFunctions.iNull(cdp.DelinquencyProcessID, 1, True) & " AND Used IS NULL")
                                                                For Each dr As DataRow In arOpenDel
                                                                    ' An open delinquency is due when its NextActionDate
                                                                    ' falls after DateSerial(2000, 1, 1) and on or
                                                                    ' before LateFeeDate. ProcessThisExistingDelinquency
                                                                    ' then decides whether it joins this entry, and
                                                                    ' bPostOnAssess, which starts False, goes to that
                                                                    ' call and on to the new item. A joined row is
                                                                    ' marked Used, so the sweep of unclaimed
                                                                    ' delinquencies after the loop does not add it a
                                                                    ' second time.
                                                                    If xNullFunctions.dNull(dr("NextActionDate"), 0, True) <= LateFeeDate And xNullFunctions.dNull(dr("NextActionDate"), 0, True) > DateSerial(2000, 1, 1) Then
                                                                        Dim bPostOnAssess As Boolean = False
                                                                        Dim bProcess As Boolean = ProcessThisExistingDelinquency(dr, cdp, dsClient, prevRow.UnitAccountID, xNullFunctions.iNull(dr("DelinquencyID"), 0, True), arClientPostingCodeIDs, bPostOnAssess)
                                                                        If bProcess Then

                                                                            Dim edui As New ExistingDelinquencyUnitItem(New ObjectDataRow(dr), cdp, PostingDate, LateFeeDate, bPostOnAssess)
                                                                            diu.ExistingDelinquencyItems.Add(edui)
                                                                            dr("Used") = "X"
                                                                        End If
                                                                    End If
                                                                Next
                                                                ' The most advanced stage is applied once the
                                                                ' matching open delinquencies are attached, and only
                                                                ' then is the new group appended to the entry.
                                                                ApplyMostAdvancedStage(diu, cdp, dsClient, prevRow.UnitAccountID, prevRow.TAcctID)
                                                                diu.NewDelinquencyItems.Add(prevRow)
                                                                amountChargesOnAccount = 0
                                                            End If
                                                        End If
                                                        ' The total is cleared for the next group whether or
                                                        ' not this group was kept. DelinquencyID advances
                                                        ' once for each group closed here, so the staged
                                                        ' charges of the next group take a new number. The
                                                        ' first group of a process does not advance it,
                                                        ' because there is no earlier group to close.
                                                        amountChargesOnAccount = 0
                                                        Interlocked.Increment(DelinquencyID)
                                                    End If
                                                    'New delinquency will start with this charge
                                                    prevRow = New DelinquencyUnit
                                                    prevRow.FromGroupedProcess = dp.GroupTransactions
                                                    prevRow.MostAdvancedDelStatus = xNullFunctions.sNull(r("MaxDelinquencyStage"), 0, True)
                                                    prevRow.MostAdvancedDelStageID = xNullFunctions.iNull(r("MaxDelinquencyStageID"), 0, True)
                                                    prevRow.MostAdvancedDelStatusDisplayOrder = xNullFunctions.iNull(r("MaxDelinquencyStageDisplayOrder"), 0, True)
                                                    prevRow.UnitAccountID = xNullFunctions.iNull(r("UnitAccountID"), 0, True)
                                                    prevRow.GroupID = xNullFunctions.iNull(r("GroupID"), 0, True)
                                                    prevRow.TAcctID = xNullFunctions.iNull(r("TAcctID"), 0, True)
                                                    prevRow.TAcctName = xNullFunctions.sNull(r("TAcctName"), 0, True)
                                                    prevRow.PreferredLanguage = xNullFunctions.sNull(r("PreferredLanguage"), 0, True)
                                                    lastUnitID = prevRow.UnitAccountID
                                                    lastTAcctID = prevRow.TAcctID
                                                End If

                                                Dim bExceedsMaxPostDate As Boolean = False
                                                Dim ARPostingDate As Date = xNullFunctions.dNull(r("PostingDate"), 0, True)
                                                Dim stage As DelinquencyStage = Nothing
                                                Dim tOverride As DelinquencyStageOverride = Nothing
                                                Dim stageID As Integer = xNullFunctions.iNull(r("StageID"), 0, True)
                                                Dim lastActionDate As Date = IIf(IsDBNull(r("LastActionDate")), ARPostingDate, xNullFunctions.dNull(r("LastActionDate"), 0, True))
                                                ' daysToAdd counts calendar-day boundaries from the
                                                ' charge's PostingDate to LateFeeDate. If it is less
                                                ' than DaysToStartProcess, the charge gets no stage
                                                ' and adds nothing to the group, though as the first
                                                ' charge it still opens one. A charge posted 20 days
                                                ' before LateFeeDate with DaysToStartProcess 30 is
                                                ' left out.
                                                Dim daysToAdd As Integer = DateDiff(DateInterval.Day, ARPostingDate, LateFeeDate)

                                                ' Only the first stage in dp.Stages is used here; a
                                                ' process without stages stages no charge.
                                                If dp.Stages.Count > 0 Then
                                                    stage = dp.Stages(0)
                                                    If daysToAdd < cdp.DaysToStartProcess Then
                                                        stage = Nothing
                                                    End If
                                                End If
                                                If Not stage Is Nothing Then
                                                    ' A balance joins the running total only once its
                                                    ' charge has a stage, so MinimumBalance and
                                                    ' MaximumBalance are compared against staged charges
                                                    ' only.
                                                    amountChargesOnAccount += xNullFunctions.decNull(r("Balance"), 0, True)
                                                    ' bExceedsMaxPostDate gates the fees. Unlike
                                                    ' DateDiff, AddDays keeps the time of day. When
                                                    ' LateFeeDate carries no time, a charge posted at
                                                    ' 10:00 exactly DaysToStartProcess days earlier is
                                                    ' staged but gets no fee, because its shifted time
                                                    ' lies after midnight of LateFeeDate.
                                                    If ARPostingDate.AddDays(cdp.DaysToStartProcess) <= LateFeeDate Then
                                                        bExceedsMaxPostDate = True
                                                    End If
                                                    ' The stage's template, mailing, statement and fine
                                                    ' settings are taken into locals first and copied
                                                    ' onto prevRow below.
                                                    Dim lTemplateID As Integer = stage.TemplateID
                                                    Dim lTemplateName As String = stage.TemplateName
                                                    Dim lDMailLetter As Boolean = stage.SendLetter
                                                    Dim lDSendToAllUnitAddressess As Boolean = stage.SendToAllUnitAddressess
                                                    Dim lDCollateStatementAndLetters As Boolean = stage.CollateStatementsAndLetters
                                                    Dim lDOverrideMailMatrix As Boolean = stage.OverrideMailMatrix
                                                    Dim lDLaserMailLetter As Boolean = stage.SendLetterOptional
                                                    Dim lDStatement As Boolean = stage.SendStatement
                                                    Dim lDStatementNote As String = stage.StatementNote
                                                    Dim lDLaserStatement As Boolean = stage.SendStatementOptional
                                                    Dim lbIncludeCoupon As Boolean = stage.IncludeCoupon
                                                    Dim lbManualStage As Boolean = stage.ManualStage
                                                    Dim lAssignFineOnAssess As Boolean = stage.AssessFine
                                                    Dim DelStageMailingType As Enums.DelinquencyMailingTypes = stage.MailingType
                                                    If Not tOverride Is Nothing Then
                                                        lTemplateID = tOverride.TemplateID
                                                        lTemplateName = tOverride.TemplateName
                                                        lDMailLetter = tOverride.SendLetter
                                                        lDSendToAllUnitAddressess = tOverride.SendToAllUnitAddressess
                                                        lDCollateStatementAndLetters = xNullFunctions.bNull(tOverride.CollateStatementsAndLetters, 0, True)
                                                        lDLaserMailLetter = tOverride.SendLetterOptional
                                                        lDStatement = tOverride.SendStatement
                                                        lDLaserStatement = tOverride.SendStatementOptional
                                                        lDStatementNote = IIf(tOverride.StatementNote <> "", tOverride.StatementNote, stage.StatementNote)
                                                        DelStageMailingType = tOverride.MailingType
                                                        lbIncludeCoupon = tOverride.IncludeCoupon
                                                        lbManualStage = tOverride.ManualStage
                                                        lAssignFineOnAssess = tOverride.AssessFine
                                                    End If
                                                    ' When the stage has no statement note, the client's
                                                    ' own StatementNote is used, looked up through gCore
                                                    ' by the charge's ClientID.
                                                    If lDStatementNote = "" Then
                                                        lDStatementNote = CType(gCore.GetObjectFromIDFull(MainObjectTypes.Client, xNullFunctions.iNull(r("ClientID"), 0, True)), Client).StatementNote
                                                    End If

                                                    ' Each staged charge rewrites the group-level fields
                                                    ' on prevRow, sets ChargesTotal to the running
                                                    ' total, and appends itself to ARTransactionList and
                                                    ' ArTransactionRows. After the last charge of a
                                                    ' group, prevRow holds the full total and the full
                                                    ' charge list.
                                                    prevRow.ARTransactionList.Add(xNullFunctions.iNull(r("ARTransactionID"), 0, True))
                                                    ' The group takes the current value of the
                                                    ' DelinquencyID counter.
                                                    prevRow.DelinquencyID = DelinquencyID
                                                    prevRow.ProcessID = dp.ProcessID
                                                    prevRow.ProcessName = dp.ProcessName
                                                    prevRow.SingleStepProcess = dp.SingleStepProcess
                                                    prevRow.DelinquencyDate = LateFeeDate
                                                    prevRow.StageID = stage.StageID
                                                    prevRow.ManualStageOnly = lbManualStage
                                                    prevRow.StageDisplayOrder = stage.DisplayOrder
                                                    prevRow.ProcessDisplayOrder = stage.ProcessDisplayOrder
                                                    prevRow.StageName = stage.StageName
                                                    prevRow.StageCode = stage.StageCode
                                                    prevRow.TemplateID = lTemplateID
                                                    prevRow.TemplateName = lTemplateName
                                                    prevRow.SendLetterProperty = lDMailLetter
                                                    prevRow.SendToAllUnitAddressess1 = lDSendToAllUnitAddressess
                                                    prevRow.CollateStatementsAndLetters1 = lDCollateStatementAndLetters
                                                    prevRow.MailingType = DelStageMailingType
                                                    prevRow.OverrideMailMatrix = lDOverrideMailMatrix
                                                    prevRow.SendLetterOptional = lDLaserMailLetter
                                                    prevRow.SendStatement = lDStatement
                                                    prevRow.SendStatementOptional = lDLaserStatement
                                                    prevRow.StatementNote = lDStatementNote
                                                    prevRow.IncludeCoupon = lbIncludeCoupon
                                                    prevRow.AccountNumber = xNullFunctions.sNull(r("AccountNumber"), 0, True)
                                                    prevRow.UnitNumber = xNullFunctions.sNull(r("UnitNumber"), 0, True)
                                                    prevRow.UnitID = xNullFunctions.iNull(r("UnitID"), 0, True)
                                                    prevRow.GroupName = xNullFunctions.sNull(r("GroupName"), 0, True)
                                                    prevRow.GroupID = xNullFunctions.iNull(r("GroupID"), 0, True)
                                                    prevRow.PostingDate = PostingDate
                                                    prevRow.HomeOwnerName = xNullFunctions.sNull(r("Homeowner"), 0, True)
                                                    prevRow.Address = xNullFunctions.sNull(r("Address"), 0, True)
                                                    prevRow.LotNumber = xNullFunctions.sNull(r("LotNumber"), 0, True)
                                                    prevRow.LastName = xNullFunctions.sNull(r("LastName"), 0, True)
                                                    prevRow.IsCurrentOwner = xNullFunctions.bNull(r("IsCurrent"), 0, True)
                                                    prevRow.TAcctID = xNullFunctions.iNull(r("TAcctID"), 0, True)
                                                    prevRow.TAcctName = xNullFunctions.sNull(r("TAcctName"), 0, True)
                                                    prevRow.ChargesTotal = amountChargesOnAccount
                                                    prevRow.ArTransactionRows.Add(New ObjectDataRow(r))

                                                    ' Only the first LastPaymentData row for this unit
                                                    ' account and TAcct is read. The payment amount and
                                                    ' date are set only when a payment date exists,
                                                    ' while CurrentBalance is taken from that row in
                                                    ' every case. With no matching row, the fields keep
                                                    ' what prevRow already holds.
                                                    For Each rowLP As DataRow In dsClient.Tables("LastPaymentData").Select("UnitAccountID = " & xNullFunctions.iNull(prevRow.UnitAccountID, 1, True) &
                                                                 " AND TAcctID = " & xNullFunctions.iNull(prevRow.TAcctID, 1, True))

                                                        If Not IsDBNull(rowLP("LastPaymentDate")) Then
                                                            prevRow.LastPaymentAmount1 = xNullFunctions.decNull(rowLP("LastPaymentAmount"), 0, True)
                                                            prevRow.LastPaymentDate = xNullFunctions.dNull(rowLP("LastPaymentDate"), 0, True)
                                                        End If
                                                        prevRow.CurrentAccountBalance = xNullFunctions.decNull(rowLP("CurrentBalance"), 0, True)
                                                        Exit For
                                                    Next

                                                    ' Fees are worked out only when the charge passes
                                                    ' the bExceedsMaxPostDate test and the stage
                                                    ' assesses fines. They are recomputed on every
                                                    ' qualifying charge from the growing ChargesTotal,
                                                    ' so after the last charge a fee reflects the whole
                                                    ' group.
                                                    If bExceedsMaxPostDate And lAssignFineOnAssess Then
                                                        For Each df As DelinquencyFee In stage.DelinquencyFees
                                                            ' A fee is a fixed Amount by default. With
                                                            ' Percentage set, Amount is a percentage of
                                                            ' ChargesTotal: 5 on a total of 400 gives 20. With
                                                            ' PercentageAmount above 0, the fee is that
                                                            ' percentage of the total capped at Amount, and this
                                                            ' replaces the Percentage result. PercentageAmount
                                                            ' 10 with Amount 25 gives 25 on a total of 400 and
                                                            ' 15 on a total of 150.
                                                            Dim cAmount As Decimal = df.Amount
                                                            Dim cPAmount As Decimal = df.Amount
                                                            Dim cPercentage As Boolean = df.Percentage
                                                            Dim cPercentageAmount As Decimal = df.PercentageAmount
                                                            If df.Percentage Then
                                                                cAmount = Decimal.Multiply(prevRow.ChargesTotal, (Decimal.Divide(df.Amount, 100)))
                                                            End If
                                                            If df.PercentageAmount > 0 Then
                                                                Dim certainAmount As Decimal = Decimal.Multiply(prevRow.ChargesTotal, (Decimal.Divide(df.PercentageAmount, 100)))
                                                                cAmount = IIf(certainAmount > df.Amount, df.Amount, certainAmount)
                                                            End If
                                                            Dim includeThisFee As Boolean = True

                                                            'Check for overrides
                                                            For Each oFee As DelinquencyFeeOverride In cdp.FeeOverrides
                                                                ' An override for the same stage and fee replaces
                                                                ' the amount and both percentage settings, and is
                                                                ' worked out with the same formulas. Every matching
                                                                ' override is applied in turn, so the last one sets
                                                                ' the amount, while any one with Include off drops
                                                                ' the fee.
                                                                If oFee.StageID = stage.StageID And oFee.FeeID = df.FeeID Then
                                                                    cAmount = oFee.Amount
                                                                    cPAmount = oFee.Amount
                                                                    cPercentage = oFee.Percentage
                                                                    cPercentageAmount = oFee.PercentageAmount
                                                                    If oFee.Percentage Then
                                                                        cAmount = Decimal.Multiply(prevRow.ChargesTotal(), (Decimal.Divide(oFee.Amount, 100)))
                                                                    End If

                                                                    If oFee.PercentageAmount > 0 Then
                                                                        Dim cAmount2 As Decimal = Decimal.Multiply(prevRow.ChargesTotal(), (Decimal.Divide(oFee.PercentageAmount, 100)))
                                                                        cAmount = IIf(cAmount2 > oFee.Amount, oFee.Amount, cAmount2)
                                                                    End If
                                                                    If Not oFee.Include Then
                                                                        includeThisFee = False
                                                                    End If
                                                                End If
                                                            Next
                                                            If includeThisFee Then
                                                                Dim costCenterID As Integer = -1

                                                                Dim bMultipleCostCentersDetected As Boolean = False
                                                                ' The fee's cost center is the process's specified
                                                                ' center when that option is chosen. Otherwise it is
                                                                ' the center of the group's first charge, unless the
                                                                ' charges use more than one center and a specified
                                                                ' center above 0 is configured, in which case that
                                                                ' one is used. Charges in centers 3, 3 and 7 give 3
                                                                ' when no center is configured, and the configured
                                                                ' center when one is. A value still at -1 becomes 0.
                                                                If cdp.FeeCostCenterOption = Enums.DelinquencyFeeCostCenterOption.SpecifiedCostCenter Then
                                                                    costCenterID = cdp.FeeSpecifiedCostCenter
                                                                Else
                                                                    For Each charge As ObjectDataRow In prevRow.ArTransactionRows
                                                                        If xNullFunctions.iNull(charge("CostCenterID"), 0, True) <> costCenterID Then
                                                                            If costCenterID > -1 Then
                                                                                bMultipleCostCentersDetected = True
                                                                            Else
                                                                                costCenterID = xNullFunctions.iNull(charge("CostCenterID"), 0, True)
                                                                            End If
                                                                        End If
                                                                    Next
                                                                    If bMultipleCostCentersDetected And cdp.FeeSpecifiedCostCenter > 0 Then
                                                                        costCenterID = cdp.FeeSpecifiedCostCenter
                                                                    End If
                                                                End If
                                                                If costCenterID = -1 Then
                                                                    costCenterID = 0
                                                                End If
                                                                ' The posting code comes from the process's mapping
                                                                ' for the fee type, and the fee definition is stored
                                                                ' together with the group total it was computed
                                                                ' from.
                                                                Dim lpostingCodeID As Integer = cdp.GetPostingCodeIDByFeeType(df.FeeTypeID)
                                                                Dim dlf As New PostableDelinquencyFee(lpostingCodeID, cAmount, df.Description, df.FeeTypeID, df.FeeTypeName, PostingDate, prevRow.TAcctID, cdp.DelinquencyProcessID, stage.ProcessDisplayOrder, df.OptionalItem, costCenterID)
                                                                dlf.SetFeeDefinition(df.FeeID, cPAmount, cPercentage, cPercentageAmount, prevRow.ChargesTotal)
                                                                Dim addRowForNewFee As Boolean = True
                                                                For Each fee As PostableDelinquencyFee In prevRow.GetDelinquencyFees
                                                                    ' A fee with the same posting code, fee type and
                                                                    ' amount, or from the same fee definition, already on
                                                                    ' the group is not added again; only its cost center
                                                                    ' is refreshed, and the same definition's amount and
                                                                    ' base follow the running total. Fees are recomputed
                                                                    ' for every charge, so this check is what keeps a fee
                                                                    ' from being added once per charge.
                                                                    If dlf.PostingCodeID = fee.PostingCodeID And dlf.FeeTypeID = fee.FeeTypeID And (dlf.FeeAmount = fee.FeeAmount Or dlf.DefinitionFeeID = fee.DefinitionFeeID) Then
                                                                        addRowForNewFee = False
                                                                        fee.CostCenterID = costCenterID
                                                                        If dlf.DefinitionFeeID = fee.DefinitionFeeID Then
                                                                            fee.FeeAmount = dlf.FeeAmount
                                                                            fee.SetFeeDefinition(df.FeeID, cPAmount, cPercentage, cPercentageAmount, prevRow.ChargesTotal)
                                                                        End If
                                                                    End If
                                                                Next
                                                                If addRowForNewFee Then
                                                                    prevRow.AddDelinquencyFee(dlf)
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                Next

                            End If

                            'Add the last TAcct to the dataunit
                            If Not prevRow Is Nothing Then
                                ' After the last row, the open group is closed the same way as
                                ' inside the loop, because no later change of unit account or
                                ' TAcct will close it. Here DelinquencyID is not advanced.
                                If amountChargesOnAccount >= cdp.MinimumBalance And (amountChargesOnAccount <= cdp.MaximumBalance Or cdp.MaximumBalance = 0) Then
                                    If prevRow.ProcessID > 0 Then
                                        Dim delItems As DelinquencyUnitItems = duItems.Find(prevRow.UnitAccountID, prevRow.TAcctID)
                                        Dim diu As DelinquencyUnitItems
                                        If Not delItems Is Nothing Then
                                            'Ther delinquency item has already been started
                                            diu = delItems
                                        Else
                                            diu = CreateDelUnitItems(cdp.ClientID, prevRow.MostAdvancedDelStatus, prevRow.MostAdvancedDelStageID, prevRow.MostAdvancedDelStatusDisplayOrder, cdp.DelinquencyProcess.CombineFees, prevRow.TAcctID, prevRow.TAcctName, prevRow.UnitAccountID, prevRow.GroupID, prevRow.AccountNumber, prevRow.HomeOwnerName, prevRow.IsCurrentOwner, prevRow.UnitNumber, prevRow.GroupName, prevRow.UnitID, prevRow.LastPaymentAmount1, prevRow.LastPaymentDate, prevRow.CurrentAccountBalance, prevRow.LastName, prevRow.Address, prevRow.LotNumber, prevRow.PreferredLanguage)
                                            duItems.Add(diu)
                                        End If
                                        For Each artr As ObjectDataRow In prevRow.ArTransactionRows
                                            artr("Used") = "X"
                                            For Each rr As DataRow In dsClient.Tables("OpenLateCharges").Select("ARTransactionID = " & xNullFunctions.iNull(artr("ARTransactionID"), 1, True))
                                                rr("Used") = "X"
                                            Next
                                        Next
                                        'Close any open delinquency processes that are the same process and account
                                        Dim arOpenDel() As DataRow = dsClient.Tables("OpenDelinquencyProcesses").Select("TAcctID = " & xNullFunctions.iNull(prevRow.TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(prevRow.UnitAccountID, 1, True) & " AND ProcessID = " & xNullFunctions.iNull(cdp.DelinquencyProcessID, 1, True) & " AND Used IS NULL")
                                        For Each dr As DataRow In arOpenDel
                                            If xNullFunctions.dNull(dr("NextActionDate"), 0, True) <= LateFeeDate And xNullFunctions.dNull(dr("NextActionDate"), 0, True) > DateSerial(2000, 1, 1) Then
                                                Dim bPostOnAssess As Boolean = False
                                                Dim bProcess = ProcessThisExistingDelinquency(dr, cdp, dsClient, prevRow.UnitAccountID, xNullFunctions.iNull(dr("DelinquencyID"), 0, True), arClientPostingCodeIDs, bPostOnAssess)
                                                If bProcess Then

                                                    Dim edui As New ExistingDelinquencyUnitItem(New ObjectDataRow(dr), cdp, PostingDate, LateFeeDate, bPostOnAssess)
                                                    diu.ExistingDelinquencyItems.Add(edui)
                                                    ' Each attached open delinquency overwrites the
                                                    ' entry's most advanced stage name and ID with its
                                                    ' own, so the last one attached holds before
                                                    ' ApplyMostAdvancedStage runs.
                                                    diu.MostAdvancedDelStage = xNullFunctions.sNull(dr("MaxDelinquencyStage"), 0, True)
                                                    diu.MostAdvancedDelStageID = xNullFunctions.iNull(dr("MaxDelinquencyStageID"), 0, True)
                                                    dr("Used") = "X"

                                                End If
                                            End If
                                        Next

                                        ApplyMostAdvancedStage(diu, cdp, dsClient, prevRow.UnitAccountID, prevRow.TAcctID)
                                        diu.NewDelinquencyItems.Add(prevRow)
                                    End If
                                End If
                            End If
                            ' Clearing the group state keeps the next grouped process from
                            ' extending this group; otherwise a first row with the same unit
                            ' account and TAcct would be appended to this process's unit.
                            prevRow = Nothing
                            lastUnitID = 0
                            lastTAcctID = 0

                            ' Open delinquencies of this process that no group claimed are swept
                            ' next, using the same NextActionDate window as above. A due row
                            ' becomes an existing item of its account's entry, created if needed,
                            ' which covers accounts that had no qualifying new charge in this run.
                            Dim existingDelRows As DataRow() = dsClient.Tables("OpenDelinquencyProcesses").Select("ProcessID = " & xNullFunctions.iNull(cdp.DelinquencyProcessID, 1, True) & " AND Used IS NULL")
                            For Each tr As DataRow In existingDelRows
                                If xNullFunctions.dNull(tr("NextActionDate"), 0, True) <= LateFeeDate And xNullFunctions.dNull(tr("NextActionDate"), 0, True) > DateSerial(2000, 1, 1) Then
                                    Dim bCheckForNewCharges As Boolean = False
                                    Dim arExceptions As DataRow() = dsClient.Tables("LateFeeExceptions").Select("UnitAccountID=" & xNullFunctions.iNull(tr("UnitAccountID"), 1, True))
                                    For Each rException As DataRow In arExceptions
                                        If LateFeeDate <= xNullFunctions.dNull(rException("EndDate"), 0, True) And xNullFunctions.bNull(rException("Delinquency"), 0, True) Then
                                            bCheckForNewCharges = True
                                        End If
                                    Next

                                    Dim bPostOnAssess As Boolean = False
                                    ' bCheckForNewCharges True means an active Delinquency
                                    ' exception covers the unit account, and the row is skipped.
                                    ' AndAlso then keeps MeetsProcessMinimumBalance from being
                                    ' called. Otherwise both that check and
                                    ' ProcessThisExistingDelinquency must accept the row.
                                    If Not bCheckForNewCharges AndAlso MeetsProcessMinimumBalance(tr, cdp) Then
                                        If ProcessThisExistingDelinquency(tr, cdp, dsClient, xNullFunctions.iNull(tr("UnitAccountID"), 0, True), xNullFunctions.iNull(tr("DelinquencyID"), 0, True), arClientPostingCodeIDs, bPostOnAssess) Then
                                            Dim edui As New ExistingDelinquencyUnitItem(New ObjectDataRow(tr), cdp, PostingDate, LateFeeDate, bPostOnAssess)
                                            'This must be coming from the prev loop
                                            Dim delItems As DelinquencyUnitItems = duItems.Find(xNullFunctions.iNull(edui.UnitAccountID, 0, True), edui.TAcctID)
                                            Dim diu As DelinquencyUnitItems
                                            If Not delItems Is Nothing Then
                                                'Ther delinquency item has already been started
                                                diu = delItems
                                            Else
                                                ' When the account has no entry yet, its last
                                                ' payment data is read from the first
                                                ' LastPaymentData row for the pair. With no payment
                                                ' date, the amount stays 0 and the date stays
                                                ' Nothing, the default Date. A payment date passes
                                                ' through ToShortDateString and CDate, which drops
                                                ' its time of day.
                                                Dim decAcctBal As Decimal = 0
                                                Dim decLastPmtAmount As Decimal = 0
                                                Dim dtLastPmtPostingDate As Date = Nothing
                                                For Each rowLP As DataRow In dsClient.Tables("LastPaymentData").Select("UnitAccountID = " & xNullFunctions.iNull(tr("UnitAccountID"), 1, True) &
                                                " AND TAcctID = " & xNullFunctions.iNull(tr("TAcctID"), 1, True))

                                                    If Not IsDBNull(rowLP("LastPaymentDate")) Then
                                                        decLastPmtAmount = Functions.FormatCurrency(xNullFunctions.decNull(rowLP("LastPaymentAmount"), 0, True), 2)
                                                        Dim dtLastPmtPostDate As Date = xNullFunctions.dNull(rowLP("LastPaymentDate"), 0, True)
                                                        dtLastPmtPostingDate = CDate(dtLastPmtPostDate.ToShortDateString)
                                                    End If
                                                    decAcctBal = xNullFunctions.decNull(rowLP("CurrentBalance"), 0, True)
                                                    Exit For
                                                Next

                                                diu = CreateDelUnitItems(cdp.ClientID, xNullFunctions.sNull(tr("MaxDelinquencyStage"), 0, True), xNullFunctions.iNull(tr("MaxDelinquencyStageID"), 0, True), xNullFunctions.iNull(tr("MaxDelinquencyStageDisplayOrder"), 0, True), cdp.DelinquencyProcess.CombineFees, xNullFunctions.iNull(tr("TAcctID"), 0, True), xNullFunctions.sNull(tr("TAcctName"), 0, True), xNullFunctions.iNull(tr("UnitAccountID"), 0, True), xNullFunctions.iNull(tr("GroupID"), 0, True), xNullFunctions.sNull(tr("AccountNumber"), 0, True), xNullFunctions.sNull(tr("HomeOwner"), 0, True), xNullFunctions.bNull(tr("IsCurrent"), 0, True), xNullFunctions.sNull(tr("UnitNumber"), 0, True), xNullFunctions.sNull(tr("GroupName"), 0, True), xNullFunctions.iNull(tr("UnitID"), 0, True), decLastPmtAmount, dtLastPmtPostingDate, decAcctBal, xNullFunctions.sNull(tr("LastName"), 0, True), xNullFunctions.sNull(tr("Address"), 0, True), xNullFunctions.sNull(tr("LotNumber"), 0, True), xNullFunctions.sNull(tr("PreferredLanguage"), 0, True))
                                                duItems.Add(diu)
                                            End If
                                            ' Here the most advanced stage is applied before the
                                            ' existing item is added, the reverse of the order
                                            ' used when a new group is appended.
                                            ApplyMostAdvancedStage(diu, cdp, dsClient, edui.UnitAccountID, edui.TAcctID)

                                            diu.ExistingDelinquencyItems.Add(edui)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                ' Once all processes are done, each entry first runs RunProcessMaxStageProcess.
                ' Then every open delinquency row of its unit account raises the highest
                ' CurrDisplayOrder recorded for that row's process, including rows marked Used and
                ' rows of other TAccts, and a process not yet listed gets a new record. Rows for
                ' one process with CurrDisplayOrder 2 and 5 leave MaxDisplayOrder at 5.
                For Each diu As DelinquencyUnitItems In duItems
                    diu.RunProcessMaxStageProcess()
                    Dim pams As ProcessAndMaxStageDisplayOrder = Nothing
                    For Each tr As DataRow In dsClient.Tables("OpenDelinquencyProcesses").Select("UnitAccountID = " & xNullFunctions.iNull(diu.UnitAccountID, 1, True))
                        If diu.ProcessIDs.Contains(xNullFunctions.iNull(tr("ProcessID"), 0, True)) Then
                            ' The lookup takes the ProcessAndStages entry at the process's index
                            ' in ProcessIDs, so the two lists are expected to stay in the same
                            ' order.
                            pams = diu.ProcessAndStages(diu.ProcessIDs.IndexOf(xNullFunctions.iNull(tr("ProcessID"), 0, True)))
                        Else
                            pams = New ProcessAndMaxStageDisplayOrder
                            pams.ProcessID = xNullFunctions.iNull(tr("ProcessID"), 0, True)
                            diu.AddMaxStageProcess(pams)
                        End If
                        If pams.MaxDisplayOrder < xNullFunctions.iNull(tr("CurrDisplayOrder"), 0, True) Then
                            pams.MaxDisplayOrder = xNullFunctions.iNull(tr("CurrDisplayOrder"), 0, True)
                        End If
                    Next
                Next

                ' The client gets an entry in clientResults only when it produced at least one
                ' unit. The indexer adds the key or replaces an existing value, and
                ' ConcurrentDictionary allows this while other clients write to it.
                If duItems.Count > 0 Then

                    clientResults(ClientID) = duItems
                End If

                ' Interest runs only when requested. The distinct unit accounts whose entries
                ' carry fees are collected and passed, with the included TAccts, to
                ' RunInterestProcess together with every interest process loaded for the client.
                If bRunInterest Then
                    Dim arUnitAccountWithFees As New ArrayList
                    For Each diu As DelinquencyUnitItems In duItems

                        If diu.HasFees Then
                            If Not arUnitAccountWithFees.Contains(diu.UnitAccountID) Then
                                arUnitAccountWithFees.Add(diu.UnitAccountID)
                            End If
                        End If
                    Next
                    ' Interest processes are loaded even when no entry has fees, and each returned
                    ' row becomes one InterestProcess; a failed load or run returns False.
                    Dim qryInterest As String = "EXEC LoadInterestProcesses " & xNullFunctions.iNull(ClientID, 1, True)
                    Dim tmpDS As New DataSet
                    If Not DT.SelectFill(qryInterest, "IP", tmpDS, erMsg) Then
                        Return False
                    Else
                        Dim iAccounts As New ArrayList
                        For Each row As DataRow In tmpDS.Tables("IP").Rows
                            Dim intProcess As New InterestProcess(row)
                            iAccounts.Add(intProcess)
                        Next
                        Dim tmpds2 As New DataSet
                        If Not RunInterestProcess(iAccounts, tmpds2, LateFeeDate, True, DateSerial(2000, 1, 1), True, True, arUnitAccountWithFees, arIncludedTaccts, erMsg) Then
                            Return False
                        End If
                        ' Interest rows are attached per unit account. Every entry whose unit
                        ' account has rows in the Interest table gets a DelinquencyInterestItem
                        ' built from those rows, and entries without rows keep the interest item
                        ' they already had.
                        For Each diu As DelinquencyUnitItems In duItems
                            Dim rInt() As DataRow = tmpds2.Tables("Interest").Select("UnitAccountID=" & xNullFunctions.iNull(diu.UnitAccountID, 1, True))
                            If rInt.Length > 0 Then
                                Dim interestDelItem As New DelinquencyInterestItem(diu.UnitAccountID, rInt)
                                diu.InterestDelinquencyItem = interestDelItem
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Work already saved before the failure, such as auto-closed processes, is not
                ' undone by this method.
                erMsg = ex.Message
                Return (False)
            End Try

            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, exFault)
            Throw
        Finally
            ' Finally runs on every exit, including each early Return False, so the elapsed time
            ' is logged on failures as well.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function
#End Region


End Class
