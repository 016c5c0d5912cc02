' Posts a delinquency run for a list of unit groups. First it confirms letter recipients and print
' settings with the user, takes a per-client run lock, opens a batch and optionally posts
' interest. Then, for each group, it creates or advances delinquencies, posts the selected fees,
' produces account statements and queues letter print jobs. Letter actions are collected in
' per-group lists and saved only when their print job items are built, while the job items go into
' the shared mPJArray pages and one DelinquencyPrintBatch. After the loop it runs, in order: the
' batch save, the queued SQL, the print jobs, the single-step cleanup and the super-advance
' commands. The Finally block releases the lock whether or not the run completed.
Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports Caliber.Base
Imports Caliber.Base.LoggingService
Imports Common_Objects
Imports Delinquency

Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports Serilog

Partial Public Class DelinquencyProcessing

#Region "Functions"

    ''' <summary>
    ''' Returns True only when the Try body reaches its end; every early Return False, including
    ''' user cancels, validation failures and failed saves, still passes through Finally.
    ''' DelinquencyPostedCount counts processed groups and drives the status text. NewDelinquencyID
    ''' ends as the ID of the last new delinquency saved. Errors and FailureLog collect problems
    ''' that do not stop the run. erMsg is cleared when the user cancels, so callers see an empty
    ''' message for a deliberate stop.
    ''' </summary>
    Public Function PostDelinquencies(ByVal arDelinquencyUnits As ArrayList, ByRef DelinquencyPostedCount As Integer, ByVal PostingDate As Date, ByVal StatementBeginDate As Date,
                                      ByVal StatementDate As Date, ByVal StatementDueDate As Date, ByVal DelinquencyAsOfDate As Date,
                                      ByRef Errors As ArrayList, ByRef NewDelinquencyID As Integer, ByVal ManualProcessOnly As Boolean, ByVal RunningManually As Boolean,
                                      ByRef FailureLog As String, ByVal bLogFailures As Boolean, ByVal bPostInterest As Boolean,
                                      ByRef lLetterResults As List(Of SendLetterResult),
                                      ByRef erMsg As String, Optional ByVal pValidateRecipients As Boolean = False, Optional ByVal UseLastZeroBalanceDate As Boolean = False) As Boolean
        ' The timing scope wraps the whole run, including the lock release and the progress reset
        ' in Finally.
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Delinquency.Run Delinquency Process.Post")
            Dim sw = Stopwatch.StartNew()
            ' lLockedClientIDs stays Nothing until the lock is acquired, and Finally uses that to
            ' decide whether a release is needed; lLockedBatchID stays 0 if the run stops before a
            ' batch ID is obtained.
            Dim lLockedClientIDs As DataTable = Nothing
            Dim lLockedBatchID As Integer = 0
            Dim lRunCompleted As Boolean = False
            Try
                ' bOkToSendLetters gates every letter action created below; it only becomes False
                ' when recipient validation fails and the user chooses to continue.
                Dim bOkToSendLetters As Boolean = True

                ' Recipient validation runs only when requested. On failure the user may cancel,
                ' which ends the run before any lock or batch exists. Otherwise the run continues
                ' with letters suppressed, while delinquencies, fees and statements are still
                ' posted.
                If pValidateRecipients Then
                    If Not ValidateRecipients(arDelinquencyUnits, erMsg) Then
                        If MsgBox(erMsg & Environment.NewLine & "If you continue with the process, the letters will not be generated. Do you want to continue?",
                              MsgBoxStyle.OkCancel, "Validation") = MsgBoxResult.Cancel Then
                            erMsg = ""
                            Return False
                        End If
                        bOkToSendLetters = False
                    End If
                End If

                ' The third-party print setting decides later whether each statement is written to
                ' its own file and submitted, instead of being appended to one shared document.
                Dim lUsesThirdPartyPrint As Boolean = ResolveDelinquencyThirdPartyPrinter()
                ' Rebuilt for each run and filled as statements are produced for third-party
                ' print; it is cleared once the print jobs have been processed.
                mHoaStatementSubmissions = New List(Of DelinquencyStatementSubmission)

                ' With third-party printing, stages that do not collate would print letters and
                ' statements as separate PDFs, so the user is warned and may cancel. The cancel
                ' happens before any lock or batch is created.
                If lUsesThirdPartyPrint AndAlso
                        HasUncollatedLetterAndStatement(arDelinquencyUnits) AndAlso
                        MsgBox("The Delinquency print destination is " & mDelinquencyTPPrinterName & ", but 'Collate Statements and Letters into single PDF' is not checked on one or more stages in this run." & Environment.NewLine & Environment.NewLine &
                               "Letters and statements will be submitted to " & mDelinquencyTPPrinterName & " as separate PDFs that print separately." & Environment.NewLine & Environment.NewLine &
                               "Do you want to continue?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.Cancel Then
                    erMsg = ""
                    Return False
                End If

                ' Builds a table of distinct client IDs, passed as a table parameter to both the
                ' lock and the release procedures. For units with client IDs 5, 5 and 9 the table
                ' holds two rows, 5 and 9.
                Dim lClientIDS As New DataTable("ClientIDs")
                lClientIDS.Columns.Add("ID", GetType(Integer))

                For Each dui As DelinquencyUnitItems In arDelinquencyUnits
                    If lClientIDS.Select($"ID = {dui.ClientID}").Count = 0 Then
                        lClientIDS.Rows.Add(dui.ClientID)
                    End If
                Next

                Dim lActiveLocks As DataSet
                Dim lRunMessage As String
                ' With no units there are no client IDs, so no lock is requested and Finally has
                ' nothing to release; the run still goes on to create a batch.
                If lClientIDS.Rows.Count > 0 Then
                    lActiveLocks = New DataSet
                    lRunMessage = ""
                    Dim lParameterDTs As New Dictionary(Of String, DataTable)
                    lParameterDTs.Add("@ClientIDs", lClientIDS)
                    Dim lParams = {
                        BuildParam(OleDbType.Integer, DT.GetUsr.RefID, "@UserID")
                    }

                    ' The run is refused only when the lock procedure succeeds, returns no message
                    ' and returns at least one row; each row then describes an existing lock. Any
                    ' other outcome, including a failed call or an empty result, lets the run
                    ' proceed and records the client table as locked.
                    If DT.ExecuteSPFillWithTableInputs(lParameterDTs, lParams, "SM_TryAcquireDelinquencyRunLock", lActiveLocks, lRunMessage) AndAlso
                                String.IsNullOrEmpty(lRunMessage) AndAlso
                                lActiveLocks.Tables.Count > 0 AndAlso
                                lActiveLocks.Tables(0).Rows.Count > 0 Then
                        Dim lErrorMessage As String = ""
                        For Each lLock As DataRow In lActiveLocks.Tables(0).Rows
                            Dim lMessage As String
                            ' An OpenBatch reason names the blocking user and start time; every
                            ' other reason gets one shared message, and the Contains check keeps
                            ' that shared message from repeating when several clients are blocked.
                            If sNull(lLock("Reason"), 0) = "OpenBatch" Then
                                lMessage = "A recent delinquency run batch was started by user " & iNull(lLock("BlockedBy")) & " at " & dNull(lLock("BlockedSince")) & "."
                            Else
                                lMessage = "A delinquency run is already in progress for one or more of the selected communities. Please wait for it to complete and try again."
                            End If
                            If Not lErrorMessage.Contains(lMessage) Then
                                lErrorMessage &= IIf(String.IsNullOrEmpty(lErrorMessage), "", Environment.NewLine) &
                                            lMessage
                            End If
                        Next
                        ' A refused run returns before lLockedClientIDs is set, so Finally does
                        ' not release the lock held by the other run.
                        MsgBox(lErrorMessage,
                               MsgBoxStyle.Exclamation,
                               AlmeVo.Globals.gBrandName)
                        Return False
                    End If
                    ' Recorded only after acquisition, so Finally releases exactly the client set
                    ' that was locked here.
                    lLockedClientIDs = lClientIDS
                End If
                Dim Sql As String = ""
                Dim DSS As New DataSet
                ' Delinquency templates are loaded once per run. Later lookups by TemplateID use
                ' this table to name letters that were selected for a group but not queued by a
                ' stage.
                Sql = "EXEC LoadTemplates " & xNullFunctions.iNull(TemplateUsageTypes.Delinquency)
                DT.SelectFill(Sql, "Templates", DSS, erMsg)
                Dim BatchID As Integer = 0
                Dim Data_Message As String = ""
                Dim SuperAdvanceSqls As New ArrayList
                ' Batch type 2, with a description of the text plus year, month and day joined
                ' with no separators or padding, so the length of that suffix varies with the
                ' month and day.
                Dim Params = CType((New ArrayList From {
                    BuildParam(OleDbType.Integer, 2, "@BatchTypeID"),
                    BuildParam(OleDbType.VarChar, "Delinquency Process - " & Date.Today.Year & Date.Today.Month & Date.Today.Day, "@Desc"),
                    BuildParam(OleDbType.Date, Date.Now, "@BatchDate"),
                    BuildParam(OleDbType.VarChar, "", "@SupText"),
                    BuildParam(OleDbType.Integer, DT.GetUsr.RefID, "@UserID")
                }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                ' A failure here returns False before anything is posted, and Finally releases the
                ' lock with batch ID 0.
                If Not DT.ExecuteSPScalarInteger("GetNextBatchID", Params, BatchID, erMsg) Then Return False
                ' Kept in the outer scope so the lock release in Finally can report which batch
                ' the run used.
                lLockedBatchID = BatchID

                ' ClientLoop is set to 1 for every group and passed to the statement printer;
                ' ClientID tracks which client's posting codes are currently loaded in DSPCS.
                Dim ClientLoop As Integer = 0
                Dim ClientID As Integer = 0
                Dim PostingCodeID As Integer = 0
                Dim CurrentPostingCode As CaliberData.PostingCode = Nothing
                Dim DSPCS As DataSet = Nothing
                ' Sqls queues AR transaction updates; it is executed and replaced with an empty
                ' list after each new delinquency.
                Dim Sqls As New ArrayList
                ' One shared Statements object collects every statement into a single document,
                ' unless third-party printing gives each statement its own object.
                Dim Statements As New Statements
                Dim FullFilePath As String = ""
                ' Set for each new delinquency item and read later in the same group by the fee,
                ' statement and print steps. Those steps therefore use the value left by the most
                ' recent new item processed.
                Dim bIsSingleStep As Boolean = False
                ' Collects every positive template ID used by a new delinquency's letter, across
                ' the whole run.
                Dim SelectedTemplateIDS As New ArrayList
                ' The progress maximum is the number of groups; the bar steps once at the start of
                ' each group.
                EventFactory.Factory.RaiseSetPBMaximum(arDelinquencyUnits.Count)

                ' These three lists are recreated for each group. LetterActions holds "ready to
                ' send" actions and SentLetterActions holds the matching "sent" actions; both are
                ' saved only when print job items are built.
                Dim CurrentSentLetterAccounts As New ArrayList
                Dim LetterActions As New ArrayList
                Dim SentLetterActions As New ArrayList

                'pjarray... array of typed array
                mPJArray = New ArrayList
                ' mPJArray is a list of print job pages. mCurrentPJItems always points at the last
                ' page, so new items are appended there until that page reaches mMaxPJItemCount.
                mPJArray.Add(New List(Of PrintLetterJobItem))
                mCurrentPJItems = mPJArray.Item(mPJArray.Count - 1) 'new array or empty first array

                ' Interest is posted before any delinquency or fee, as one posting call for all
                ' checked groups.
                If bPostInterest Then
                    'do interest
                    Dim lInterestDataSet As New DataSet
                    ' Each value is copied into this table by column name, so these names must
                    ' match names in the interest source rows.
                    Dim lInterestDataTable As New DataTable("Interest")
                    lInterestDataTable.Columns.Add("AccountingBasis", GetType(Integer))
                    lInterestDataTable.Columns.Add("PostingCodeID", GetType(Integer))
                    lInterestDataTable.Columns.Add("Amount", GetType(Decimal))
                    lInterestDataTable.Columns.Add("AccountNumber", GetType(String))
                    lInterestDataTable.Columns.Add("ClientID", GetType(Integer))
                    lInterestDataTable.Columns.Add("Client", GetType(String))
                    lInterestDataTable.Columns.Add("PostingDate", GetType(Date))
                    lInterestDataTable.Columns.Add("TAcctID", GetType(Integer))
                    lInterestDataTable.Columns.Add("UnitAccountID", GetType(Integer))
                    lInterestDataTable.Columns.Add("Unit", GetType(String))
                    lInterestDataTable.Columns.Add("Group", GetType(String))
                    lInterestDataTable.Columns.Add("SourceARTransactionID", GetType(String))
                    lInterestDataTable.Columns.Add("ChargeDescription", GetType(String))
                    lInterestDataTable.Columns.Add("ChargeAmount", GetType(String))
                    lInterestDataTable.Columns.Add("ChargeDate", GetType(String))
                    lInterestDataTable.Columns.Add("LastInterestPostDate", GetType(String))
                    lInterestDataTable.Columns.Add("OpenBalance", GetType(String))
                    lInterestDataTable.Columns.Add("TAcctName", GetType(String))
                    lInterestDataTable.Columns.Add("CostCenterID", GetType(Integer))
                    lInterestDataTable.Columns.Add("IsCurrent", GetType(Boolean))

                    lInterestDataTable.Columns.Add("LastName1", GetType(String))
                    lInterestDataTable.Columns.Add("FirstName1", GetType(String))
                    lInterestDataTable.Columns.Add("DisplayName", GetType(String))
                    lInterestDataTable.Columns.Add("Address1", GetType(String))
                    lInterestDataTable.Columns.Add("LotNumber", GetType(String))

                    lInterestDataSet.Tables.Add(lInterestDataTable)

                    For Each DUI As DelinquencyUnitItems In arDelinquencyUnits 'assemble interest
                        ' Interest rows are taken only when the group, its interest item and that
                        ' item's own process flag are all checked.
                        If DUI.ProcessCBValue AndAlso DUI.InterestDelinquencyItem IsNot Nothing AndAlso DUI.InterestDelinquencyItem.ProcessCBValue Then

                            For Each lInterestItem As AlmeVo.ObjectDataRow In DUI.InterestDelinquencyItem.InterestDRS
                                Dim lNewRow = lInterestDataSet.Tables("Interest").NewRow

                                ' Copies every column of the new row by name from the source
                                ' interest row.
                                For lColx = 0 To lNewRow.Table.Columns.Count - 1
                                    lNewRow(lColx) = lInterestItem(lNewRow.Table.Columns(lColx).ColumnName)
                                Next
                                lInterestDataSet.Tables("Interest").Rows.Add(lNewRow)
                            Next
                        End If
                    Next
                    ' An empty interest table skips posting; a posting failure ends the run with
                    ' False before any delinquency is created.
                    If lInterestDataSet.Tables("Interest").Rows.Count > 0 Then
                        If Not PostInterestCharges(lInterestDataSet, PostingDate, "Delinquency Interest Process", Nothing, erMsg) Then Return False
                    End If
                End If

                ' One print batch for the whole run, stamped with the current time. Every queued
                ' letter is added to it as an item, and it is saved after the loop when it has
                ' items.
                Dim lDPB As New DelinquencyPrintBatch(Microsoft.VisualBasic.DateAndTime.Now)

                'Do new secondary articles and new actions and new process items
                For Each DUI As DelinquencyUnitItems In arDelinquencyUnits 'do posted new post delinquency items and and the process items after
                    CurrentSentLetterAccounts = New ArrayList
                    LetterActions = New ArrayList
                    SentLetterActions = New ArrayList

                    ' Maps ContactID to the statement PDF produced for that contact in this group,
                    ' so third-party collated letters can carry their statements.
                    Dim lHoaStatementFiles As New Dictionary(Of Integer, String)

                    Dim maxstage As ProcessAndMaxStageDisplayOrder = Nothing
                    ' Process and stage data are computed on demand when the group has none,
                    ' because the maxstage lookups below depend on them.
                    If DUI.ProcessAndStages.Count = 0 Then
                        DUI.RunProcessMaxStageProcess()
                    End If

                    ' DelinquencyPostedCount counts finished groups, so the text shows the 1-based
                    ' position of the current group.
                    EventFactory.Factory.RaiseSetMainStatusText("Processing items " & DelinquencyPostedCount + 1 & " of " & arDelinquencyUnits.Count)
                    EventFactory.Factory.RaiseStepPBValue()
                    ClientLoop = 1

                    ' Posting codes are reloaded only when the client changes, so consecutive
                    ' groups from one client reuse DSPCS. From here on ClientID equals
                    ' DUI.ClientID for the rest of the group.
                    If DUI.ClientID <> ClientID Then 'get pcs
                        DSPCS = New DataSet
                        ClientID = DUI.ClientID
                        Sql = "EXEC LoadPostingCodes " & xNullFunctions.iNull(ClientID)
                        If Not DT.SelectFill(Sql, "PCS", DSPCS, erMsg) Then Return False
                    End If

                    ' Accounts touched by new or existing delinquencies in this group are passed
                    ' to the statement printer.
                    Dim lPostedTAcctIDsThisGroup As New ArrayList
                    For Each DUnit As DelinquencyUnit In DUI.NewDelinquencyItems
                        ' maxstage is the process's entry in ProcessAndStages, found through the
                        ' matching index in ProcessIDs. If the process ID is not found, the
                        ' exception is swallowed and maxstage keeps its earlier value.
                        If DUI.ProcessAndStages.Count > 0 Then
                            Try
                                maxstage = DUI.ProcessAndStages.Item(DUI.ProcessIDs.IndexOf(DUnit.ProcessID))
                            Catch ex As Exception
                            End Try
                        End If

                        ' Only checked items create delinquency records.
                        If DUnit.ProcessCBValue Then
                            Try
                                If Not lPostedTAcctIDsThisGroup.Contains(DUnit.TAcctID) Then lPostedTAcctIDsThisGroup.Add(DUnit.TAcctID)
                            Catch ex As Exception

                            End Try
                            bIsSingleStep = xNullFunctions.bNull(DUnit.SingleStepProcess)
                            ' A new record starts with DelinquencyID 0 for this account and batch;
                            ' the ID read back after Save is what the actions and AR updates use.
                            Dim dl As New Delinquency.Delinquency(DUnit.TAcctID, BatchID)
                            dl.DelinquencyID = 0
                            dl.ClientID = DUI.ClientID
                            dl.Closed = False
                            dl.DelinquencyDate = DUnit.DelinquencyDate
                            dl.GroupID = DUnit.GroupID
                            dl.ProcessID = DUnit.ProcessID
                            dl.UnitAccountID = DUnit.UnitAccountID
                            dl.UnitID = DUnit.UnitID
                            ' Each new delinquency in the group carries the group's total fee
                            ' amount, not an amount of its own.
                            dl.FeeAmount = DUI.TotalFeeAmount
                            dl.AsOfDate = DelinquencyAsOfDate
                            ' Manual-only rules work as follows. A group not held by the current
                            ' owner is always manual, with the prior-owner reason. Otherwise the
                            ' stage's own manual flag decides, and when set it uses the
                            ' configuration reason. A ManualProcessOnly run then forces manual on
                            ' top of either case without changing the reason.
                            If Not DUI.IsCurrentOwner Then
                                dl.IsManualProcessOnly = True
                                dl.ManualProcessReason = GetPriorOwnerManualReasonID()
                            Else
                                dl.IsManualProcessOnly = DUnit.ManualStageOnly
                                If DUnit.ManualStageOnly Then
                                    dl.ManualProcessReason = GetSystemConfigurationManualReasonID()
                                End If
                            End If
                            ' Single-step delinquencies are saved already closed, and their
                            ' actions below are kept in memory but not saved.
                            If bIsSingleStep Then
                                dl.Closed = True
                            End If
                            If ManualProcessOnly Then
                                dl.IsManualProcessOnly = True
                            End If
                            ' Saved before its actions so that dl.DelinquencyID holds the new
                            ' record's ID for them and for the AR updates.
                            If Not dl.Save(erMsg) Then Return False
                            NewDelinquencyID = dl.DelinquencyID
                            DUI.PostedDelinquencyIDs.Add(dl.DelinquencyID)
                            DUI.PostedDelinquencies.Add(dl)

                            ' The Created action carries the unit's own SendLetterProperty, while
                            ' the stage action that follows uses the calculated letter decision.
                            Dim da As DelinquencyAction = New DelinquencyAction(dl.DelinquencyID, BatchID)
                            da.Action = "Created New '" & DUnit.ProcessName & "' process."
                            da.ActionDate = dl.DelinquencyDate
                            da.ActionType = DelinquencyActions.Created
                            da.SendLetter = DUnit.SendLetterProperty
                            da.SendToAllUnitAddressess1 = DUnit.SendToAllUnitAddressess1
                            da.CollateStatementsAndLetters1 = DUnit.CollateStatementsAndLetters1
                            da.MailingType = DUnit.MailingType
                            da.OverrideMailMatrix = DUnit.OverrideMailMatrix
                            da.SendStatement = DUnit.SendStatement
                            da.IncludeCoupon = DUnit.IncludeCoupon
                            da.StageID = DUnit.StageID
                            da.TemplateID = DUnit.TemplateID
                            dl.Actions.Add(da)
                            If Not bIsSingleStep Then
                                If Not da.Save(erMsg, DT) Then Return False
                            End If

                            da = New DelinquencyAction(dl.DelinquencyID, BatchID)
                            da.Action = "Advanced to Stage: " & DUnit.StageName
                            da.ActionDate = dl.DelinquencyDate
                            da.ActionType = DelinquencyActions.AdvancedStage
                            ' False whenever letters were suppressed by validation, even when the
                            ' stage would send one.
                            da.SendLetter = bOkToSendLetters AndAlso DUnit.CalculateSendLetter(maxstage.MaxDisplayOrder)
                            da.SendToAllUnitAddressess1 = DUnit.SendToAllUnitAddressess1
                            da.CollateStatementsAndLetters1 = DUnit.CollateStatementsAndLetters1
                            da.MailingType = DUnit.MailingType
                            da.OverrideMailMatrix = DUnit.OverrideMailMatrix
                            da.SendStatement = DUnit.SendStatement
                            da.IncludeCoupon = DUnit.IncludeCoupon
                            da.StageID = DUnit.StageID
                            da.TemplateID = DUnit.TemplateID
                            dl.Actions.Add(da)
                            If Not bIsSingleStep Then
                                If Not da.Save(erMsg, DT) Then Return False
                            End If


                            ' Each AR transaction of the unit is tied to the new delinquency and
                            ' flagged as having its late fee applied; single-step delinquencies
                            ' leave AR transactions untouched.
                            If Not bIsSingleStep AndAlso DUnit.ARTransactionList IsNot Nothing Then
                                For Each ARTransactionID As Integer In DUnit.ARTransactionList
                                    Sqls.Add("UPDATE ARTransactions SET DelinquencyID = " & xNullFunctions.iNull(dl.DelinquencyID) & ",LateFeeApplied = 1 " & " WHERE ARTransactionID = " & xNullFunctions.iNull(ARTransactionID))
                                Next
                            End If

                            ' A failed update is recorded in Errors and the run continues. erMsg
                            ' is cleared so the failure does not carry into later calls, and Sqls
                            ' starts empty for the next item.
                            If Not DT.ExecuteMultiple(Sqls, erMsg) Then
                                Errors.Add(erMsg)
                            End If
                            erMsg = ""
                            Sqls = New ArrayList

                            ' A letter is queued only when letters are allowed and the unit's
                            ' template is among the group's selected templates, and either the
                            ' stage calls for a letter or the run is manual. For example, a manual
                            ' run with the template selected queues the letter even when the stage
                            ' would not send one.
                            If bOkToSendLetters AndAlso
                                    (((DUnit.CalculateSendLetter(maxstage.MaxDisplayOrder) AndAlso DUI.TemplateIDS.Contains(DUnit.TemplateID)) Or
                                    (DUI.TemplateIDS.Contains(DUnit.TemplateID) AndAlso RunningManually))) Then

                                ' The pair of actions is built now but saved only when the print
                                ' job item is created, so a run that stops earlier leaves no
                                ' letter actions for this item.
                                Dim da1 As DelinquencyAction = CreateDelinquencyAction(dl.DelinquencyID, "Ready to send '" & DUnit.TemplateName & "' letter.", dl.DelinquencyDate, DelinquencyActions.LetterNeedsPrinting, True, DUnit.OverrideMailMatrix, DUnit.SendStatement, DUnit.SendToAllUnitAddressess1, DUnit.StageID, DUnit.TemplateID, DUnit.MailingType, BatchID, DUnit.CollateStatementsAndLetters1)
                                LetterActions.Add(da1)

                                Dim da2 As DelinquencyAction = CreateDelinquencyAction(dl.DelinquencyID, "Sent '" & DUnit.TemplateName & "' letter.", dl.DelinquencyDate, DelinquencyActions.LetterPrinted, True, DUnit.OverrideMailMatrix, DUnit.SendStatement, DUnit.SendToAllUnitAddressess1, DUnit.StageID, DUnit.TemplateID, DUnit.MailingType, BatchID, DUnit.CollateStatementsAndLetters1)
                                SentLetterActions.Add(da2)

                                ' Template IDs of 0 or less are not collected. A single-step
                                ' delinquency with a letter template is marked deleted once its
                                ' letter actions exist, and the result of that save is not
                                ' checked.
                                If DUnit.TemplateID > 0 Then
                                    SelectedTemplateIDS.Add(DUnit.TemplateID)

                                    If bIsSingleStep Then
                                        dl.IsDeleted = True
                                        dl.Save(erMsg)
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' Existing delinquencies are advanced to their next stage rather than created;
                    ' they set no single-step flag of their own.
                    For Each DXUnit As ExistingDelinquencyUnitItem In DUI.ExistingDelinquencyItems
                        If DUI.ProcessAndStages.Count > 0 Then
                            Try
                                maxstage = DUI.ProcessAndStages.Item(DUI.ProcessIDs.IndexOf(DXUnit.ProcessID))
                            Catch ex As Exception
                            End Try
                        End If

                        If DXUnit.ProcessCBValue Then
                            Dim lExistingTAcctID As Integer = 0
                            If Not lPostedTAcctIDsThisGroup.Contains(DXUnit.TAcctID) Then lPostedTAcctIDsThisGroup.Add(DXUnit.TAcctID)
                            ' The object is keyed by ExistingDelinquencyID with a TAcctID of 0 and
                            ' batch 0; only the date, closed and manual-only fields are set before
                            ' saving.
                            Dim dl As New Delinquency.Delinquency(lExistingTAcctID, 0)
                            dl.DelinquencyID = DXUnit.ExistingDelinquencyID
                            dl.DelinquencyDate = DXUnit.DelinquencyDate
                            dl.AsOfDate = DelinquencyAsOfDate
                            dl.Closed = False
                            ' Same manual-only rules as for new delinquencies, except that a
                            ' ManualProcessOnly run does not force manual on existing ones.
                            If Not DUI.IsCurrentOwner Then
                                dl.IsManualProcessOnly = True
                                dl.ManualProcessReason = GetPriorOwnerManualReasonID()
                                If Not dl.Save(erMsg) Then Return False
                            Else
                                If Not dl.IsManualProcessOnly Then
                                    dl.IsManualProcessOnly = DXUnit.ManualStageOnly
                                    If DXUnit.ManualStageOnly Then
                                        dl.ManualProcessReason = GetSystemConfigurationManualReasonID()
                                    End If
                                End If
                                If Not dl.Save(erMsg) Then Return False
                            End If

                            ' The stage action is dated with the statement date and inserted first
                            ' in Actions. dl.DelinquencyDate is then also set to the statement
                            ' date, so the letter and statement actions built from dl below use
                            ' that date too.
                            Dim da1 As New DelinquencyAction(DXUnit.ExistingDelinquencyID, BatchID)
                            da1.Action = "Advanced to Stage: " & DXUnit.StageName
                            da1.ActionDate = StatementDate
                            da1.ActionType = DelinquencyActions.AdvancedStage
                            da1.SendLetter = DXUnit.SendLetterProperty
                            da1.SendToAllUnitAddressess1 = DXUnit.SendToAllUnitAddressess1
                            da1.CollateStatementsAndLetters1 = DXUnit.CollateStatementsAndLetters1
                            da1.MailingType = DXUnit.MailingType
                            da1.OverrideMailMatrix = DXUnit.OverrideMailMatrix
                            da1.SendStatement = DXUnit.SendStatement
                            da1.IncludeCoupon = DXUnit.IncludeCoupon
                            da1.StageID = DXUnit.StageID1
                            da1.TemplateID = DXUnit.TemplateID
                            dl.Actions.Insert(0, da1)
                            dl.DelinquencyDate = StatementDate
                            If Not da1.Save(erMsg, DT) Then Return False
                            DUI.PostedDelinquencies.Add(dl)
                            DUI.PostedDelinquencyIDs.Add(DXUnit.ExistingDelinquencyID)
                            ' Unlike new items, a manual run does not force a letter for an
                            ' existing delinquency; the stage calculation must call for one.
                            If bOkToSendLetters AndAlso DXUnit.CalculateSendLetter(maxstage.MaxDisplayOrder) AndAlso DUI.TemplateIDS.Contains(DXUnit.TemplateID) Then

                                Dim da2 As DelinquencyAction = CreateDelinquencyAction(dl.DelinquencyID, "Ready to send '" & DXUnit.TemplateName & "' letter.", dl.DelinquencyDate, DelinquencyActions.LetterNeedsPrinting, True, DXUnit.OverrideMailMatrix, DXUnit.SendStatement, DXUnit.SendToAllUnitAddressess1, DXUnit.StageID1, DXUnit.TemplateID, DXUnit.MailingType, BatchID, DXUnit.CollateStatementsAndLetters1)
                                LetterActions.Add(da2)

                                Dim da3 As DelinquencyAction = CreateDelinquencyAction(dl.DelinquencyID, "Sent '" & DXUnit.TemplateName & "' letter.", dl.DelinquencyDate, DelinquencyActions.LetterPrinted, True, DXUnit.OverrideMailMatrix, DXUnit.SendStatement, DXUnit.SendToAllUnitAddressess1, DXUnit.StageID1, DXUnit.TemplateID, DXUnit.MailingType, BatchID, DXUnit.CollateStatementsAndLetters1)
                                SentLetterActions.Add(da3)
                            End If
                        End If
                    Next

                    ' Fees and statements are produced only when at least one delinquency was
                    ' created or advanced in this group.
                    If DUI.PostedDelinquencies.Count > 0 Then

                        'all post posted delinquency fees
                        For Each PDF As PostableDelinquencyFee In DUI.PostableDelinquencyFees
                            ' Each selected fee is posted once per group, and then a ChargeFee
                            ' action is saved on every posted delinquency. With two posted
                            ' delinquencies and one selected fee of 25, one fee posts and each
                            ' delinquency gets its own "Charged $25.00" action.
                            If PDF.Selected Then
                                Try
                                    ' A posting code loaded for another client is dropped so it is
                                    ' not reused for this group.
                                    If ((CurrentPostingCode Is Nothing) OrElse (CurrentPostingCode.ClientID <> DUI.ClientID)) Then CurrentPostingCode = Nothing
                                Catch

                                End Try
                                ' A new PostingCodeID loads the first matching row from the
                                ' client's posting codes. Exit Do makes the loop take only that
                                ' first row, and no match leaves CurrentPostingCode as Nothing.
                                If PDF.PostingCodeID <> PostingCodeID Then 'get pc distrib
                                    PostingCodeID = PDF.PostingCodeID
                                    CurrentPostingCode = Nothing
                                    Dim DRK() As DataRow = DSPCS.Tables("PCS").Select("PostingCodeID = " & xNullFunctions.iNull(PostingCodeID))
                                    Dim DRC As Integer = 0
                                    Do Until DRC >= DRK.Length
                                        Dim DRW As DataRow = DRK(DRC)
                                        CurrentPostingCode = New PostingCode(DRW)
                                        Exit Do
                                    Loop
                                End If

                                ' Covers the case where the ID matches the previous fee but the
                                ' code was dropped because the client changed: the code is looked
                                ' up again in the current client's table.
                                If CurrentPostingCode Is Nothing Then 'if posting code not connected to client
                                    PostingCodeID = PDF.PostingCodeID
                                    Dim DRK5() As DataRow = DSPCS.Tables("PCS").Select("PostingCodeID = " & xNullFunctions.iNull(PostingCodeID))
                                    Dim DRC5 As Integer = 0
                                    Do Until DRC5 >= DRK5.Length
                                        Dim DRW5 As DataRow = DRK5(DRC5)
                                        CurrentPostingCode = New PostingCode(DRW5)
                                        Exit Do
                                    Loop
                                End If
                                'do post
                                PDF.PostingDate = PostingDate
                                ' On failure, logging mode records the account in FailureLog and
                                ' Errors and skips this fee's charge actions; otherwise the run
                                ' ends with False.
                                If Not PostFee(CurrentPostingCode,
                                       GetClientARBasis(DUI.ClientID),
                                       PDF.FeeAmount,
                                       ClientID,
                                       PDF.PostingDate,
                                       PDF.TAcctID, DUI.UnitAccountID, PDF.CostCenterID,
                                       BatchID,
                                       DUI.GroupID,
                                       PDF.FeeTypeName,
                                       erMsg) Then
                                    If bLogFailures Then
                                        'Log Failure
                                        FailureLog &= "Failed to post fee to account: " & DUI.UnitAccountNumber & vbCrLf
                                        Errors.Add("Failed to post fee to account: " & DUI.UnitAccountNumber)
                                        Continue For
                                    Else
                                        Return False
                                    End If
                                End If

                                For Each DI As Delinquency.Delinquency In DUI.PostedDelinquencies
                                    ' Fee actions are skipped when the last new item processed was
                                    ' single-step.
                                    If Not bIsSingleStep Then
                                        Dim dla As New DelinquencyAction(DI.DelinquencyID, BatchID)
                                        dla.Action = "Charged " & FormatCurrency(PDF.FeeAmount, 2, , , , "$") & " " & PDF.FeeTypeName
                                        dla.ActionDate = StatementDate
                                        dla.FeeAmount = PDF.FeeAmount
                                        dla.ActionType = DelinquencyActions.ChargeFee
                                        If Not dla.Save(erMsg, DT) Then Return False
                                        DI.Actions.Add(dla)
                                    End If
                                Next
                            End If

                        Next

                        ' These become True when any statement delinquency in the group asks for a
                        ' coupon or a mail-matrix override, and then apply to the whole group's
                        ' statements.
                        Dim bSingleContainsCoupon As Boolean = False
                        Dim bOverrideMailMatrixOwner As Boolean = False
                        ' Only the posted delinquencies returned here get statement actions and
                        ' are passed to the statement printer.
                        Dim lHoaStatementDelinquencyIDs = DUI.StatementDelinquencyIDs(DUI.PostedDelinquencyIDs)
                        If DUI.SendStatement Then

                            'create the action but dont set as printed.
                            For Each DI As Delinquency.Delinquency In DUI.PostedDelinquencies
                                If lHoaStatementDelinquencyIDs.Contains(DI.DelinquencyID) Then
                                    Dim da As DelinquencyAction = New DelinquencyAction(DI.DelinquencyID, BatchID)
                                    da.Action = "Ready to send 'Account Statement'."
                                    da.ActionDate = DI.DelinquencyDate
                                    da.ActionType = DelinquencyActions.ReadyToSendStatement
                                    da.SendLetter = DI.SendLetter
                                    da.OverrideMailMatrix = DI.OverrideMailMatrix
                                    da.SendStatement = DI.SendStatement
                                    da.IncludeCoupon = DI.IncludeCoupon
                                    da.StatementBeginDate = StatementBeginDate
                                    da.UseLastZeroBalanceDate = UseLastZeroBalanceDate
                                    da.StatementDueDate = StatementDueDate
                                    da.StatementRunDate = StatementDate
                                    da.StageID = DI.CurrentStageID
                                    ' The negated template ID keeps statement actions from
                                    ' matching a positive letter template ID.
                                    da.TemplateID = -DI.TemplateID
                                    DI.Actions.Add(da)

                                    If Not bIsSingleStep Then
                                        If Not da.Save(erMsg, DT) Then Return False
                                    End If

                                    If DI.IncludeCoupon Then
                                        bSingleContainsCoupon = True
                                    End If
                                    If DI.OverrideMailMatrix Then
                                        bOverrideMailMatrixOwner = True
                                    End If
                                End If

                            Next

                            'GET CLIENT COUPON SETTING
                            Dim DSCS As New DataSet
                            ' For the coupon settings, the last returned row wins. When the late
                            ' days come back as 0, including when no row is returned, all three
                            ' values are replaced by the management defaults. For example, a row
                            ' with fee 10 and days 0 still uses the default fee, percentage and
                            ' day.
                            Sql = "EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(ClientID)
                            If Not DT.SelectFill(Sql, "CCS", DSCS, erMsg) Then Return False

                            Dim lLateFee As Decimal = 0D
                            Dim lLateFeePercentage As Decimal = 0D
                            Dim lLateDays As Integer = 0
                            For Each lCCS_DR As DataRow In DSCS.Tables("CCS").Rows
                                lLateFee = xNullFunctions.decNull(lCCS_DR("StatementLateFee"))
                                lLateFeePercentage = xNullFunctions.decNull(lCCS_DR("StatementLateFeePercentage"))
                                lLateDays = xNullFunctions.iNull(lCCS_DR("StatementLateDays"),
                                                                 0)
                            Next
                            If lLateDays = 0 Then
                                lLateFee = Globals.gMgmtCO.DefaultStatementFixedLateFee
                                lLateFeePercentage = Globals.gMgmtCO.DefaultStatementPercentageLateFee
                                lLateDays = Globals.gMgmtCO.DefaultStatementLateDay
                            End If

                            ' An empty account list is passed to the statement printer as Nothing.
                            If lPostedTAcctIDsThisGroup IsNot Nothing AndAlso lPostedTAcctIDsThisGroup.Count = 0 Then lPostedTAcctIDsThisGroup = Nothing

                            Dim bPrintLetters As Boolean = False
                            Dim bEmailInvoice As Boolean = False
                            Dim DSStatements As New DataSet
                            ' The error text of this load goes to Data_Message rather than erMsg,
                            ' and a failure ends the run with False.
                            Sql = "EXEC [GetStatementDetailsByTacct] " & xNullFunctions.iNull(DUI.UnitAccountID) & ", " & xNullFunctions.iNull(DUI.TAcctID)

                            If Not DT.SelectFill(Sql, "Data", DSStatements, Data_Message) Then Return False

                            'statement code
                            Dim bSendingAtLeastOneAddressSpecific As Boolean = False
                            For Each DI As Delinquency.Delinquency In DUI.PostedDelinquencies
                                For Each DA As DelinquencyAction In DI.Actions
                                    If DA.SendToAllUnitAddressess1 Then
                                        bSendingAtLeastOneAddressSpecific = True
                                        Exit For
                                    End If
                                Next
                                If bSendingAtLeastOneAddressSpecific Then Exit For
                            Next

                            ' Adds a statement row for each letter recipient whose mailing address
                            ' differs from every statement row for the same ContactID, cloning a
                            ' row for that contact and replacing its address. A recipient with no
                            ' statement row for its ContactID is not added, and one whose address
                            ' matches an existing row is skipped. A failed recipient load is
                            ' logged as a print error, and the statement rows stay as they were.
                            If bSendingAtLeastOneAddressSpecific AndAlso DSStatements.Tables("Data") IsNot Nothing Then
                                'create ds just for lotcontactIDs that we want to send to. and add them to DSStatements.
                                Dim dsDelinquency As New DataSet
                                Dim sqlDelinquency As String = "EXEC [GetAllDelinquencyLetterRecipients] " & xNullFunctions.iNull(DUI.UnitAccountID)
                                Dim dataMessageDelinquency = ""
                                If Not DT.SelectFill(sqlDelinquency, "AR", dsDelinquency, dataMessageDelinquency) Then

                                    Dim pe As New ErrorReporting.PrintErrors
                                    pe.LogPrintError(ObjectTypes.Delinquency, 0, ErrorReporting.Enums.PrintingErrors.UnableToCreateRecipient, dataMessageDelinquency, "", gUsr.RefID, DT)
                                Else
                                    If dsDelinquency.Tables("AR") IsNot Nothing Then
                                        For Each r As DataRow In dsDelinquency.Tables("AR").Rows
                                            Dim bIsAlreadyInList As Boolean = False
                                            Dim drToSet As DataRow = Nothing
                                            'does list already contain contactid.
                                            For Each r2 As DataRow In DSStatements.Tables("Data").Rows
                                                'dont use statement date after having contact list discrepancy issues
                                                If xNullFunctions.iNull(r("ContactID")) = xNullFunctions.iNull(r2("ContactID")) Then
                                                    ' The clone source is the first row for the contact,
                                                    ' even when a later row for it is the one matched by
                                                    ' address.
                                                    If drToSet Is Nothing Then drToSet = r2
                                                    If xNullFunctions.sNull(r("MailingAddress1")) = xNullFunctions.sNull(r2("r_Address1")) AndAlso
                                                xNullFunctions.sNull(r("MailingAddress2")) = xNullFunctions.sNull(r2("r_Address2")) AndAlso
                                                xNullFunctions.sNull(r("MailingUnitNumber")) = xNullFunctions.sNull(r2("r_UnitNumber")) AndAlso
                                                xNullFunctions.sNull(r("MailingCity")) = xNullFunctions.sNull(r2("r_City")) AndAlso
                                                xNullFunctions.sNull(r("MailingState")) = xNullFunctions.sNull(r2("r_State")) Then
                                                        bIsAlreadyInList = True
                                                        Exit For
                                                    End If
                                                End If
                                            Next

                                            If Not bIsAlreadyInList AndAlso drToSet IsNot Nothing Then
                                                Dim newRow As DataRow = DSStatements.Tables("Data").NewRow
                                                newRow.ItemArray = drToSet.ItemArray
                                                newRow("r_InCareOf") = xNullFunctions.sNull(r("InCareOf"))
                                                newRow("r_Address1") = xNullFunctions.sNull(r("MailingAddress1"))
                                                newRow("r_Address2") = xNullFunctions.sNull(r("MailingAddress2"))
                                                newRow("r_UnitNumber") = xNullFunctions.sNull(r("MailingUnitNumber"))
                                                newRow("r_City") = xNullFunctions.sNull(r("MailingCity"))
                                                newRow("r_State") = xNullFunctions.sNull(r("MailingState"))
                                                newRow("r_ZipCode") = xNullFunctions.sNull(r("MailingZip"))
                                                DSStatements.Tables("Data").Rows.Add(newRow)
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                            ' With no statement rows the user is told and the run continues; the
                            ' loop below then produces no statements for this group.
                            If DSStatements.Tables("Data").Rows.Count = 0 Then
                                'NO DATA!!!
                                MsgBox("There is no data from which to create statements, please ensure that each client has a payment posting code set to lockbox flag, and that a primary bank link is set at a bank account.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            End If

                            ' Delivery flags start from the delinquency-specific columns. With a
                            ' mail-matrix override, owner rows are sent by mail only and the other
                            ' rows keep their flags.
                            For Each Row As DataRow In DSStatements.Tables("Data").Rows
                                Row("MailStatement") = Row("DelMailStatement")
                                Row("Email") = Row("DelEmail")
                                If bOverrideMailMatrixOwner And xNullFunctions.bNull(Row("IsOwner")) Then
                                    'only send owner via mail
                                    Row("MailStatement") = True
                                    Row("Email") = False
                                End If
                                ' Rows with neither mail nor email are skipped.
                                If xNullFunctions.bNull(Row("MailStatement")) Or xNullFunctions.bNull(Row("Email")) Then
                                    Dim rAddress1 As String = ""
                                    Dim rAddress2 As String = ""
                                    ' The recipient address is built as in-care-of, street with "
                                    ' # " and unit, an optional second line, then city, state and
                                    ' zip. For InCareOf "", Address1 "12 Oak", UnitNumber "4",
                                    ' Address2 "", City "Springfield", State "IL" and ZipCode
                                    ' "62701" it gives "12 Oak # 4", a line break, and
                                    ' "Springfield, IL 62701".
                                    rAddress1 = IIf(xNullFunctions.sNull(Row("r_InCareOf"), 0) = "", "", xNullFunctions.sNull(Row("r_InCareOf"), 0) & vbCrLf) &
                                            xNullFunctions.sNull(Row("r_Address1"), 0) & IIf(xNullFunctions.sNull(Row("r_UnitNumber"), 0) = "", "", " # " & xNullFunctions.sNull(Row("r_UnitNumber"), 0)) & vbCrLf &
                                            IIf(xNullFunctions.sNull(Row("r_Address2"), 0) = "", "", xNullFunctions.sNull(Row("r_Address2"), 0) & vbCrLf) &
                                            xNullFunctions.sNull(Row("r_City"), 0) & IIf(xNullFunctions.sNull(Row("r_City"), 0) = "", "", ", ") & xNullFunctions.sNull(Row("r_State"), 0) & " " & xNullFunctions.sNull(Row("r_ZipCode"), 0)

                                    ' The unit address is built the same way from the u_ columns,
                                    ' without an in-care-of line.
                                    rAddress2 = xNullFunctions.sNull(Row("u_Address1"), 0) & IIf(xNullFunctions.sNull(Row("u_UnitNumber"), 0) = "", "", " # " & xNullFunctions.sNull(Row("u_UnitNumber"), 0)) & vbCrLf &
                                            IIf(xNullFunctions.sNull(Row("u_Address2"), 0) = "", "", xNullFunctions.sNull(Row("u_Address2"), 0) & vbCrLf) &
                                            xNullFunctions.sNull(Row("u_City"), 0) & IIf(xNullFunctions.sNull(Row("u_City"), 0) = "", "", ", ") & xNullFunctions.sNull(Row("u_State"), 0) & " " & xNullFunctions.sNull(Row("u_ZipCode"), 0)

                                    ' Both flags are reset before each statement call and read
                                    ' after it to decide which statement actions to record.
                                    bPrintLetters = False
                                    bEmailInvoice = False

                                    ' Shared mode passes the run's Statements object and the
                                    ' current combined path. Third-party mode gives each statement
                                    ' a fresh object and an empty path, so each statement produces
                                    ' its own file.
                                    Dim statementsForPrintStatement = Statements
                                    Dim fullFilePathForPrintStatement = FullFilePath
                                    If lUsesThirdPartyPrint Then
                                        'each statement gets its own file
                                        statementsForPrintStatement = New Statements
                                        fullFilePathForPrintStatement = ""
                                    End If
                                    Dim lStatementDataSet As DataSet

                                    Try
                                        ' An exception thrown while producing the statement for
                                        ' one row is added to Errors, and the loop moves on to the
                                        ' next row.
                                        Dim bPrinted As Boolean = statementsForPrintStatement.PrintIndividualStatement(DUI.ClientCode,
                                                                                            StatementBeginDate,
                                                                                            StatementDate,
                                                                                            StatementDueDate,
                                                                                            lLateDays,
                                                                                            ClientID,
                                                                                            DUI.UnitAccountID,
                                                                                            0,
                                                                                            bSingleContainsCoupon,
                                                                                            ClientLoop,
                                                                                            lLateFee,
                                                                                            lLateFeePercentage,
                                                                                            lHoaStatementDelinquencyIDs,
                                                                                            ObjectTypes.Delinquency,
                                                                                            fullFilePathForPrintStatement,
                                                                                            Errors,
                                                                                            True,
                                                                                            False,
                                                                                            lPostedTAcctIDsThisGroup,
                                                                                        bEmailInvoice,
                                                                                        bPrintLetters,
                                                                                        False,
                                                                                        xNullFunctions.iNull(Row("ContactID")),
                                                                                        DUI.StatementNote,
                                                                        True,
                                                                        erMsg,
                                                                        False,
                                                                        False,
                                                                        0D,
                                                                        0D,
                                                                        False,
                                                                        xNullFunctions.bNull(Row("MailStatement")),
                                                                        xNullFunctions.bNull(Row("Email")),
                                                                        "",
                                                                        rAddress1,
                                                                        rAddress2,
                                                                        True,
                                                                        True,
                                                                        lStatementDataSet,
                                                                        UseLastZeroBalanceDate)

                                        ' In shared mode the returned path is kept for the next
                                        ' statement and for opening the combined PDF after the
                                        ' loop.
                                        If Not lUsesThirdPartyPrint Then
                                            FullFilePath = fullFilePathForPrintStatement
                                        End If

                                        If bPrinted Then
                                            If bEmailInvoice Then
                                                If lUsesThirdPartyPrint Then
                                                    ' A third-party statement file is recorded only when
                                                    ' the PDF copy is finalized and the file exists. It
                                                    ' is keyed by ContactID, so a later row for the same
                                                    ' contact replaces the earlier file, and it is also
                                                    ' queued for submission.
                                                    If statementsForPrintStatement.FinalizePDFDocPdfCopy AndAlso
                                                            fullFilePathForPrintStatement <> "" AndAlso
                                                            File.Exists(fullFilePathForPrintStatement) Then
                                                        lHoaStatementFiles(xNullFunctions.iNull(Row("ContactID"))) = fullFilePathForPrintStatement
                                                        mHoaStatementSubmissions.Add(BuildStatementSubmission(Row, ClientID, DUI, fullFilePathForPrintStatement))
                                                    End If
                                                End If

                                                ' Statement actions are recorded only for the
                                                ' statement delinquencies, and are saved unless the
                                                ' last new item processed was single-step.
                                                For Each DI As Delinquency.Delinquency In DUI.PostedDelinquencies
                                                    If lHoaStatementDelinquencyIDs.Contains(DI.DelinquencyID) Then
                                                        Dim da As DelinquencyAction = New DelinquencyAction(DI.DelinquencyID, BatchID)
                                                        da.Action = "Printed 'Account Statement'."
                                                        da.ActionDate = DI.DelinquencyDate
                                                        da.ActionType = DelinquencyActions.PrintStatement
                                                        da.SendLetter = DI.SendLetter
                                                        da.OverrideMailMatrix = DI.OverrideMailMatrix
                                                        da.SendStatement = DI.SendStatement
                                                        da.IncludeCoupon = DI.IncludeCoupon
                                                        da.StatementBeginDate = StatementBeginDate
                                                        da.UseLastZeroBalanceDate = UseLastZeroBalanceDate
                                                        da.StatementDueDate = StatementDueDate
                                                        da.StatementRunDate = StatementDate
                                                        da.StageID = DI.CurrentStageID
                                                        da.TemplateID = -DI.TemplateID
                                                        DI.Actions.Add(da)

                                                        If Not bIsSingleStep Then
                                                            If Not da.Save(erMsg, DT) Then Return False
                                                        End If
                                                    End If
                                                Next
                                            End If
                                            If bPrintLetters Then
                                                For Each DI As Delinquency.Delinquency In DUI.PostedDelinquencies
                                                    If lHoaStatementDelinquencyIDs.Contains(DI.DelinquencyID) Then

                                                        Dim da As DelinquencyAction = New DelinquencyAction(DI.DelinquencyID, BatchID)
                                                        da.Action = "Emailed 'Account Statement'."
                                                        da.ActionDate = DI.DelinquencyDate
                                                        da.ActionType = DelinquencyActions.EmailStatement
                                                        da.SendLetter = DI.SendLetter
                                                        da.OverrideMailMatrix = DI.OverrideMailMatrix
                                                        da.SendStatement = DI.SendStatement
                                                        da.IncludeCoupon = DI.IncludeCoupon
                                                        da.StatementBeginDate = StatementBeginDate
                                                        da.StatementDueDate = StatementDueDate
                                                        da.StatementRunDate = StatementDate
                                                        da.StageID = DI.CurrentStageID
                                                        da.TemplateID = -DI.TemplateID
                                                        DI.Actions.Add(da)

                                                        If Not bIsSingleStep Then
                                                            If Not da.Save(erMsg, DT) Then Return False
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Catch ex As Exception
                                        Errors.Add(ex.Message)
                                    End Try
                                End If
                            Next
                        End If
                    End If

                    ' Templates already queued through a stage are removed from the group's
                    ' selected list, leaving only the extra selected templates for the loop below;
                    ' this changes DUI.TemplateIDS itself.
                    For Each DA As DelinquencyAction In LetterActions
                        If DUI.TemplateIDS.Contains(DA.TemplateID) Then DUI.TemplateIDS.Remove(DA.TemplateID)
                    Next


                    'create selected templateids not in list
                    For Each TemplateID As Integer In DUI.TemplateIDS
                        Dim Name As String = ""
                        Dim DTR() As DataRow = DSS.Tables("Templates").Select("TemplateID = " & xNullFunctions.iNull(TemplateID))
                        Dim i As Integer = 0
                        Do Until i >= DTR.Length
                            Name = sNull(DTR(i)("Name"))
                            i += 1
                        Loop
                        For Each DUnit As Delinquency.Delinquency In DUI.PostedDelinquencies
                            Dim daL As DelinquencyAction = Nothing

                            ' Letter settings are copied from the latest action that has a stage;
                            ' a delinquency with no such action gets no letter for this template.
                            If DUnit.Actions.Count > 0 Then
                                For daC = DUnit.Actions.Count - 1 To 0 Step -1
                                    If DUnit.Actions(daC).StageID <> 0 Then
                                        daL = DUnit.Actions(daC)
                                        Exit For
                                    End If
                                Next
                            End If

                            If daL IsNot Nothing Then

                                If bOkToSendLetters Then
                                    Dim da As DelinquencyAction = CreateDelinquencyAction(DUnit.DelinquencyID, "Ready to send '" & Name & "' letter.",
                                                                                          DUnit.DelinquencyDate, DelinquencyActions.LetterNeedsPrinting, True,
                                                                                          daL.OverrideMailMatrix, daL.SendStatement,
                                                                                          daL.SendToAllUnitAddressess1, daL.StageID, TemplateID, daL.MailingType, BatchID, daL.CollateStatementsAndLetters1)
                                    LetterActions.Add(da)

                                    Dim da2 As DelinquencyAction = CreateDelinquencyAction(DUnit.DelinquencyID, "Sent '" & Name & "' letter.",
                                                                                      DUnit.DelinquencyDate, DelinquencyActions.LetterPrinted, True,
                                                                                           daL.OverrideMailMatrix, daL.SendStatement,
                                                                                           daL.SendToAllUnitAddressess1, daL.StageID, TemplateID, daL.MailingType, BatchID, daL.CollateStatementsAndLetters1)
                                    SentLetterActions.Add(da2)
                                End If
                            End If
                        Next
                    Next

                    ' Keeps the first sent action for each template ID. For example, two
                    ' delinquencies both sending template 12 give one representative, so one print
                    ' job item is made per template per group.
                    Dim TemplateIDS As New ArrayList
                    For Each lda As DelinquencyAction In SentLetterActions
                        If Not TemplateIDS.Contains(lda.TemplateID) Then
                            TemplateIDS.Add(lda.TemplateID)
                            CurrentSentLetterAccounts.Add(lda)
                        End If
                    Next

                    Dim PrintCount As Integer = 0

                    'END OF DOING LETTER ACTIONS
                    'PJ BLOCK
                    If CurrentSentLetterAccounts.Count > 0 Then
                        ' For each representative with a positive template, every ready and sent
                        ' action with that template is saved here. The print job item is then
                        ' built from the representative, which is among the sent actions just
                        ' saved.
                        For Each da2 As DelinquencyAction In CurrentSentLetterAccounts
                            Dim currentdelinquencyids As New ArrayList
                            currentdelinquencyids.Add(da2.DelinquencyID)

                            If da2.TemplateID > 0 Then
                                PrintCount += 1

                                For Each da As DelinquencyAction In LetterActions
                                    If da.TemplateID = da2.TemplateID Then
                                        If Not currentdelinquencyids.Contains(da.DelinquencyID) Then currentdelinquencyids.Add(da.DelinquencyID)
                                        If Not da.Save(erMsg, DT) Then Return False
                                    End If
                                Next

                                For Each da As DelinquencyAction In SentLetterActions
                                    If da.TemplateID = da2.TemplateID Then
                                        If Not da.Save(erMsg, DT) Then Return False
                                    End If
                                Next

                                ' Both ActionID and JobID take the representative action's ID, and
                                ' the account and group details come from the group.
                                Dim PJI As New PrintLetterJobItem
                                PJI.JobItemType = ObjectTypes.Delinquency
                                PJI.ID = da2.DelinquencyID
                                PJI.ActionID = da2.DelinquencyActionID
                                PJI.TemplateID = da2.TemplateID
                                PJI.ClientID = DUI.ClientID
                                PJI.GroupID = DUI.GroupID
                                PJI.AsOfDate = da2.ActionDate
                                PJI.TAcctID = DUI.TAcctID
                                PJI.SendToAllAddressess = da2.SendToAllUnitAddressess1
                                PJI.CollateStatementsAndLetters = da2.CollateStatementsAndLetters1
                                PJI.AccountNumber = DUI.UnitAccountNumber
                                ' Statement PDFs are attached to the job item only for third-party
                                ' printing of collated stages, and only when this group produced
                                ' statement files.
                                If lUsesThirdPartyPrint AndAlso PJI.CollateStatementsAndLetters AndAlso lHoaStatementFiles.Count > 0 Then
                                    PJI.StatementPDFsByContactID = lHoaStatementFiles
                                End If
                                PJI.JobID = da2.DelinquencyActionID
                                PJI.MailingType = da2.MailingType
                                PJI.OverrideMailMatrix = da2.OverrideMailMatrix

                                ' When the current page is full a new page is started; with
                                ' mMaxPJItemCount of 50, the 51st item opens a second page.
                                If mCurrentPJItems.Count >= mMaxPJItemCount Then
                                    mPJArray.Add(New List(Of PrintLetterJobItem))
                                    mCurrentPJItems = mPJArray.Item(mPJArray.Count - 1)
                                End If

                                'add the letter to the array within the current batch
                                Dim lDPBPI As New DelinquencyBatchPrintItem
                                lDPBPI.AsOfDate = PJI.AsOfDate
                                lDPBPI.ClientID = PJI.ClientID
                                lDPBPI.DelinquencyActionID = PJI.ActionID
                                lDPBPI.DelinquencyID = PJI.ID
                                lDPBPI.GroupID = PJI.GroupID
                                lDPBPI.OverrideMailMatrix = PJI.OverrideMailMatrix
                                lDPBPI.SendToAllAddresses = PJI.SendToAllAddressess
                                lDPBPI.TAcctID = PJI.TAcctID
                                lDPBPI.TemplateID = PJI.TemplateID
                                lDPBPI.MailingType = PJI.MailingType
                                lDPB.Items.Add(lDPBPI)

                                'place in pj
                                mCurrentPJItems.Add(PJI)
                            End If
                        Next
                    End If

                    ' Counts each group, whether or not it posted anything.
                    DelinquencyPostedCount += 1

                    ' Super advance applies when the checkbox exists and is checked and the group
                    ' has the option. The stored most-advanced stage is replaced by the calculated
                    ' one when the procedure returns a positive ID. One command per posted
                    ' delinquency is queued, to run after cleanup.
                    Dim bSuperAdvance As Boolean = False
                    If DUI.SuperAdvanceCheckbox IsNot Nothing Then bSuperAdvance = DUI.SuperAdvanceCheckbox.Checked
                    If bSuperAdvance And DUI.SuperAdvanceOption Then
                        Dim mostAdvancedDelStageID As Integer = DUI.MostAdvancedDelStageID
                        Dim calculatedMostAdvancedDelStageID As Integer = 0
                        Sql = "EXEC [GetCurrentMostAdvancedDelStageID] " & xNullFunctions.iNull(DUI.UnitAccountID) & "," & xNullFunctions.iNull(DUI.TAcctID)
                        DT.SelectScalarInteger(Sql, calculatedMostAdvancedDelStageID)
                        If calculatedMostAdvancedDelStageID > 0 Then
                            mostAdvancedDelStageID = calculatedMostAdvancedDelStageID
                        End If
                        For Each dl As Delinquency.Delinquency In DUI.PostedDelinquencies
                            SuperAdvanceSqls.Add("EXEC [SuperAdvanceDelinquency] " & xNullFunctions.iNull(mostAdvancedDelStageID) & "," & xNullFunctions.iNull(dl.DelinquencyID) & ", " & xNullFunctions.dNull(StatementDate) & "," & xNullFunctions.iNull(gUsr.RefID))
                        Next
                    End If
                Next

                ' The save result is not checked; a failure leaves erMsg set, but the run
                ' continues.
                If lDPB IsNot Nothing AndAlso lDPB.Items.Count > 0 Then
                    lDPB.Save(erMsg)
                End If

                ' Runs any AR updates still queued; a failure here ends the run with False after
                ' fees and actions are already saved.
                If Sqls.Count > 0 Then
                    If Not DT.ExecuteMultiple(Sqls, erMsg) Then Return False
                End If

                'start processing letter print batches
                If Statements.FinalizePDFDocPdfCopy Then System.Diagnostics.Process.Start(FullFilePath)
                ' A print job failure is shown to the user but does not fail the run.
                If Not PrintDelinquencyPrintJobs(lLetterResults, erMsg, True) Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                mHoaStatementSubmissions.Clear()

                'finally clean up single step delinquencies marked singlestep and noStages with no quarterly delinquencies, these will be spring cleaning deliquencies not necessary
                Sql = "EXEC [CleanUpSingleStepDelinquencies]"
                ' Cleanup runs on every run that gets this far, and its result is not checked.
                DT.ExecuteSQL(Sql, "", Nothing)
                ' Super-advance commands run last, after printing and cleanup; a failure returns
                ' False.
                If SuperAdvanceSqls.Count > 0 Then
                    If Not DT.ExecuteMultiple(SuperAdvanceSqls, erMsg) Then Return False
                End If
                ' The run is complete: the Finally block releases the lock taken at the start with
                ' RunCompleted set and BatchID recorded.
                lRunCompleted = True


            Catch ex As Exception
                ' Any unhandled exception ends the run with its message in erMsg; Finally still
                ' releases the lock with RunCompleted False.
                erMsg = ex.Message
                Return False
            Finally
                ' A lock taken at the start is released however the run ends, with RunCompleted
                ' telling a completed run from a failed one. Any error from the release is
                ' swallowed, so a release that fails still lets a completed run return True.
                If lLockedClientIDs IsNot Nothing Then
                    ' The release passes the same client table, the batch ID (0 if none was
                    ' created) and the completion flag.
                    Try
                        Dim lBatchEndResult = New DataSet()
                        Dim lBatchEndMessage = ""
                        Dim lEndParameterDTs As New Dictionary(Of String, DataTable)
                        lEndParameterDTs.Add("@ClientIDs", lLockedClientIDs)
                        Dim lEndParams = {
                            BuildParam(OleDbType.Integer, DT.GetUsr.RefID, "@UserID"),
                            BuildParam(OleDbType.Integer, lLockedBatchID, "@BatchID"),
                            BuildParam(OleDbType.Boolean, lRunCompleted, "@RunCompleted")
                        }
                        DT.ExecuteSPFillWithTableInputs(lEndParameterDTs, lEndParams, "SM_ReleaseDelinquencyRunLock", lBatchEndResult, lBatchEndMessage)
                    Catch ex As Exception
                    End Try
                End If
                'Event to set main status message
                EventFactory.Factory.RaiseSetPBMaximum(100)
                EventFactory.Factory.RaiseSetPBValue(0)
                EventFactory.Factory.RaiseSetMainStatusText("")
            End Try

            ' Reached only when the Try body completed normally, because every Return inside the
            ' Try leaves before this point.
            Return True
        End Using
    End Function

#End Region

End Class
