' Creates a manual delinquency for one unit account through a chain of modal dialogs, and provides
' thread-marshalling helpers for the viewer's grids. AddNewDelinquency asks for charges and then a
' process. It loads the process and the client's settings and overrides into one DataSet, applies
' fee overrides to the process's first stage, and lets the user adjust that stage. It then builds
' the delinquency with its fees, posts it, opens the saved record in its own form and refreshes
' the viewer. The grid helpers re-invoke themselves on this control's thread when called from
' another thread, and the data-source setter also hides key columns and formats date and money
' columns of dgSimple. Each method wraps its body in the same timing logger calls: Enter at the
' start, Fault and rethrow on an exception, and Log with elapsed milliseconds in Finally.
Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Gathers everything needed for one new delinquency from dialogs and stored procedures, posts
    ''' it, and opens the result. Posting happens only near the end, so a cancelled dialog or failed
    ''' load before that point leaves nothing posted. The unit account number and id and the client
    ''' id drive the dialogs and queries, and uCurUnit supplies unit number, unit id and group id.
    ''' </summary>
    Private Sub AddNewDelinquency(iClientID As Integer, iUnitAccountID As Integer, UnitAccountNumber As String, gCurGroup As Common_Objects.Group, uCurUnit As Common_Objects.Unit, uaCurUnitAccount As Common_Objects.UnitAccount)
        Const sMethodName As String = "AddNewDelinquency"
        ' The parameter type array passed to GetMethod must match this signature exactly, because
        ' GetMethod returns Nothing when no overload matches; changing the parameters means
        ' updating this array and its copies in the Fault and Log calls.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Integer), GetType(String), GetType(Common_Objects.Group), GetType(Common_Objects.Unit), GetType(Common_Objects.UnitAccount)}, Nothing), "Toolboxes.Delinquency Viewer", New Object() {iClientID, iUnitAccountID, UnitAccountNumber, gCurGroup, uCurUnit, uaCurUnitAccount}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try shows any exception in a message box and does not rethrow. Exit Try
            ' anywhere below jumps past this inner block, and the outer Finally still logs the
            ' elapsed time.
            Try

                Dim sSQL As String = ""
                ' The charge selector comes first; its selected charges and T-account id are read
                ' only when it returns OK, and any other result ends the method without further
                ' prompts.
                Dim delCharge As New frmDelinquencyChargeSelector(UnitAccountNumber, iUnitAccountID, iClientID, 0)
                If delCharge.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim Charges As ArrayList = delCharge.SelectedCharges

                    Dim iTAcctID As Integer = delCharge.SelectedTAcctID

                    ' Process selection happens only after charges are chosen; the process id and
                    ' delinquency date it returns feed the later queries and the posted record.
                    Dim fProcessSelector As New frmDelinquencyProcessSelector(iClientID)
                    If fProcessSelector.ShowDialog() = Windows.Forms.DialogResult.OK Then

                        Dim iProcID As Integer = fProcessSelector.SelectedProcID
                        Dim dDelinquencyDate As Date = fProcessSelector.DelinquencyDate

                        Dim ds As New DataSet
                        Dim sErrMsg As String = ""

                        ' The process is loaded into table "Process" of ds; ds then collects every
                        ' table this method loads, and they are all handed together to the
                        ' ClientDelinquencyProcess constructor.
                        If Not LDT.SelectFill("EXEC [LoadDelinquencyProcess] " & AlmeVo.xNullFunctions.iNull(iProcID, 1, True), "Process", ds, sErrMsg) Then
                            MsgBox("Error loading process: " & sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                        Else
                            Dim dpProcess As Common_Objects.DelinquencyProcess = Nothing
                            ' Only the first returned row is used; the loop exits after building
                            ' one DelinquencyProcess from it.
                            For Each dr As DataRow In ds.Tables("Process").Rows
                                dpProcess = New Common_Objects.DelinquencyProcess(dr)
                                Exit For
                            Next


                            sSQL = "EXEC [LoadClientDelinquencySettingsByClient] " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True)
                            'Load the Client Process Links
                            Dim dsLinks As New DataSet
                            ' This procedure returns two result sets, which are renamed by
                            ' position to DPLinks and DFTLinks, so the order of the procedure's
                            ' result sets decides which table gets which name.
                            If LDT.SelectFillDataset(sSQL, "Links", dsLinks, sErrMsg) Then
                                dsLinks.Tables(0).TableName = "DPLinks"
                                dsLinks.Tables(1).TableName = "DFTLinks"

                                'Add the new entries too the current DataSet
                                ds.Tables.Add(dsLinks.Tables(0).Copy)
                                ' Copies are added because a DataTable that belongs to one DataSet
                                ' cannot be added to another; the originals go away with dsLinks
                                ' when it is disposed.
                                ds.Tables.Add(dsLinks.Tables(1).Copy)

                                'Get rid of the temporary DS.
                                dsLinks.Dispose()
                            Else
                                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                ' Exit Try leaves the inner Try block and skips the rest of the
                                ' flow; the same pattern ends the method after each failed load
                                ' below.
                                Exit Try
                            End If

                            ' The override query takes both the client id and the chosen process
                            ' id, separated by a comma in the EXEC argument list.
                            sSQL = "EXEC [LoadClientProcessOverride] " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iProcID, 1, True)
                            If Not LDT.SelectFill(sSQL, "ClientProcessOverrides", ds, sErrMsg) Then
                                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Try
                            End If

                            'Load the Overridden and Added Delinquency Items
                            sSQL = "EXEC [LoadClientDelinquencyOverrides] " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True)
                            If Not LDT.SelectFill(sSQL, "ClientStageOverrides", ds, sErrMsg) Then
                                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Try
                            End If

                            'Load the overriden fees
                            sSQL = "EXEC [LoadAllClientDelinquencyStageFeeOverrides] " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True)
                            If Not LDT.SelectFill(sSQL, "ClientStageFeeOverrides", ds, sErrMsg) Then
                                MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Try
                            End If

                            ' Built once ds holds Process, DPLinks, DFTLinks,
                            ' ClientProcessOverrides, ClientStageOverrides and
                            ' ClientStageFeeOverrides. Its FeeOverrides, fee cost-center settings
                            ' and posting-code lookup are used below.
                            Dim cdpProcess As New Common_Objects.ClientDelinquencyProcess(iClientID, dpProcess, ds)

                            'This is a manual stage - should only happen once. 
                            Dim dpuDelinquency As Delinquency.DelinquencyUnit = Nothing

                            'Here we begin to show our more dynamic side.
                            Dim duiDelinquencyItems As New Delinquency.DelinquencyUnitItems(iClientID)

                            Dim cdsStage As Common_Objects.DelinquencyStage = Nothing
                            Dim cdsoStageOverride As Common_Objects.DelinquencyStageOverride = Nothing

                            ' With no stages the user is told to check the setup, and the method
                            ' ends without posting.
                            If dpProcess.Stages.Count = 0 Then
                                MsgBox("There are no stages configured for this client and this process, please check your setup.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Else
                                If dpProcess.Stages.Count > 0 Then
                                    ' Only the first stage of the process is used for this manual
                                    ' delinquency.
                                    cdsStage = dpProcess.Stages.Item(0)
                                End If

                                If Not cdsStage Is Nothing Then
                                    'To make sure we use the correct fees, we want to remove any links that have been set to 'Removed'
                                    Dim feesToRemove As New ArrayList

                                    ' Each stage fee is compared with every client fee override by
                                    ' FeeID. An override with Include false marks the fee for
                                    ' removal; otherwise the override's Amount and
                                    ' PercentageAmount replace the fee's. For example, fee 12 with
                                    ' Amount 25 and an included override for fee 12 with Amount 30
                                    ' ends up at 30.
                                    For Each cdfFee As Common_Objects.DelinquencyFee In cdsStage.DelinquencyFees
                                        For Each cdfoStageFeeOverride As Common_Objects.DelinquencyFeeOverride In cdpProcess.FeeOverrides
                                            If cdfoStageFeeOverride.FeeID = cdfFee.FeeID Then
                                                If Not cdfoStageFeeOverride.Include Then
                                                    feesToRemove.Add(cdfFee)
                                                Else
                                                    cdfFee.Amount = cdfoStageFeeOverride.Amount
                                                    cdfFee.PercentageAmount = cdfoStageFeeOverride.PercentageAmount
                                                End If
                                            End If

                                        Next
                                    Next

                                    ' Removal is done in a second pass so the DelinquencyFees
                                    ' collection is not changed while the loop above enumerates
                                    ' it.
                                    For Each cdfFee As Common_Objects.DelinquencyFee In feesToRemove
                                        cdsStage.DelinquencyFees.Remove(cdfFee)
                                    Next

                                    If Not cdsoStageOverride Is Nothing Then
                                        'We need to set the information of the stage from the override as well as the client DP.
                                        cdsStage.AssessFine = cdsoStageOverride.AssessFine
                                        cdsStage.IncludeCoupon = cdsoStageOverride.IncludeCoupon
                                        cdsStage.SendLetter = cdsoStageOverride.SendLetter
                                        cdsStage.SendStatement = cdsoStageOverride.SendStatement
                                        cdsStage.StatementNote = cdsoStageOverride.StatementNote
                                        cdsStage.StatementHold = cdsoStageOverride.StatementHold
                                        cdsStage.TemplateID = cdsoStageOverride.TemplateID

                                    End If

                                    ' The options form receives the stage after the fee overrides
                                    ' are applied, so the user sees the adjusted fees. Only Cancel
                                    ' stops here; any other result takes the stage the form
                                    ' returns.
                                    Dim fOptions As New frmManualDelinquencyOptions(cdsStage, False, iClientID)

                                    If fOptions.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                        Exit Try
                                    Else
                                        ' Everything below reads from this returned stage, not
                                        ' from the one passed into the form.
                                        cdsStage = fOptions.ManualDelinqStage

                                        Dim iTemplateID As Integer = cdsStage.TemplateID
                                        Dim sTemplateName As String = cdsStage.TemplateName
                                        Dim bSendLetter As Boolean = cdsStage.SendLetter
                                        Dim bSendToAllAddress As Boolean = cdsStage.SendToAllUnitAddressess
                                        Dim bOverrideMatrix As Boolean = cdsStage.OverrideMailMatrix
                                        Dim bSendLetterOptional As Boolean = cdsStage.SendLetterOptional
                                        Dim bSendStatement As Boolean = cdsStage.SendStatement
                                        Dim bSendStatementOptional As Boolean = cdsStage.SendStatementOptional
                                        Dim bIncludeCoupon As Boolean = cdsStage.IncludeCoupon
                                        Dim dmtMailingStrategy As AlmeVo.Enums.DelinquencyMailingTypes = cdsStage.MailingType

                                        ' The new unit is built in memory with DelinquencyID 0;
                                        ' the saved id comes back later through iTDelqID from
                                        ' PostDelinquencies.
                                        dpuDelinquency = New Delinquency.DelinquencyUnit

                                        Dim cpPieces As New ArrayList

                                        ' Each selected charge adds its AR transaction id to the
                                        ' list and its Balance to ChargesTotal, and cpPieces
                                        ' gathers distinct cost-center ids in order of first
                                        ' appearance. For example, charges of 150 and 250, both in
                                        ' cost center 3, give ChargesTotal 400 and cpPieces {3}.
                                        For Each ci As Delinquency.DelinquencyChargeItem In Charges
                                            dpuDelinquency.ARTransactionList.Add(ci.ARTransactionID)
                                            dpuDelinquency.ChargesTotal += ci.Balance 'we have to use the delinquencybalance not the upto date balance
                                            If Not cpPieces.Contains(ci.CostCenterID) Then cpPieces.Add(ci.CostCenterID)
                                        Next
                                        dpuDelinquency.DelinquencyID = 0
                                        dpuDelinquency.ProcessID = dpProcess.ProcessID
                                        dpuDelinquency.ProcessName = dpProcess.ProcessName
                                        dpuDelinquency.SingleStepProcess = dpProcess.SingleStepProcess
                                        dpuDelinquency.DelinquencyDate = dDelinquencyDate
                                        dpuDelinquency.StageID = cdsStage.StageID
                                        dpuDelinquency.ManualStageOnly = cdsStage.ManualStage
                                        dpuDelinquency.StageDisplayOrder = cdsStage.DisplayOrder
                                        dpuDelinquency.ProcessDisplayOrder = cdsStage.ProcessDisplayOrder
                                        dpuDelinquency.StageName = cdsStage.StageName
                                        dpuDelinquency.StageCode = cdsStage.StageCode
                                        dpuDelinquency.TemplateID = iTemplateID
                                        dpuDelinquency.TemplateName = sTemplateName
                                        dpuDelinquency.SendLetterProperty = bSendLetter
                                        dpuDelinquency.SendToAllUnitAddressess1 = bSendToAllAddress
                                        dpuDelinquency.CollateStatementsAndLetters1 = cdsStage.CollateStatementsAndLetters
                                        dpuDelinquency.MailingType = dmtMailingStrategy

                                        dpuDelinquency.OverrideMailMatrix = bOverrideMatrix
                                        dpuDelinquency.SendLetterOptional = bSendLetterOptional
                                        dpuDelinquency.SendStatement = bSendStatement
                                        dpuDelinquency.SendStatementOptional = bSendStatementOptional
                                        dpuDelinquency.IncludeCoupon = bIncludeCoupon

                                        ' The account number and current-owner flag come from
                                        ' gCore's current unit account, while the unit details
                                        ' come from uCurUnit and the account id from
                                        ' iUnitAccountID.
                                        dpuDelinquency.AccountNumber = gCore.CurrentUnitAccount.AccountNumber
                                        dpuDelinquency.UnitNumber = uCurUnit.UnitNumber
                                        dpuDelinquency.UnitID = uCurUnit.UnitID
                                        dpuDelinquency.GroupID = uCurUnit.GroupID
                                        dpuDelinquency.UnitAccountID = iUnitAccountID
                                        dpuDelinquency.IsCurrentOwner = gCore.CurrentUnitAccount.IsCurrent
                                        dpuDelinquency.TAcctID = iTAcctID

                                        ' The items container carries the account and client
                                        ' identity for posting. Its values are copied from
                                        ' dpuDelinquency, so the assignments above must come
                                        ' first.
                                        duiDelinquencyItems.CombineFees = cdpProcess.DelinquencyProcess.CombineFees
                                        duiDelinquencyItems.UnitAccountID = dpuDelinquency.UnitAccountID
                                        duiDelinquencyItems.GroupID = dpuDelinquency.GroupID
                                        duiDelinquencyItems.TAcctID = dpuDelinquency.TAcctID
                                        duiDelinquencyItems.TAcctName = dpuDelinquency.TAcctName
                                        duiDelinquencyItems.UnitAccountNumber = dpuDelinquency.AccountNumber
                                        duiDelinquencyItems.HomeownerName = dpuDelinquency.HomeOwnerName
                                        duiDelinquencyItems.Address = dpuDelinquency.Address
                                        duiDelinquencyItems.LastName = dpuDelinquency.LastName
                                        duiDelinquencyItems.LotNumber = dpuDelinquency.LotNumber
                                        duiDelinquencyItems.IsCurrentOwner = dpuDelinquency.IsCurrentOwner
                                        ' Client name and code are looked up from the client id
                                        ' held by cdpProcess.
                                        duiDelinquencyItems.ClientName = SharedObjects.Globals.GetClientNameFromID(cdpProcess.ClientID)
                                        duiDelinquencyItems.ClientCode = SharedObjects.Globals.GetClientCodeFromID(cdpProcess.ClientID)
                                        duiDelinquencyItems.UnitNumber = dpuDelinquency.UnitNumber

                                        'Now add any fees that are part of the DP
                                        For Each dfDelinquencyFee As Common_Objects.DelinquencyFee In cdsStage.DelinquencyFees
                                            ' Fees are created only when the stage assesses a
                                            ' fine; otherwise the unit is posted with no fees.
                                            If cdsStage.AssessFine Then
                                                ' With Percentage set, Amount 25 and ChargesTotal
                                                ' 400, dBalance becomes 25 / 100 * 400 = 100;
                                                ' without it the fee is the flat 25.
                                                Dim dBalance As Decimal = dfDelinquencyFee.Amount
                                                If dfDelinquencyFee.Percentage Then
                                                    'Percentage isn't the percentage but the balance - so it shoudl be Percentage * (dfDelinquencyFee.Amount / 100)
                                                    dBalance = dfDelinquencyFee.Amount / 100 * dpuDelinquency.ChargesTotal
                                                End If

                                                'Rules for Percentage of Amount:
                                                '1) If selected percentage amount > 0
                                                '2) Calculate percentage given charges total from Percentage Amount (not to be confused with the "Percentage" checkbox)
                                                '3) If the calculated result is less than the flat "Amount", then the amount should be the calculated item
                                                '4) If the calucated result is greater than the flat "Amount", then the amount should be the flat "Amount"
                                                If dfDelinquencyFee.PercentageAmount > 0 Then
                                                    ' When PercentageAmount is above zero this replaces
                                                    ' whatever dBalance held, capped at the flat Amount.
                                                    ' PercentageAmount 5 on 400 gives 20, which is below
                                                    ' Amount 25, so the fee is 20; on 1000 it gives 50,
                                                    ' so the fee is 25.
                                                    Dim CostByPercentageAmt As Decimal = dpuDelinquency.ChargesTotal * (dfDelinquencyFee.PercentageAmount / 100)
                                                    dBalance = If(CostByPercentageAmt > dfDelinquencyFee.Amount, dfDelinquencyFee.Amount, CostByPercentageAmt)
                                                End If
                                                Dim bMultiCostCenter As Boolean = False
                                                Dim iCostCenter As Integer = 0
                                                ' After this loop iCostCenter is the last distinct
                                                ' id in cpPieces, and bMultiCostCenter is set only
                                                ' on a change away from a nonzero id. For example,
                                                ' {3, 7} gives 7 and True, {0, 5} gives 5 and False,
                                                ' and {4} gives 4 and False.
                                                For Each iCC As Integer In cpPieces
                                                    If iCostCenter <> iCC Then
                                                        If iCostCenter > 0 Then bMultiCostCenter = True
                                                        iCostCenter = iCC
                                                    End If
                                                Next iCC

                                                ' The process can force its specified cost center
                                                ' for every fee. Otherwise the specified one is used
                                                ' only when the charges spanned several cost centers
                                                ' and it is zero or more; in all other cases the
                                                ' cost center from the charges stays.
                                                If cdpProcess.FeeCostCenterOption = AlmeVo.Enums.DelinquencyFeeCostCenterOption.AlwaysUsePrimaty Then
                                                    iCostCenter = cdpProcess.FeeSpecifiedCostCenter
                                                ElseIf bMultiCostCenter And cdpProcess.FeeSpecifiedCostCenter >= 0 Then
                                                    iCostCenter = cdpProcess.FeeSpecifiedCostCenter
                                                End If

                                                ' The posting code depends only on the fee type, so
                                                ' two fees of the same type share a posting code.
                                                Dim iPostingCodeID As Integer = cdpProcess.GetPostingCodeIDByFeeType(dfDelinquencyFee.FeeTypeID)

                                                ' The fee object is dated today here; the posting
                                                ' date chosen later is passed separately to
                                                ' PostDelinquencies.
                                                Dim pdfFee As New Delinquency.PostableDelinquencyFee(iPostingCodeID, dBalance, dfDelinquencyFee.Description, dfDelinquencyFee.FeeTypeID, dfDelinquencyFee.FeeTypeName, Date.Today, dpuDelinquency.TAcctID, cdpProcess.DelinquencyProcessID, cdsStage.StageID, dfDelinquencyFee.OptionalItem, iCostCenter)
                                                'only add the fee Once
                                                Dim bAddFee As Boolean = True
                                                ' A fee that matches an existing one on posting
                                                ' code, fee type and amount is dropped. Two stage
                                                ' fees of the same type and amount therefore yield
                                                ' one fee, while the same type with different
                                                ' amounts yields both.
                                                For Each dfExistingFee As Delinquency.PostableDelinquencyFee In dpuDelinquency.GetDelinquencyFees
                                                    If pdfFee.PostingCodeID = dfExistingFee.PostingCodeID And pdfFee.FeeTypeID = dfExistingFee.FeeTypeID And pdfFee.FeeAmount = dfExistingFee.FeeAmount Then
                                                        bAddFee = False
                                                    End If
                                                Next dfExistingFee

                                                If bAddFee Then
                                                    dpuDelinquency.AddDelinquencyFee(pdfFee)
                                                End If
                                            End If
                                        Next
                                        '*************************************
                                        'END OF LOADING FEES
                                        '*************************************
                                    End If
                                End If

                                'Do we need to select the StatementDate ?
                                Dim dtStart As Date = Date.Today
                                ' All four dates default to today. When a statement is sent, the
                                ' user is asked for start, due, as-of and fee-posting dates.
                                ' Otherwise, if there are fees, only a posting date is asked for;
                                ' with neither, no dialog appears.
                                Dim dtDue As Date = Date.Today
                                Dim dtAsOfDate As Date = Date.Today
                                Dim dtFeePostingDate As Date = Date.Today
                                If dpuDelinquency.SendStatement Then
                                    Dim fstDate As New frmRunDelinquencyDate(False, Nothing, "Statement Date", False)
                                    ' Cancelling either date dialog ends the method before
                                    ' anything is posted.
                                    If fstDate.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                                        Exit Try
                                    Else
                                        dtDue = fstDate.StatementDueDate
                                        dtStart = fstDate.StatementStartDate
                                        dtAsOfDate = fstDate.AsOfDate
                                        dtFeePostingDate = fstDate.FeePostingDate
                                    End If
                                ElseIf dpuDelinquency.GetDelinquencyFees.Count > 0 Then
                                    Dim fSelectPostDate As New SharedObjects.frmSelectDate("Select Posting Date for Fees")
                                    If fSelectPostDate.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                                        Exit Try
                                    Else
                                        dtFeePostingDate = fSelectPostDate.SelectedDate
                                    End If
                                End If

                                'This Ends the 'Dynamic' addition.
                                Dim delProc As New DelinquencyProcessing(SharedObjects.Globals.gUsr) : Dim alDUITNewDel As New ArrayList : duiDelinquencyItems.NewDelinquencyItems.Add(dpuDelinquency) : alDUITNewDel.Add(duiDelinquencyItems)
                                ' The new unit is wrapped in the items container, which is the
                                ' single entry of the list passed to PostDelinquencies; iTDelqID
                                ' is read after the call to load the saved delinquency.
                                Dim iTDelqID As Integer = 0
                                Dim alErrors As New ArrayList
                                Dim alSendLetterResults As New List(Of Common_Objects.SendLetterResult)
                                If Not delProc.PostDelinquencies(alDUITNewDel, 0, dtFeePostingDate, dtStart, dtAsOfDate, dtDue, dDelinquencyDate, alErrors, iTDelqID, True, True, "", False, False, alSendLetterResults, sErrMsg, False, False) Then
                                    ' On failure, the returned message is shown if there is one;
                                    ' otherwise the collected error strings are joined, each
                                    ' followed by a new line.
                                    If sErrMsg = "" Then
                                        For Each sError As String In alErrors
                                            sErrMsg &= sError & vbNewLine
                                        Next
                                    End If
                                    MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Try
                                End If

                                ' The saved delinquency is reloaded by its id and client into
                                ' table "D" of the same ds, and only its first row becomes a
                                ' Delinquency object.
                                sSQL = "EXEC LoadDelinquency " & AlmeVo.xNullFunctions.iNull(iTDelqID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True)
                                If Not LDT.SelectFill(sSQL, "D", ds, sErrMsg) Then
                                    MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Try
                                End If
                                Dim newDel As Delinquency.Delinquency = Nothing

                                For Each dr As DataRow In ds.Tables("D").Rows
                                    newDel = New Delinquency.Delinquency(dr)
                                    Exit For
                                Next

                                ' The detail form is modal and takes its unit, group, client and
                                ' account id from gCore's current selections; the status bar is
                                ' cleared before it opens.
                                Dim fDelinquency As New frmDelinquency(newDel)
                                fDelinquency.Unit = gCore.CurrentUnit
                                fDelinquency.Group = gCore.CurrentGroup
                                fDelinquency.Client = gCore.CurrentClient
                                fDelinquency.UnitAccountID = gCore.CurrentUnitAccount.ID
                                Globals.fMain.StatusText = ""
                                Globals.fMain.StatusBarValue = 0
                                fDelinquency.ShowDialog()
                                ' The viewer is reloaded only after the detail form closes, so
                                ' changes made there show in the list.
                                LoadViewer(False, False, "")
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The message is shown and the exception is not rethrown, so callers never see
                ' failures from this flow.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            ' Reached only by exceptions that escape the inner handler; it records the fault and
            ' rethrows with the original stack.
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Integer), GetType(String), GetType(Common_Objects.Group), GetType(Common_Objects.Unit), GetType(Common_Objects.UnitAccount)}, Nothing), ex)
            Throw
        Finally
            ' Finally runs on every exit, including Exit Try and exceptions, so the elapsed time
            ' is logged each time.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Integer), GetType(String), GetType(Common_Objects.Group), GetType(Common_Objects.Unit), GetType(Common_Objects.UnitAccount)}, Nothing), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the grid unchanged. When called from a thread other than the one that owns dg, it
    ''' re-invokes itself through Me.Invoke on this control's thread, where InvokeRequired is false,
    ''' and hands back the Object that Invoke returns.
    ''' </summary>
    Private Function GetDG_ThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.GridControl
        Const sMethodName As String = "GetDG_ThreadSafe"
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl)}, Nothing), "Toolboxes.Delinquency Viewer", New Object() {dg}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                ' The marshalled call re-enters this same method, so its Enter and Log entries are
                ' written twice: once on the calling thread and once on the control's thread.
                Dim x As New GetDG_Delegate(AddressOf GetDG_ThreadSafe)
                Return Me.Invoke(x, New Object() {dg})
            Else
                Return dg
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl)}, Nothing), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Follows the same marshalling pattern as GetDG_ThreadSafe, returning the grid's Visible flag
    ''' read on its owning thread.
    ''' </summary>
    Private Function GetDGVisible_ThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl) As Boolean
        Const sMethodName As String = "GetDGVisible_ThreadSafe"
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl)}, Nothing), "Toolboxes.Delinquency Viewer", New Object() {dg}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim x As New GetDGVisible_Delegate(AddressOf GetDGVisible_ThreadSafe)
                Return Me.Invoke(x, New Object() {dg})
            Else
                Return dg.Visible
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl)}, Nothing), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Sets a grid's data source from any thread by re-invoking itself on this control's thread;
    ''' for dgSimple it then hides key and sort columns and sets display formats.
    ''' </summary>
    Private Sub SetDGDataSource_ThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal ds As DataTable)
        Const sMethodName As String = "SetDGDataSource_ThreadSafe"
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl), GetType(DataTable)}, Nothing), "Toolboxes.Delinquency Viewer", New Object() {dg, ds}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim x As New SetDGDatasource_Delegate(AddressOf SetDGDataSource_ThreadSafe)
                ' Me.Invoke is synchronous, so the caller waits until the data source is set and
                ' the columns are formatted.
                Me.Invoke(x, New Object() {dg, ds})
            Else
                dg.DataSource = ds
                ' Column setup applies only to dgSimple; other grids just receive the table.
                If dg Is dgSimple Then
                    ' ManualLoading stays true for the whole column pass and is set back to false
                    ' once the loop finishes.
                    dgSimple.ManualLoading = True
                    Dim arrHideColumns As New List(Of String)
                    ' Names are matched to FieldName with case-sensitive string equality, so each
                    ' entry must match the data column name exactly, as with the lowercase
                    ' "tacctid".
                    arrHideColumns.AddRange(New String() {"UnitAccountID", "DelinquencyID", "ClientID", "GroupID", "UnitID", "ProcessID", "IsDeleted", "VendorID", "tacctid", "StageID", "ManualReasonID", "LotNumberSort", "UnitNumberSort", "AddressSort"})
                    Dim arrDateColumns As New List(Of String)
                    arrDateColumns.AddRange(New String() {"Delinquency Date", "Last Payment Date", "Next Action Date"})
                    Dim arrMoneyColumns As New List(Of String)
                    arrMoneyColumns.AddRange(New String() {"Last Payment Amount", "Current Balance"})

                    ' Hidden columns are also kept out of the customization form, so users cannot
                    ' bring them back. Date columns use the "d" short-date format and money
                    ' columns use "c2", currency with two decimals, both under the current
                    ' culture.
                    For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvSimple.Columns
                        If arrHideColumns.Contains(col.FieldName) Then
                            col.Visible = False
                            col.OptionsColumn.ShowInCustomizationForm = False
                        ElseIf arrDateColumns.Contains(col.FieldName) Then
                            col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            col.DisplayFormat.FormatString = "d"
                        ElseIf arrMoneyColumns.Contains(col.FieldName) Then
                            col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            col.DisplayFormat.FormatString = "c2"
                        End If
                    Next

                    dgSimple.ManualLoading = False
                End If
            End If
            ' Return still runs the Finally block, so the elapsed time is logged on both the
            ' direct and the marshalled paths.
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl), GetType(DataTable)}, Nothing), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod(sMethodName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DevExpress.XtraGrid.GridControl), GetType(DataTable)}, Nothing), timer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

End Class
