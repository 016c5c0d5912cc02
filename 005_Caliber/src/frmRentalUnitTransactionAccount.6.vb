' Starts a manual delinquency for one unit account, saves and restores this ledger form's view
' settings, totals open amounts by posting code, and selects a ledger row by transaction ID.
' AddNewDelinquency runs a chain of dialogs: charge selector, process selector, manual stage
' options, then date selection. Between dialogs it loads the process and client override tables
' into one DataSet, builds a single DelinquencyUnit with its fees, and passes it to
' DelinquencyProcessing. SaveSettings writes the artS settings object as JSON to a per-user file,
' and LoadSettings reads it back into the toolbar toggles. AddToPCBuckets and SelectItem use an
' ARTCollection position as the index into SourceDT rows and grid rows, so all three must stay in
' the same order.
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.parser
Imports DevExpress.XtraBars
Imports Alerts.Enums
Imports DevExpress.Utils
Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Grid
Imports Caliber.Common_Objects
Imports Delinquency
Imports EO.Pdf
Imports Newtonsoft.Json
Imports CDAcha
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Menu
Imports Architectural
Imports DevExpress.XtraPrinting
Imports ControlsLib
Imports Caliber.Local_Settings
Imports Caliber.Application_Settings
Imports BelteLin
Imports Caliber.Shared_Routines
Imports SharedObjects
Imports Integrations
Imports AlmeVo

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Any Cancel in the dialogs that follow the charge selector ends the method without posting. A
    ''' load error or a posting error is shown in a message box and also ends it. Nothing is written
    ''' until PostDelinquencies is called near the end.
    ''' </summary>
    Private Sub AddNewDelinquency(ByVal iClientID As Integer, ByVal iUnitAccountID As Integer, ByVal UnitAccountNumber As String, ByVal uCurUnit As Common_Objects.Unit, ByVal uaCurUnitAccount As Common_Objects.UnitAccount)
        Const ProcName As String = "AddNewDelinquency"
        ' The reflection lookup names this overload by its exact parameter types. The logged
        ' argument array follows the same order as the parameters.
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Integer), GetType(String), GetType(Common_Objects.Unit), GetType(Common_Objects.UnitAccount)}, Nothing), "Shared.Transaction Account Ledger", New Object() {iClientID, iUnitAccountID, UnitAccountNumber, uCurUnit, uaCurUnitAccount}, False)
        Dim stw = Stopwatch.StartNew
        Try
            Try
                Dim TransactionAccountID As Integer = 0
                ' The form's current transaction account is only the starting value for the charge
                ' selector. Everything after the selector uses the TAcctID and name that the
                ' selector returns.
                TransactionAccountID = mCurUnitTransactionAccount.TAcctID
                Dim sSQL As String = ""
                Dim charges As ArrayList
                Dim bManualOnly As Boolean = False

                Dim frmDCS As New frmDelinquencyChargeSelector(UnitAccountNumber, iUnitAccountID, iClientID, TransactionAccountID)
                If frmDCS.ShowDialog() = DialogResult.OK Then
                    ' The loop further down casts each entry of this list to
                    ' DelinquencyChargeItem.
                    charges = frmDCS.SelectedCharges
                    Dim TAcctID As Integer = frmDCS.SelectedTAcctID
                    Dim TAcctName As String = frmDCS.SelectedTAcctName

                    Dim frmDPS As New frmDelinquencyProcessSelector(iClientID)
                    If frmDPS.ShowDialog() = DialogResult.OK Then
                        Dim iProcessID As Integer = frmDPS.SelectedProcID
                        Dim DelinquencyDate As Date = frmDPS.DelinquencyDate
                        Dim dsDelinquencyProcess As New DataSet
                        Dim sError As String = ""
                        ' The process row is loaded into a table named "Process". The override
                        ' tables below are added to the same DataSet, so ClientDelinquencyProcess
                        ' receives all of them in one object.
                        If Not Globals.DT.SelectFill("EXEC [LoadDelinquencyProcess] " & xNullFunctions.iNull(iProcessID, 1, True), "Process", dsDelinquencyProcess, sError) Then

                            MsgBox("Error loading process: " & sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                        Dim dpProc As Common_Objects.DelinquencyProcess = Nothing
                        ' Only the first returned row becomes the process. Any extra rows are
                        ' ignored.
                        For Each dr As DataRow In dsDelinquencyProcess.Tables("Process").Rows
                            dpProc = New Common_Objects.DelinquencyProcess(dr)
                            Exit For
                        Next
                        sSQL = "EXEC [LoadClientDelinquencySettingsByClient] " & xNullFunctions.iNull(iClientID, 1, True)
                        Dim dsDelinquencyLinks As New DataSet
                        ' This call returns at least two result sets. They are renamed DPLinks and
                        ' DFTLinks so they can be found by name once they are merged into the
                        ' process DataSet.
                        If Not Globals.DT.SelectFillDataset(sSQL, "Links", dsDelinquencyLinks, sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        Else
                            dsDelinquencyLinks.Tables(0).TableName = "DPLinks"
                            dsDelinquencyLinks.Tables(1).TableName = "DFTLinks"
                            ' Copies are added because a DataTable that already belongs to
                            ' dsDelinquencyLinks cannot be added to a second DataSet. The copies
                            ' also survive the Dispose on the next lines.
                            dsDelinquencyProcess.Tables.Add(dsDelinquencyLinks.Tables(0).Copy)
                            dsDelinquencyProcess.Tables.Add(dsDelinquencyLinks.Tables(1).Copy)
                            dsDelinquencyLinks.Dispose()

                        End If


                        ' The next three loads add the tables ClientProcessOverrides,
                        ' ClientStageOverrides and ClientStageFeeOverrides. Each failure aborts
                        ' before anything is built or posted.
                        sSQL = "EXEC [LoadClientProcessOverride] " & xNullFunctions.iNull(iClientID, 1, True) & "," & xNullFunctions.iNull(iProcessID, 1, True)
                        If Not Globals.DT.SelectFill(sSQL, "ClientProcessOverrides", dsDelinquencyProcess, sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        sSQL = "EXEC [LoadClientDelinquencyOverrides] " & xNullFunctions.iNull(iClientID, 1, True)

                        If Not Globals.DT.SelectFill(sSQL, "ClientStageOverrides", dsDelinquencyProcess, sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        sSQL = "EXEC [LoadAllClientDelinquencyStageFeeOverrides] " & xNullFunctions.iNull(iClientID, 1, True)
                        If Not Globals.DT.SelectFill(sSQL, "ClientStageFeeOverrides", dsDelinquencyProcess, sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        ' This object supplies FeeOverrides, the fee cost-center settings and the
                        ' posting-code lookup used below.
                        Dim dpClientProc As New Common_Objects.ClientDelinquencyProcess(iClientID, dpProc, dsDelinquencyProcess)
                        Dim dlUnit As Delinquency.DelinquencyUnit = Nothing
                        Dim dui As New Delinquency.DelinquencyUnitItems(iClientID)
                        Dim dsStage As Common_Objects.DelinquencyStage = Nothing
                        Dim dsstageo As Common_Objects.DelinquencyStageOverride = Nothing

                        ' Only the first stage of the process is used. If the process has no
                        ' stages, dsStage stays Nothing, the fee-building block is skipped, and
                        ' dlUnit is never created.
                        If dpProc.Stages.Count > 0 Then
                            dsStage = dpProc.Stages(0)
                        End If
                        If Not dsStage Is Nothing Then
                            ' Fees to drop are collected first and removed after the loop, so
                            ' DelinquencyFees is not changed while it is being enumerated.
                            Dim arFeesToRemove As New ArrayList
                            For Each df As Common_Objects.DelinquencyFee In dsStage.DelinquencyFees
                                For Each dfo As Common_Objects.DelinquencyFeeOverride In dpClientProc.FeeOverrides
                                    ' Overrides are matched to fees by FeeID. An excluded fee is
                                    ' removed. An included one takes the override's Amount and
                                    ' PercentageAmount, and if several overrides match, the last
                                    ' one wins. These edits change the stage object held in
                                    ' dpProc.Stages.
                                    If dfo.FeeID = df.FeeID Then
                                        If Not dfo.Include Then
                                            arFeesToRemove.Add(df)
                                        Else
                                            df.Amount = dfo.Amount
                                            df.PercentageAmount = dfo.PercentageAmount
                                        End If
                                    End If
                                Next
                            Next
                            For Each f As Common_Objects.DelinquencyFee In arFeesToRemove
                                dsStage.DelinquencyFees.Remove(f)
                            Next
                            If Not dsstageo Is Nothing Then
                                dsStage.AssessFine = dsstageo.AssessFine
                                dsStage.IncludeCoupon = dsstageo.IncludeCoupon
                                dsStage.SendLetter = dsstageo.SendLetter
                                dsStage.SendStatement = dsstageo.SendStatement
                                dsStage.StatementNote = dsstageo.StatementNote
                                dsStage.StatementHold = dsstageo.StatementHold
                                dsStage.TemplateID = dsstageo.TemplateID
                                dsStage.ManualStage = dsstageo.ManualStage
                            End If
                            ' The options dialog receives the stage after overrides and may edit
                            ' it. Its returned stage replaces dsStage, and its ManualOnly flag is
                            ' passed on to PostDelinquencies.
                            Dim frmMDO As New frmManualDelinquencyOptions(dsStage, True, iClientID)
                            If frmMDO.ShowDialog = DialogResult.Cancel Then
                                Exit Sub
                            End If

                            dsStage = frmMDO.ManualDelinqStage
                            bManualOnly = frmMDO.ManualOnly
                            Dim templateID As Integer = dsStage.TemplateID
                            Dim templateName As String = dsStage.TemplateName
                            Dim SendLetter As Boolean = dsStage.SendLetter
                            Dim SendToAllUnitAddressess1 As Boolean = dsStage.SendToAllUnitAddressess
                            Dim OverrideMailMatrix As Boolean = dsStage.OverrideMailMatrix
                            Dim SendStatement As Boolean = dsStage.SendStatement
                            Dim IncludeCoupon As Boolean = dsStage.IncludeCoupon
                            Dim MailingType = dsStage.MailingType
                            dlUnit = New Delinquency.DelinquencyUnit
                            Dim arCostCenters As New ArrayList
                            ' This loop sums the balances of the selected charges, records their
                            ' AR transaction IDs, and keeps each distinct cost center once. For
                            ' example, balances 100 and 50, both in cost center 3, give
                            ' ChargesTotal 150 and arCostCenters {3}.
                            For Each dci As Delinquency.DelinquencyChargeItem In charges
                                dlUnit.ARTransactionList.Add(dci.ARTransactionID)
                                dlUnit.ChargesTotal += dci.Balance
                                If Not arCostCenters.Contains(dci.CostCenterID) Then
                                    arCostCenters.Add(dci.CostCenterID)
                                End If
                            Next

                            dlUnit.DelinquencyID = 0
                            dlUnit.ProcessID = dpProc.ProcessID
                            dlUnit.ProcessName = dpProc.ProcessName
                            dlUnit.SingleStepProcess = dpProc.SingleStepProcess
                            dlUnit.DelinquencyDate = DelinquencyDate
                            dlUnit.StageID = dsStage.StageID
                            dlUnit.ManualStageOnly = dsStage.ManualStage
                            dlUnit.StageDisplayOrder = dsStage.DisplayOrder
                            dlUnit.ProcessDisplayOrder = dsStage.ProcessDisplayOrder
                            dlUnit.StageName = dsStage.StageName
                            dlUnit.StageCode = dsStage.StageCode
                            dlUnit.TemplateID = templateID
                            dlUnit.TemplateName = templateName
                            dlUnit.SendLetterProperty = SendLetter
                            dlUnit.SendToAllUnitAddressess1 = SendToAllUnitAddressess1
                            dlUnit.CollateStatementsAndLetters1 = dsStage.CollateStatementsAndLetters
                            dlUnit.MailingType = MailingType
                            dlUnit.OverrideMailMatrix = OverrideMailMatrix
                            dlUnit.SendLetterOptional = dsStage.SendLetterOptional
                            dlUnit.SendStatement = SendStatement
                            dlUnit.SendStatementOptional = dsStage.SendStatementOptional
                            dlUnit.IncludeCoupon = IncludeCoupon
                            dlUnit.AccountNumber = uaCurUnitAccount.AccountNumber
                            dlUnit.UnitNumber = uCurUnit.UnitNumber
                            dlUnit.UnitID = uCurUnit.UnitID
                            dlUnit.GroupID = uCurUnit.GroupID
                            dlUnit.UnitAccountID = iUnitAccountID
                            dlUnit.TAcctID = TAcctID
                            dlUnit.TAcctName = TAcctName
                            ' The current-owner flag comes from the form's mCurUnitAccount, not
                            ' from the uaCurUnitAccount parameter.
                            dlUnit.IsCurrentOwner = mCurUnitAccount.IsCurrent
                            dlUnit.StatementNote = dsStage.StatementNote
                            ' The item container copies its identity fields from dlUnit. Client
                            ' name and code are looked up from the client ID.
                            dui.CombineFees = dpClientProc.DelinquencyProcess.CombineFees
                            dui.TAcctID = dlUnit.TAcctID
                            dui.TAcctName = dlUnit.TAcctName
                            dui.UnitAccountID = dlUnit.UnitAccountID
                            dui.GroupID = dlUnit.GroupID
                            dui.UnitAccountNumber = dlUnit.AccountNumber
                            dui.HomeownerName = dlUnit.HomeOwnerName
                            dui.Address = dlUnit.Address
                            dui.LotNumber = dlUnit.LotNumber
                            dui.LastName = dlUnit.LastName
                            dui.IsCurrentOwner = dlUnit.IsCurrentOwner
                            dui.ClientName = SharedObjects.Globals.GetClientNameFromID(dpClientProc.ClientID)
                            dui.ClientCode = SharedObjects.Globals.GetClientCodeFromID(dpClientProc.ClientID)
                            dui.UnitNumber = dlUnit.UnitNumber
                            ' Each fee of the stage becomes one postable fee, unless it duplicates
                            ' a fee that was already added.
                            For Each dfee As Common_Objects.DelinquencyFee In dsStage.DelinquencyFees
                                Dim multiCostCenter As Boolean = False
                                Dim iCostCenter As Integer = 0
                                ' This loop leaves iCostCenter at the last distinct cost center.
                                ' It sets multiCostCenter once a second value follows a positive
                                ' one. For example, {3, 5} gives 5 and True, and {3} gives 3 and
                                ' False. A first value of 0 never sets the flag.
                                For Each iCCID As Integer In arCostCenters
                                    If iCostCenter <> iCCID Then
                                        If iCostCenter > 0 Then
                                            multiCostCenter = True
                                        End If
                                        iCostCenter = iCCID
                                    End If
                                Next
                                ' With the Specific option, every fee goes to the configured cost
                                ' center. Otherwise the configured one is used only when the
                                ' charges span several cost centers and it is 0 or greater. In all
                                ' other cases the fee goes to the charges' own cost center.
                                If dpClientProc.FeeCostCenterOption = AlmeVo.Enums.DelinquencyFeeCostCenterOption.Specific Then
                                    iCostCenter = dpClientProc.FeeSpecifiedCostCenter
                                Else
                                    If multiCostCenter And dpClientProc.FeeSpecifiedCostCenter >= 0 Then
                                        iCostCenter = dpClientProc.FeeSpecifiedCostCenter
                                    End If
                                End If
                                Dim dfAmount As Decimal = dfee.Amount
                                ' With Percentage set, Amount is read as a percent of
                                ' ChargesTotal. For example, Amount 10 on a total of 150 gives 15.
                                If dfee.Percentage Then
                                    dfAmount = dfee.Amount / 100 * dlUnit.ChargesTotal
                                End If
                                ' A positive PercentageAmount replaces the result above. It is
                                ' applied to ChargesTotal and capped at Amount. For example, 10%
                                ' with Amount 25 gives 15 on a total of 150, while a total of 500
                                ' gives 50, which is capped to 25.
                                If dfee.PercentageAmount > 0 Then
                                    Dim PctAmt As Decimal = dlUnit.ChargesTotal * (dfee.PercentageAmount / 100)
                                    dfAmount = If(PctAmt > dfee.Amount, dfee.Amount, PctAmt)
                                End If
                                ' The posting code is chosen by fee type from the client process
                                ' configuration.
                                Dim lPostingCodeID As Integer = dpClientProc.GetPostingCodeIDByFeeType(dfee.FeeTypeID)
                                Dim dlFee As New Delinquency.PostableDelinquencyFee(lPostingCodeID, dfAmount, dfee.Description, dfee.FeeTypeID, dfee.FeeTypeName, DelinquencyDate, dlUnit.TAcctID, dpClientProc.DelinquencyProcessID, dsStage.StageID, dfee.OptionalItem, iCostCenter)
                                Dim addfee As Boolean = True
                                ' A fee is skipped when an already added fee has the same posting
                                ' code, fee type and amount. Two different fees that match on all
                                ' three post only once.
                                For Each pdf As Delinquency.PostableDelinquencyFee In dlUnit.GetDelinquencyFees
                                    If dlFee.PostingCodeID = pdf.PostingCodeID And dlFee.FeeTypeID = pdf.FeeTypeID And dlFee.FeeAmount = pdf.FeeAmount Then
                                        addfee = False
                                    End If
                                Next
                                If addfee Then
                                    dlUnit.AddDelinquencyFee(dlFee)
                                End If


                            Next
                        End If
                        ' All dates default to today. A statement asks for four dates, and fees
                        ' without a statement ask only for the fee posting date. Cancelling either
                        ' dialog ends the method without posting.
                        Dim statementDate As Date = Date.Today
                        Dim statementStartDate As Date = Date.Today
                        Dim asOfDate As Date = Date.Today
                        Dim postingFeeDate As Date = Date.Today
                        If dlUnit.SendStatement Then
                            Dim frmRDD As New frmRunDelinquencyDate(False, Nothing, "Statement Date", False)
                            If frmRDD.ShowDialog = DialogResult.Cancel Then
                                Exit Sub
                            Else
                                statementDate = frmRDD.StatementDueDate
                                statementStartDate = frmRDD.StatementStartDate
                                asOfDate = frmRDD.AsOfDate
                                postingFeeDate = frmRDD.FeePostingDate
                            End If
                        ElseIf dlUnit.GetDelinquencyFees.Count > 0 Then
                            Dim frmS As New SharedObjects.frmSelectDate("Select Posting Date for Fees")
                            If frmS.ShowDialog = DialogResult.Cancel Then
                                Exit Sub
                            Else
                                postingFeeDate = frmS.SelectedDate
                            End If
                        End If

                        Dim delProc As New DelinquencyProcessing(SharedObjects.Globals.gUsr)
                        Dim arDeliquncies As New ArrayList

                        ' Processing takes a list of item containers. Here that list holds one
                        ' container, and the container holds one delinquency unit.
                        dui.NewDelinquencyItems.Add(dlUnit)

                        arDeliquncies.Add(dui)

                        Dim arFeesAdded As New ArrayList
                        Dim iFeePosted As Integer = 0
                        If dlUnit IsNot Nothing Then
                            ' A template ID is recorded only when it is positive and not already
                            ' in the list.
                            If Not dui.TemplateIDS.Contains(dlUnit.TemplateID) AndAlso dlUnit.TemplateID > 0 Then
                                dui.TemplateIDS.Add(dlUnit.TemplateID)
                            End If
                        End If

                        Dim results As New List(Of Common_Objects.SendLetterResult)

                        ' On failure, a non-empty sError is shown. Otherwise the strings returned
                        ' in arFeesAdded are joined with line breaks and shown. On success nothing
                        ' is shown here.
                        If Not delProc.PostDelinquencies(arDeliquncies, 0, postingFeeDate, statementStartDate, asOfDate, statementDate, DelinquencyDate, arFeesAdded, iFeePosted, bManualOnly, True, "", False, False, results, sError, False, False) Then
                            If Not sError = "" Then
                                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            Else
                                For Each s As String In arFeesAdded
                                    sError &= s & vbNewLine
                                Next
                                If sError <> "" Then
                                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' The ledger is refreshed by re-running the selection handler. This line is
                    ' reached after posting, or when the process selector is cancelled. Every Exit
                    ' Sub above skips it.
                    dgTAccts_SelectionChanged(Me, System.EventArgs.Empty)

                End If
            Catch ex As Exception
                ' This handler reports any exception from the steps above and ends the method. The
                ' outer Fault-and-rethrow path therefore sees only what escapes this handler.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Integer), GetType(String), GetType(Common_Objects.Unit), GetType(Common_Objects.UnitAccount)}, Nothing), ex)
            Throw
        Finally
            ' Finally runs on every exit, including the Exit Sub paths, so each call logs its
            ' elapsed time.
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Integer), GetType(String), GetType(Common_Objects.Unit), GetType(Common_Objects.UnitAccount)}, Nothing), stw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub
    ''' <summary>
    ''' The toolbar toggle states and the window width, height and maximized flag are copied into
    ''' artS, which is created if LoadSettings never filled it. The result is written as JSON text
    ''' to artsettings.bin in the user settings folder. Width and Height are stored even when the
    ''' window is maximized.
    ''' </summary>
    Private Sub SaveSettings()
        Const ProcName As String = "SaveSettings"
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Shared.Transaction Account Ledger", False)
        Dim stw = Stopwatch.StartNew
        Try
            If artS Is Nothing Then
                artS = New ARTSettings
            End If
            ' FileMode.Create replaces any existing settings file, so each save rewrites the whole
            ' object.
            Dim LogOS As New FileStream(Globals.gUserSettingsPath & "artsettings.bin", FileMode.Create)
            Dim LogSW As New StreamWriter(LogOS)
            artS.ShowReversals = tsbShowReversals.Down
            artS.ShowNotationColumn = tsbNotationColumn.Down
            artS.FormWidth = Width
            artS.FormHeight = Height
            artS.Maximized = WindowState = FormWindowState.Maximized
            LogSW.Write(JsonConvert.SerializeObject(artS))
            ' The writer is flushed before the underlying stream is closed. Closing only the
            ' FileStream would not push the StreamWriter's buffered text to the file.
            LogSW.Flush()
            LogOS.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), stw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
    ''' <summary>
    ''' The file is read only when it exists. Any read or parse error is swallowed by the inner
    ''' handler, which leaves the toolbar defaults in place. Only the reversal toggle and the
    ''' notation column are applied here, not the stored window size.
    ''' </summary>
    Private Sub LoadSettings()
        Const ProcName As String = "LoadSettings"
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Shared.Transaction Account Ledger", False)
        Dim stw = Stopwatch.StartNew
        Try
            Dim LogIS As FileStream = Nothing
            If File.Exists(Globals.gUserSettingsPath & "artsettings.bin") Then
                Try
                    LogIS = New FileStream(Globals.gUserSettingsPath & "artsettings.bin", FileMode.Open)
                    Dim LogSR As New StreamReader(LogIS)
                    ' Text that deserializes to Nothing makes the next access throw, and the inner
                    ' handler catches it. artS then stays Nothing, and SaveSettings creates a new
                    ' object.
                    artS = JsonConvert.DeserializeObject(Of ARTSettings)(LogSR.ReadToEnd())
                    LogIS.Flush()
                    LogIS.Close()
                    ' Clearing the reference stops the inner handler from flushing and closing a
                    ' stream that is already closed, if a later line throws.
                    LogIS = Nothing
                    tsbShowReversals.Down = artS.ShowReversals
                    tsbNotationColumn.Down = artS.ShowNotationColumn
                    ' The column's visibility follows the toggle, and the caption names the action
                    ' the next click will perform.
                    colText.Visible = tsbNotationColumn.Down
                    If colText.Visible Then
                        tsbNotationColumn.Caption = "Hide Notation Column"
                    Else
                        tsbNotationColumn.Caption = "Show Notation Column"
                    End If
                Catch ex As Exception
                    If LogIS IsNot Nothing Then
                        LogIS.Flush()
                        LogIS.Close()
                    End If
                End Try

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), stw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Open amounts are added up per posting code into ListItems whose Value is the posting code ID
    ''' and whose Tag is the running total. For example, two transactions on posting code 7 with
    ''' open amounts 40 and 60 leave one item with Tag 100.
    ''' </summary>
    Public Sub AddToPCBuckets(ByRef pcBuckets As ArrayList, ByVal art As Common_Objects.ARTransaction)
        Const ProcName As String = "AddToPCBuckets"
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, New Type() {GetType(ArrayList).MakeByRefType(), GetType(Common_Objects.ARTransaction)}), "Shared.Transaction Account Ledger", New Object() {pcBuckets, art}, False)
        Dim stw = Stopwatch.StartNew
        Try
            Dim pc As CaliberData.PostingCode = art.PostingCode
            Dim li As Common_Objects.ListItem = Nothing
            ' The open amount is read from the SourceDT row at the same index as art in
            ' ARTCollection, so the table and the collection must be in the same order.
            Dim dblAmount As Decimal = CDec(xNullFunctions.decNull(SourceDT.Rows(ARTCollection.IndexOf(art))("Open Amount"), 0, True, Nothing))

            ' A linear search finds the first bucket whose Value equals the posting code ID.
            For Each pliFind As Common_Objects.ListItem In pcBuckets
                If pliFind.Value = pc.ID Then
                    li = pliFind
                    Exit For
                End If
            Next
            If li Is Nothing Then
                li = New Common_Objects.ListItem(pc.PostingCode, pc.ID)
                li.Tag = dblAmount
                pcBuckets.Add(li)
            Else
                ' Tag is an Object, so the stored total is converted with decNull before the new
                ' amount is added.
                li.Tag = xNullFunctions.decNull(li.Tag, 0, True, Nothing) + dblAmount
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, New Type() {GetType(ArrayList).MakeByRefType(), GetType(Common_Objects.ARTransaction)}), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, New Type() {GetType(ArrayList).MakeByRefType(), GetType(Common_Objects.ARTransaction)}), stw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub
    ''' <summary>
    ''' The first transaction with the given ID is found, and its position in ARTCollection is used
    ''' as the grid row to select. When no ID matches, nothing is selected, and nothing here clears
    ''' rows that were selected earlier.
    ''' </summary>
    Public Sub SelectItem(ByVal tid As Integer)
        Const ProcName As String = "SelectItem"
        LoggingService.MethodTimeLogger.Enter(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, New Type() {GetType(Integer)}), "Shared.Transaction Account Ledger", New Object() {tid}, False)
        Dim stw = Stopwatch.StartNew
        Try
            For Each i As Common_Objects.ARTransaction In ARTCollection
                If i.ID = tid Then
                    gvmain.SelectRow(ARTCollection.IndexOf(i))
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, New Type() {GetType(Integer)}), ex)
            Throw
        Finally
            stw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod(ProcName, New Type() {GetType(Integer)}), stw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
End Class
