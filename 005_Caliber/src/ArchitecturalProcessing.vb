' Moves an architectural request item through its configured process. It creates the item at its
' first usable stage, advances stages, and carries out the selected steps: completion logs, board
' approvals, fee postings, document sends, homeowner uploads and queued template letters. Work is
' recorded both as step actions grouped under a batch number from GetNextArcBatch and as item
' actions. Queued templates become print job items in the shared pjItems list. A print engine
' renders them on a background worker while a modal status form waits, and each rendered letter is
' then emailed, printed or both according to the delivery method in its RTF header. Steps with
' notify flags build HTML alerts for owners, board contacts and the management company, and fees
' are posted as AR transactions through a posting code resolved from the client's fee-type links.
Imports Caliber.Common_Objects
Imports System.ComponentModel
Imports CommonClasses
Imports AlmeVo
Imports Alerts
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Text
Imports DevExpress.XtraSpellChecker.Parser
Imports DevExpress.XtraRichEdit
Imports CaliberData
Imports CaliberPrinting
Imports SharedObjects
Imports EmailLibrary
Imports EmailLibrary.Classes
Imports LoggingService
Imports StaticObjects.Classes
Imports Enums = AlmeVo.Enums

''' <summary>
''' Holds state shared between the public entry points and the print pipeline: the job items, the
''' print engine, the background worker with its status form, and the client and group last set by
''' AdvanceArchitecturalStage. These fields are reassigned at the start of each print run, so one
''' run must finish before another starts on the same instance.
''' </summary>
Public Class ArchitecturalProcessing
    ''' <summary>
    ''' Job items read by the background worker's GenerateDocuments call. DoTemplates rebuilds this
    ''' list for a batch of templates, PrintThisArchitectural clears it and adds a single item, and
    ''' LetterPJItems lets callers read or replace it between runs.
    ''' </summary>
    Dim pjItems As New List(Of PrintLetterJobItem)

    ''' <summary>
    ''' Declared WithEvents, so assigning a new BackgroundWorker before each print run attaches the
    ''' DoWork and RunWorkerCompleted handlers at the bottom of the class to the new instance.
    ''' </summary>
    WithEvents bwPrepPrinting As BackgroundWorker
    ''' <summary>
    ''' Modal status form shown while the worker generates documents. The completed handler closes
    ''' it, which lets the waiting ShowDialog call return and the print method continue.
    ''' </summary>
    WithEvents fStatus As frmStatus
    ''' <summary>
    ''' Print engine created fresh for each print run. The worker fills its Documents collection,
    ''' and the calling method reads that collection only after the status form has closed.
    ''' </summary>
    Private pe As CaliberPrinting.PrintEngine
    ''' <summary>
    ''' Written on the worker thread from GenerateDocuments' result and read on the UI thread only
    ''' after the status dialog returns, which orders the write before the read.
    ''' </summary>
    Dim bPrintPrepSuccess As Boolean = False
    ''' <summary>
    ''' Printer dialog shared by the print methods. Its printer name before any prompt is kept as
    ''' the email printer, and the printer chosen after OK becomes the primary printer for the rest
    ''' of that run.
    ''' </summary>
    Private WithEvents pd As New PrintDialog
    ''' <summary>
    ''' Client and group passed to GetEmailParameters when letters are emailed. They are assigned in
    ''' AdvanceArchitecturalStage, so the print methods use whatever values that method last set on
    ''' this instance.
    ''' </summary>
    Private mClientID As Integer
    Private mGroupID As Integer
    ''' <summary>
    ''' Local folder for downloaded process documents. GetArcDocumentTempFile creates it when
    ''' missing, and otherwise deletes files older than an hour before picking a free name.
    ''' </summary>
    Private mArcDocDirectory As String = gUserSettingsPath & "Architectural\"
    ''' <summary>
    ''' The item reloaded from the database at the end of AddNewArchitectural; it stays Nothing
    ''' until a call reaches the reload step.
    ''' </summary>
    Private mNewArcItem As ArchitecturalItem
    ''' <summary>
    ''' Printer for document steps. When it is empty, the shell 'print' verb sends the file to the
    ''' default printer. Otherwise the 'printto' verb is used with this name passed as a quoted
    ''' argument.
    ''' </summary>
    Private mActivePrinter As String = ""
    ''' <summary>
    ''' When True, document steps open the file with its associated program instead of sending it to
    ''' a printer.
    ''' </summary>
    Private mOpenDocs As Boolean = False
    ' Contacts whose letter went to the printer in the last PrintLetter run (for address labels).
    Private mPrintedContactIDs As New List(Of Integer)

    ''' <summary>
    ''' DT is shared rather than per instance. Only the first construction builds it from these
    ''' arguments, and later instances reuse the existing connection whatever values they pass.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURL As String, ByVal cnType As Enums.ConnectionTypes)
        If DT Is Nothing Then
            DT = New CaliberData.Data(cnString, wsURL, cnType)
        End If
    End Sub

    ''' <summary>
    ''' Creates or re-registers an architectural item for a unit account at the first stage of the
    ''' chosen process that a client override does not exclude. It returns False when the user
    ''' cancels a dialog, a load or save fails, or an exception occurs, and it shows errors in
    ''' message boxes instead of returning them. With bExists False the full new-request flow runs:
    ''' step selection, step overrides, audit actions, step processing and letters. With bExists
    ''' True the item with userArcItemID is saved at the start stage and only the stage advance is
    ''' logged.
    ''' </summary>
    Public Function AddNewArchitectural(ByVal iClientID As Integer,
                                        ByVal iUnitAccountID As Integer,
                                        ByVal UnitAccountNumber As String,
                                        ByVal CurrentGroup As Common_Objects.Group,
                                        ByVal uCurUnit As Unit,
                                        ByVal CurUnitAccountID As Integer,
                                        ByVal userText As String,
                                        ByVal bExists As Boolean,
                                        ByVal userprocStartDate As Date,
                                        ByVal userArcItemID As Integer,
                                        ByVal requestTypeID As Integer) As Boolean

        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim sSQL As String
        Dim uap As ArchitecturalItem
        Dim batchid As Integer
        Dim fSelector As frmArchitecturalProcessSelector
        Dim ra As ArcClasses.ClientArchitectural
        Dim yesNo As Microsoft.VisualBasic.MsgBoxResult

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            sSQL = ""
            batchid = 0

            ' One batch number groups all step actions written by this call: the creation action,
            ' the stage advance, and the actions from ProcessStep and DoTemplates. It is drawn
            ' before the selector opens.
            Dim lParam(-1) As OleDb.OleDbParameter
            DT.ExecuteSPScalarInteger("[GetNextArcBatch]", lParam, batchid, "")

            ' For an existing item the selector is prefilled with the caller's text, start date
            ' and request type. From here on the selector's own values are used, and requestTypeID
            ' is overwritten with the user's final choice.
            If bExists Then
                fSelector = New frmArchitecturalProcessSelector(iClientID, userText, userprocStartDate, requestTypeID)
            Else
                fSelector = New frmArchitecturalProcessSelector(iClientID)
            End If
            ' Cancelling the selector returns False before anything has been saved.
            If fSelector.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return False

            Dim processID As Integer = fSelector.ProcessID
            Dim proc As DataRow = fSelector.ProcessDatarow
            Dim processStartDate As Date = fSelector.ProcessStartDate
            requestTypeID = fSelector.RequestTypeID

            ' The selector can return OK without a process row. The process object cannot be built
            ' without that row, so the method stops here.
            If proc Is Nothing Then
                MsgBox("An error has occurred, the process will be aborted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If

            Dim xErr As String = ""
            ' The client's architectural settings land in a table named 'Links' and feed
            ' ClientArchitectural. GetPostingCodeIDByFeeType reads the same procedure when it
            ' resolves a fee's posting code.
            sSQL = "EXEC [LoadClientArchitecturalSettingsByClient] " & xNullFunctions.iNull(iClientID, 1, True)
            Dim ds4 As New DataSet

            If DT.SelectFillDataset(sSQL, "Links", ds4, xErr) = False Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            ra = New ArcClasses.ClientArchitectural(iClientID, proc, ds4)
            ra.ArcProcess = New ArcClasses.ArchitecturalProcess(proc, 0, iClientID)

            ' Stages come from the process row when it has any. Otherwise they are loaded for this
            ' client and request type. A load failure is only shown, and processing continues with
            ' whatever stages exist.
            If ra.ArcProcess.Stages.Count = 0 Then
                If ra.ArcProcess.LoadStages(iClientID, requestTypeID, xErr) = False Then
                    MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            End If

            Dim ds3 As New DataSet
            ''arc override
            sSQL = "EXEC [LoadClientArchitecturalAppliesToTypes] " & xNullFunctions.iNull(iClientID, 1, True) & "," & xNullFunctions.iNull(ra.ArcProcess.ProcessID, 1, True)

            ' Three tables are filled into ds3 in turn, and a failure in any of them stops the
            ' method with the error shown. The stage overrides table is the one applied to the
            ' stages just below.
            If Not DT.SelectFill(sSQL, "ArcTypeOverrides", ds3, xErr) Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            sSQL = "EXEC [LoadArchitecturalClientSettings] " & xNullFunctions.iNull(iClientID, 1, True)
            If Not DT.SelectFill(sSQL, "ArchitecturalConfig", ds3, xErr) Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            sSQL = "EXEC [LoadClientArchitecturalOverrides] " & xNullFunctions.iNull(iClientID, 1, True)
            If Not DT.SelectFill(sSQL, "ArchitecturalOverrides", ds3, xErr) Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            ' Attaches the matching override row to each stage. If several rows share a StageID,
            ' each replaces the previous one, so the last row returned wins.
            For Each psStage As ArcClasses.ArchitecturalStage In ra.ArcProcess.Stages
                ''arc override
                For Each itsRow As DataRow In ds3.Tables("ArchitecturalOverrides").Select("StageID = " & xNullFunctions.iNull(psStage.StageID, 1, True))
                    Dim ao As New ArcClasses.ArchitecturalStageOverride(itsRow)
                    psStage.ArchitecturalOverride = ao
                Next
            Next

            ' Chooses the first stage that either has no override or has an override that is not
            ' excluded. If every stage is excluded, the loop ends with startStage at the last
            ' stage. With no stages at all it stays Nothing, and the later StageID access throws,
            ' which the outer catch shows and turns into False.
            Dim startStage As ArcClasses.ArchitecturalStage = Nothing
            For Each st As ArcClasses.ArchitecturalStage In ra.ArcProcess.Stages
                startStage = st
                If st.ArchitecturalOverride Is Nothing Then
                    Exit For
                Else
                    If st.ArchitecturalOverride.Excluded = False Then
                        Exit For
                    End If
                End If
            Next

            Dim bIsAccountingModule As Boolean = False
            ' Client 0 skips the lookup and leaves the flag False. The flag is handed to the
            ' step-actions dialog below.
            If iClientID > 0 Then
                bIsAccountingModule = CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, iClientID), Common_Objects.Client).MainModule = 1
            End If

            uap = New ArchitecturalItem
            If bExists Then
                ' Only an existing item gets the caller's ID before saving. A new item keeps its
                ' default ID until Save fills it, and that ID is then used for every note, step
                ' and action written below.
                uap.ID = userArcItemID
            End If
            uap.ClientID = iClientID

            uap.CurrentStageID = startStage.StageID

            uap.GroupID = CurrentGroup.ID

            ' Next action date = start date + the stage's day count. For example, day 1 plus 14
            ' days gives day 15. A stage override's NumberOfDays replaces this figure just below.
            uap.NextActionDate = processStartDate.AddDays(startStage.NumberOfDays)

            uap.ProcessID = ra.ArchitecturalProcessID
            uap.ProcessName = ra.ArcProcess.ProcessName

            uap.ProcessStartDate = processStartDate
            uap.StatusID = startStage.StatusID
            uap.UnitAccountID = CurUnitAccountID
            uap.UnitID = uCurUnit.UnitID

            uap.TAcctID = ra.ArcProcess.TAcctID

            uap.RequestTypeID = fSelector.RequestTypeID
            uap.RequestType = fSelector.RequestType

            uap.CurrentStageID = startStage.StageID

            ' When the start stage has an override, its day count replaces the stage's and is
            ' measured from the same start date. For example, an override of 7 days gives day 8
            ' instead of day 15.
            If startStage.ArchitecturalOverride IsNot Nothing Then
                uap.NextActionDate = uap.ProcessStartDate.AddDays(startStage.ArchitecturalOverride.NumberOfDays)
            End If

            ' The first save gives the item the ID that later notes, step overrides and actions
            ' refer to. Cancelling the step dialog afterwards marks this saved row deleted rather
            ' than leaving it unsaved.
            If uap.Save(xErr) = False Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            If Not bExists Then

                'this is a new process added to the unit's account

                Dim stepArray As New List(Of ArcClasses.ArcStep)

                ' Offers steps in order up to the first one owned by another party, which is left
                ' out because ResponsibleParty is not 0, or up to the first one that requires a
                ' prior step, which is included. For example, steps A(0), B(0, RequiresPrior),
                ' C(0) give A and B, while A(0), B(2) gives only A.
                For Each stp As ArcClasses.ArcStep In startStage.Steps

                    If stp.ResponsibleParty <> 0 Then Exit For

                    stepArray.Add(stp)

                    Dim stepType As Integer = stp.StepType

                    If stp.RequiresPrior = True Then
                        Exit For
                    End If

                Next

                ' The dialog may add steps with StepID 0, move steps into DeletedSteps, tick steps
                ' as Selected, and collect notes and a fee posting date. Everything below reads
                ' those results back from startStage and from the dialog.
                Dim fStepActions As New Architectural.frmArcActions(startStage, stepArray, False, bIsAccountingModule)

                ' Cancelling undoes the creation by marking the saved item deleted. The method
                ' returns False whether or not that save succeeds; only the message differs.
                If fStepActions.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    uap.IsDeleted = True
                    If uap.Save(xErr) = False Then
                        MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return False
                    Else
                        Return False
                    End If

                End If

                Dim feePostingDate As Date = fStepActions.FeePostingDate1

                ' Notes are saved after the item so that each can carry the item's ID as RefID. A
                ' failed note save is reported, but the remaining notes and the rest of the flow
                ' still run.
                uap.Notes = fStepActions.Notes

                If uap.Save(xErr) = False Then
                    MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                Else

                    For Each nt As CommonClasses.Note In uap.Notes
                        nt.RefID = uap.ID
                        If nt.Save(xErr, CInt(xNullFunctions.iNull(Me.mClientID, 0, True))) = False Then
                            MsgBox("Note failed to save: " & xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        End If
                    Next

                End If

                For Each stpRow As ArcClasses.ArcStep In startStage.Steps

                    ' Steps added in the dialog have StepID 0. They are stored with this item's ID
                    ' and the override flag, so they attach to this item rather than to the
                    ' process definition.
                    If stpRow.StepID = 0 Then
                        stpRow.ArcItemID = uap.ID
                        stpRow.ArcItemOverride = True

                        If stpRow.Save(0, xErr) = False Then
                            MsgBox(xErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Return False
                        End If

                    End If

                Next

                ' Steps the user removed are written through SaveOverride, tagged with this item's
                ' ID and the override flag in the same way as added steps. The first failure stops
                ' the method.
                For Each delStpRow As ArcClasses.ArcStep In startStage.DeletedSteps

                    delStpRow.ArcItemOverride = True
                    delStpRow.ArcItemID = uap.ID

                    If delStpRow.SaveOverride(xErr) = False Then
                        MsgBox(xErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Return False
                    End If

                Next

                ' Two audit trails are written: step actions (ArcStepAction, grouped by batch) and
                ' item actions (ArchitecturalAction). The step-action saves here do not check
                ' their result. A failed item-action save stops the method.
                Dim stad As New ArcClasses.ArcStepAction
                stad.BatchID = batchid
                stad.ArcID = uap.ID
                stad.StepType = Enums.ArcStepActions.CreatedProcess
                stad.ActionDate = processStartDate
                stad.StageID = startStage.StageID
                stad.StepText = "Created new Architectural Request of type '" & uap.RequestType & "'."

                stad.Save(xErr, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                Dim uaAction As New ArcClasses.ArchitecturalAction

                uaAction.Action = "Advanced to '" & startStage.StageName & "'"

                uaAction.ActionDate = processStartDate
                uaAction.ActionType = Enums.ArchitecturalActions.StageAdvanced
                uaAction.ArchitecturalID = uap.ID
                uaAction.StageID = startStage.StageID
                If uaAction.Save(xErr) = False Then
                    MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If

                Dim stepAction As New ArcClasses.ArcStepAction
                stepAction.BatchID = batchid
                stepAction.ArcID = uap.ID
                stepAction.StepType = Enums.ArcStepActions.AdvancedStage
                stepAction.ActionDate = processStartDate
                stepAction.StageID = startStage.StageID
                stepAction.StepText = "Advanced to '" & startStage.StageName & "'"

                stepAction.Save(xErr, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                ' ProcessStep appends template steps to arcTemplates. Letters are produced only
                ' after all selected steps have run and the user has agreed to print.
                Dim arcTemplates As New ArrayList
                Dim deadline1 As Date

                deadline1 = fStepActions.FeePostingDate1

                Dim actDate As Date = processStartDate

                ' Only steps ticked in the dialog are processed, in the stage's step order and
                ' dated at the process start date. The first failing step stops the method, with
                ' its message shown.
                For Each stepRow As ArcClasses.ArcStep In startStage.Steps

                    If stepRow.GridFriendlyObject.Selected = True Then

                        If Not ProcessStep(stepRow, uap, arcTemplates, actDate, deadline1, startStage, batchid, xErr) Then
                            MsgBox(xErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Return False
                        End If
                    End If

                Next

                ' With one queued template the prompt is singular; with 3 it reads 'There are 3
                ' letters...'. Declining leaves the 'Ready to send' step actions already saved by
                ' ProcessStep, but writes no letter actions and prints nothing.
                If arcTemplates.Count > 0 Then
                    yesNo = MsgBox("There " & IIf(arcTemplates.Count = 1, "is a letter to be printed, would you like to print it now?", "are " & arcTemplates.Count.ToString() & " letters to be printed, would you like to print them now?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Print?")
                    If yesNo = MsgBoxResult.Yes Then
                        DoTemplates(arcTemplates, uap, startStage, xErr, True, actDate, batchid)
                    End If

                End If

            Else

                'update the status of the work order

                Dim actionAction As ArcClasses.ArchitecturalAction

                ' An existing item skips step selection, overrides and step processing. Only the
                ' stage-advance item action and the matching step action are written, dated at the
                ' chosen start date.
                actionAction = New ArcClasses.ArchitecturalAction

                actionAction.Action = "Advanced to '" & startStage.StageName & "'"

                actionAction.ActionDate = processStartDate
                actionAction.ActionType = Enums.ArchitecturalActions.StageAdvanced
                actionAction.ArchitecturalID = uap.ID
                actionAction.StageID = startStage.StageID
                If actionAction.Save(xErr) = False Then
                    MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If

                Dim stepActionAct As ArcClasses.ArcStepAction
                stepActionAct = New ArcClasses.ArcStepAction
                stepActionAct.BatchID = batchid
                stepActionAct.ArcID = uap.ID
                stepActionAct.StepType = Enums.ArcStepActions.AdvancedStage
                stepActionAct.ActionDate = processStartDate
                stepActionAct.StageID = startStage.StageID
                stepActionAct.StepText = "Advanced to '" & startStage.StageName & "'"

                stepActionAct.Save(xErr, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

            End If

            Dim params As ArrayList
            Dim arcParam As OleDb.OleDbParameter

            params = New ArrayList

            ' The item is reloaded from LoadArchitecturalItem by its ID, so mNewArcItem and the
            ' opened form reflect the stored row rather than the object built above. Only the
            ' first returned row is used.
            arcParam = BuildParam.BuildParam(OleDb.OleDbType.Integer, uap.ID, "@ArchitecturalID", ParameterDirection.Input, 0)
            params.Add(arcParam)

            Dim p() As OleDb.OleDbParameter
            p = params.ToArray(GetType(OleDb.OleDbParameter))

            ds4 = New DataSet

            If DT.ExecuteSPFill("[LoadArchitecturalItem]", p, "AI", ds4, xErr) = False Then
                MsgBox(xErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            For Each itsRow2 As DataRow In ds4.Tables("AI").Rows
                mNewArcItem = New ArchitecturalItem(itsRow2)
                uap = mNewArcItem
                Exit For
            Next

            If Not bExists Then
                ' The detail form opens only for new requests. For an existing item the caller
                ' keeps its own view and can read NewlyLoadedArcItem instead.
                Dim fArc As New frmArchitectural(uap)
                fArc.Client = Globals.gCore.CurrentClient
                fArc.Unit = uCurUnit
                fArc.UnitAccountID = CurUnitAccountID
                fArc.Group = CurrentGroup
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0
                fArc.Show()
            End If

        Catch ex As Exception
            ' Any exception is shown and converted to False, so callers of this method never
            ' receive an exception from it.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Nothing until AddNewArchitectural reaches its reload step; after that, the most recently
    ''' reloaded item.
    ''' </summary>
    Public ReadOnly Property NewlyLoadedArcItem() As ArchitecturalItem
        Get
            Return mNewArcItem
        End Get
    End Property

    ''' <summary>
    ''' Advances an existing item to a stage. The user picks steps, notes are saved, added and
    ''' removed steps become item overrides, the advance is logged, and the selected steps run.
    ''' Votes may be revoked when the item moves back, letters may be printed, and PrimaryStatus is
    ''' updated. Failures set erMsg and return False. An exception also returns False but leaves
    ''' erMsg as it was.
    ''' </summary>
    Public Function AdvanceStage(ByVal arcProcess As ArcClasses.ArchitecturalProcess, ByVal stg As ArcClasses.ArchitecturalStage, ByVal arcitem As ArchitecturalItem, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim batchid As Integer
        Dim processDate As Date

        Dim arcTemplates As ArrayList
        Dim yesNo As Microsoft.VisualBasic.MsgBoxResult
        Dim feePostingDate As Date

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            If stg.Steps IsNot Nothing AndAlso stg.Steps.Count = 0 Then
                stg.Steps = Nothing
            End If

            ' Every action from this advance is dated at the current date and time rather than at
            ' a user-chosen date.
            processDate = Now

            Dim bInHOLD As Boolean = False

            Dim stepArray As New List(Of ArcClasses.ArcStep)

            ' Uses the same offering rule as AddNewArchitectural: stop before a step owned by
            ' another party, and stop after a step that requires a prior one.
            For Each stp As ArcClasses.ArcStep In stg.Steps

                If stp.ResponsibleParty <> 0 Then Exit For

                stepArray.Add(stp)

                Dim stepType As Integer = stp.StepType

                If stp.RequiresPrior = True Then
                    Exit For
                End If

            Next

            ' bInHOLD is never changed from False, so this call always passes False as the
            ' dialog's fourth argument, where AddNewArchitectural passes the accounting-module
            ' flag.
            Dim fStepActions As New Architectural.frmArcActions(stg, stepArray, False, bInHOLD)

            If fStepActions.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Return False
            Else

                ' Notes are added to the item and saved at once with its ID. The first failed note
                ' save returns before any batch number is drawn or any step is stored.
                For Each nt As CommonClasses.Note In fStepActions.Notes
                    arcitem.Notes.Add(nt)
                    nt.RefID = arcitem.ID
                    If nt.Save(erMsg, 0) = False Then
                        Return False
                    End If
                Next

                batchid = 0

                ' The batch number is drawn only after the dialog is accepted, so a cancelled
                ' advance does not consume one.
                Dim lParam(-1) As OleDb.OleDbParameter
                DT.ExecuteSPScalarInteger("[GetNextArcBatch]", lParam, batchid, "")

                feePostingDate = fStepActions.FeePostingDate1

                For Each stp As ArcClasses.ArcStep In stg.Steps

                    ' Steps added in the dialog (StepID 0) are saved as overrides of this item
                    ' before the advance is logged. Any failure returns False with the save's
                    ' message.
                    If stp.StepID = 0 Then
                        stp.ArcItemID = arcitem.ID
                        stp.ArcItemOverride = True

                        If stp.Save(0, erMsg) = False Then
                            Return False
                        End If

                    End If

                Next

                For Each delStp As ArcClasses.ArcStep In stg.DeletedSteps
                    delStp.ArcItemOverride = True
                    delStp.ArcItemID = arcitem.ID

                    If delStp.SaveOverride(erMsg) = False Then
                        Return False
                    End If
                Next

                ' The item action is checked and stops the advance on failure. The matching step
                ' action that follows is saved without checking its result.
                Dim newAA As New ArcClasses.ArchitecturalAction
                newAA.Action = "Advanced to '" & stg.StageName & "'"
                newAA.ActionDate = processDate
                newAA.ActionType = Enums.ArchitecturalActions.StageAdvanced
                newAA.ArchitecturalID = arcitem.ID
                newAA.StageID = stg.StageID
                If newAA.Save(erMsg) = False Then
                    Return False
                End If

                Dim stepAction As New ArcClasses.ArcStepAction
                stepAction.BatchID = batchid
                stepAction.ArcID = arcitem.ID
                stepAction.StepType = Enums.ArcStepActions.AdvancedStage
                stepAction.ActionDate = processDate
                stepAction.StageID = stg.StageID
                stepAction.StepText = "Advanced to '" & stg.StageName & "'"
                stepAction.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                arcTemplates = New ArrayList

                Dim deadline As Date
                deadline = fStepActions.FeePostingDate1

                ' Only steps ticked in the dialog run, in stage order, all with processDate and
                ' the dialog's fee posting date. Template steps are collected in arcTemplates for
                ' the print prompt below.
                For Each stepRow As ArcClasses.ArcStep In stg.Steps

                    If stepRow.GridFriendlyObject.Selected = True Then

                        If Not ProcessStep(stepRow, arcitem, arcTemplates, processDate, deadline, stg, batchid, erMsg) Then
                            Return False
                        End If

                    End If

                Next

                ' Votes(0) gives the stage where board votes were cast. If the target stage has a
                ' lower DisplayOrder than that stage, the item is moving back past it and
                ' RevokeVotes may clear the votes. For example, advancing to order 2 while the
                ' votes sit at order 4 triggers it; advancing to order 5 does not.
                If arcitem.Votes.Count > 0 Then
                    Dim canceledStage As ArcClasses.ArchitecturalStage = Nothing
                    For Each ars As Object In arcProcess.Stages
                        If ars.StageId = arcitem.Votes(0).StageID Then
                            canceledStage = ars
                            Exit For
                        End If
                    Next

                    If canceledStage IsNot Nothing AndAlso stg.DisplayOrder < canceledStage.DisplayOrder Then
                        If Not RevokeVotes(arcitem, processDate, batchid, canceledStage.StageID, erMsg) Then
                            Return False
                        End If
                    End If

                End If

                ' Letters are offered only after all steps have run. Printing goes through
                ' DoTemplates with the same batch and process date, so the letter actions join
                ' this advance's batch.
                If arcTemplates.Count > 0 Then
                    yesNo = MsgBox("There " & IIf(arcTemplates.Count = 1, "is a letter to be printed, would you like to print it now?", "are " & arcTemplates.Count.ToString() & " letters to be printed, would you like to print them now?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Print?")
                    If yesNo = MsgBoxResult.Yes Then
                        DoTemplates(arcTemplates, arcitem, stg, erMsg, True, processDate, batchid)
                    End If

                End If

                ' PrimaryStatus rule: -2 on an approval stage and -3 on a rejection stage. A plain
                ' stage resets -2 or -3 to -1 and leaves any other value alone. A stage flagged
                ' both ways is saved twice and ends at -3.
                If stg.ApprovalStage = False And stg.RejectionStage = False Then
                    If arcitem.PrimaryStatus = -3 Or arcitem.PrimaryStatus = -2 Then
                        arcitem.PrimaryStatus = -1
                        If arcitem.Save(erMsg) = False Then
                            Return False
                        End If
                    End If

                End If
                If stg.ApprovalStage Then
                    arcitem.PrimaryStatus = -2
                    If arcitem.Save(erMsg) = False Then
                        Return False
                    End If

                End If
                If stg.RejectionStage Then
                    arcitem.PrimaryStatus = -3
                    If arcitem.Save(erMsg) = False Then
                        Return False
                    End If

                End If

                ' The main form's status text and progress value are reset only on the accepted
                ' path; a cancelled dialog leaves them unchanged.
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs a caller-supplied list of steps outside a stage advance, using the caller's action
    ''' date, fee posting date, stage and batch. Only Selected steps run, and the first failure
    ''' stops the rest. Template steps are gathered and offered for printing at the end, as in the
    ''' advance methods.
    ''' </summary>
    Public Function ProcessSteps(ByVal stps As ArrayList, ByVal arc As ArchitecturalItem, ByVal actionDate As Date, feePostDate As Date, curStage As ArcClasses.ArchitecturalStage, batchID As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim arcTemplates As New ArrayList
        Dim yesNo As MsgBoxResult

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            For Each stp As ArcClasses.ArcStep In stps
                If stp.GridFriendlyObject.Selected = True Then
                    If Not ProcessStep(stp, arc, arcTemplates, actionDate, feePostDate, curStage, batchID, erMsg) Then
                        Return False
                    End If
                End If
            Next

            If arcTemplates.Count > 0 Then
                yesNo = MsgBox("There " & IIf(arcTemplates.Count = 1, "is a letter to be printed, would you like to print it now?", "are " & arcTemplates.Count.ToString() & " letters to be printed, would you like to print them now?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Print?")
                If yesNo = MsgBoxResult.Yes Then
                    DoTemplates(arcTemplates, arc, curStage, erMsg, True, actionDate, batchID)
                End If
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Carries out one step according to its StepType and then, if any notify flag is set, sends
    ''' alerts. The handled types are 5, 4, 2, 1, 3 and 0 as labelled in the cases below. Any other
    ''' type logs nothing but can still notify. Templates are only queued in arcTemplates for the
    ''' caller. The method returns False with erMsg set on a failed save or an exception.
    ''' </summary>
    Private Function ProcessStep(ByVal stp As ArcClasses.ArcStep, ByVal arc As ArchitecturalItem, ByRef arcTemplates As ArrayList, ByVal actDate As Date, feepostdate As Date, ByVal arcs As ArcClasses.ArchitecturalStage, ByVal batchID As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim stepText As String = ""

        Dim stepac As ArcClasses.ArcStepAction

        Dim fBoard As frmBoardApprovalOptions
        Dim fBoardResult As Windows.Forms.DialogResult
        Dim bIsLastApproval As Boolean

        Dim boardApp As ArcClasses.ArcBoardApproval

        Dim fHO As frmHODocuments
        Dim sDoc As String

        Dim hoDocument As CommonClasses.Document
        Dim fi As FileInfo

        Dim arcPDoc As ArcClasses.ArchitecturalDocument
        Dim oldExts As String

        Dim pjLetterItem As Common_Objects.PrintLetterJobItem
        Dim arrContacts As New ArrayList
        Dim ds As DataSet

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            ' The client name heads the alert subject and also appears in the HTML info block
            ' built further down.
            Dim clientName = SharedObjects.Globals.GetClientNameFromID(arc.ClientID)

            Dim notifySubject As String = clientName & " - Update on Architectural Request " & arc.ApplicationNumber
            ' stepac starts out with the fields shared by all cases. Cases that log more than one
            ' action replace it, so after the Select it holds the last action created, and that
            ' action's ID becomes the alert job item's ActionID.
            stepac = New ArcClasses.ArcStepAction
            stepac.BatchID = batchID
            stepac.ArcID = arc.ID
            stepac.StageID = stp.StageID
            stepac.StepID = stp.StepID
            stepac.ActionDate = actDate

            ' The alert text begins with today's short date, not with actDate, so a back-dated
            ' step still shows the day it was processed.
            stepText = Date.Now.ToShortDateString & " - " & "Completed " & stp.StepText & "."

            Select Case stp.StepType

                Case 5 'ar {Completed}
                    stepac.StepType = Enums.ArcStepActions.CompletedStep
                    stepac.StepText = "Completed '" & stp.StepText & "'."
                    If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                        Return False
                    End If
                Case 4
                    ' The loop bound is fixed on entry, one pass per missing approval. The flag is
                    ' False only when one more approval would reach ApprovalCount. For example,
                    ' with ApprovalCount 3 and ActualApprovals 1, the passes run for i = 1 and 2.
                    ' The first pass sees 2 ≠ 3 and passes True; after that approval the count is
                    ' 2, so the second pass sees 3 = 3 and passes False.
                    For i As Integer = stp.ActualApprovals To stp.ApprovalCount - 1
                        bIsLastApproval = True
                        If ((stp.ActualApprovals + 1) = stp.ApprovalCount) Then
                            bIsLastApproval = False
                        End If

                        ' The dialog is told whether the process step requires selecting a single
                        ' board, along with the flag worked out above.
                        fBoard = New frmBoardApprovalOptions(arc.ClientID, IIf(stp.BoardApprovalOption = Enums.ARC_BoardApprovalOptions.SelectOneBoard, True, False), bIsLastApproval)
                        fBoardResult = fBoard.ShowDialog
                        ' OK records one approval and leaves the loop. Retry records one approval
                        ' and moves on to ask for another. Any other result records nothing, and
                        ' the loop still moves to the next pass.
                        If fBoardResult = Windows.Forms.DialogResult.OK Or fBoardResult = Windows.Forms.DialogResult.Retry Then
                            boardApp = New ArcClasses.ArcBoardApproval
                            boardApp.ApprovalDate = Date.Today
                            boardApp.ArcItemID = arc.ID
                            boardApp.StageID = stp.StageID
                            boardApp.StepID = stp.StepID
                            boardApp.CContactID = fBoard.BoardID
                            If Not boardApp.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, erMsg) Then
                                Return False
                            Else
                                stepac = New ArcClasses.ArcStepAction
                                stepac.StepText = "Item was board approved by '" & fBoard.BoardName & "'"
                                stepac.BatchID = batchID
                                stepac.ArcID = arc.ID
                                stepac.StageID = stp.StageID
                                stepac.StepID = stp.StepID
                                stepac.StepType = Enums.ArcStepActions.BoardApproved
                                stepac.ActionDate = actDate
                                stepac.RefID = boardApp.ApprovalID
                                ' The in-memory count rises before the action is saved, so the
                                ' flag on the next pass reflects this approval even though the
                                ' loop bound does not change.
                                stp.ActualApprovals += 1

                                If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                                    Return False
                                End If
                                If fBoardResult = Windows.Forms.DialogResult.OK Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                Case 2 'fe {Step which requires a fee.  The type {other than dispositions/inspections} will be taken from the arc process step fee table}
                    stepac.StepType = Enums.ArcStepActions.AssessFeeStep
                    ' The amount is shown with two decimals and a '$' symbol, e.g. 25 becomes
                    ' '$25.00'. This 'ready to assess' action is written before the posting is
                    ' attempted.
                    stepac.StepText = "Ready to assess '" & stp.StepText & "' in the amount of: " & FormatCurrency(stp.FeeAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "."

                    If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                        Return False
                    End If

                    ' A posting failure is only shown. The step still counts as done, so
                    ' notifications below still go out and the method returns True.
                    If PostFeeStep(stp, actDate, arc.ClientID, arc.UnitAccountID, arc.GroupID, feepostdate, arc, arcs, batchID, erMsg) = False Then
                        MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If

                Case 1 'ed {Send documents}

                    stepac.StepType = Enums.ArcStepActions.ReadyToEmailDocument
                    stepac.StepText = "Ready to send:  '" & stp.DocumentName & "'"
                    If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                        Return False
                    End If

                    arcPDoc = New ArcClasses.ArchitecturalDocument
                    arcPDoc.DocumentID = stp.DocumentID

                    ' The lazy pattern takes everything after the first dot as the extension. For
                    ' example, 'plan.v2.pdf' gives 'v2.pdf' and so the extension '.v2.pdf'. A name
                    ' with no dot does not match, leaving just '.'.
                    oldExts = "."
                    Dim matchExts As New Regex(".+?\.(<ext>.+)")
                    Dim matchExt As Match = Regex.Match(stp.DocumentFileName, ".+?\.(?<ext>.+)")
                    oldExts = oldExts & matchExt.Groups("ext").Value
                    ' The document goes to a free name in the local document folder, which the
                    ' download writes and ProcessDocumentStep then reads and attaches.
                    arcPDoc.LocalPath = mArcDocDirectory & GetArcDocumentTempFile(oldExts)
                    If arcPDoc.Download(erMsg) = False Then
                        Return False
                    End If

                    ' Recipient delivery, uploading and the 'Sent' item action all happen in
                    ' ProcessDocumentStep. Its failure stops this step.
                    If ProcessDocumentStep(stp, arc, actDate, arcPDoc, arc.UnitAccountID, batchID, erMsg) = False Then
                        Return False
                    End If

                Case 3 'uh {Homeowner uploads documents}
                    fHO = New frmHODocuments
                    ' Nothing is logged if the upload dialog is not confirmed with OK.
                    If fHO.ShowDialog = Windows.Forms.DialogResult.OK Then

                        For Each sDoc In fHO.DocLIst
                            ' Paths that no longer exist are skipped without a message. Each saved
                            ' file gets its own step action whose RefID is the new document's ID.
                            If File.Exists(sDoc) Then
                                hoDocument = New CommonClasses.Document
                                fi = New FileInfo(sDoc)
                                hoDocument.DocTitle = fi.Name
                                hoDocument.DocPath = sDoc
                                hoDocument.ItemType = Enums.ObjectTypes.ArcItem
                                hoDocument.ItemID = arc.ID
                                hoDocument.AddedBy = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                                hoDocument.Extension = fi.Extension.TrimStart(".")

                                If hoDocument.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) = False Then
                                    Return False
                                Else
                                    stepac = New ArcClasses.ArcStepAction
                                    stepac.StepText = "Homeowner document was uploaded by management company."
                                    stepac.BatchID = batchID
                                    stepac.ArcID = arc.ID
                                    stepac.StageID = stp.StageID
                                    stepac.StepID = stp.StepID
                                    stepac.StepType = stp.StepType
                                    stepac.ActionDate = actDate
                                    stepac.RefID = hoDocument.ID

                                    If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                                        Return False
                                    End If
                                End If

                            End If

                        Next

                        ' The closing action is written once after the loop, even when no file was
                        ' chosen, but only on the OK path.
                        stepac = New ArcClasses.ArcStepAction
                        stepac.StepText = "Document upload process completed by management company."
                        stepac.BatchID = batchID
                        stepac.ArcID = arc.ID
                        stepac.StageID = stp.StageID
                        stepac.StepID = stp.StepID
                        stepac.StepType = Enums.ArcStepActions.CompletedDocUpload
                        stepac.ActionDate = actDate

                        If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                            Return False
                        End If

                    End If

                Case 0 'se {Send Template}

                    stepac.StepType = Enums.ArcStepActions.ReadyToEmailTemplate
                    stepac.StepText = "Ready to send:  '" & stp.TemplateName & "'"
                    ' Template steps are only queued here, with the step as the entry's tag. The
                    ' caller turns arcTemplates into letter actions and print jobs through
                    ' DoTemplates after asking the user.
                    stepac.TemplateID = stp.TemplateID

                    arcTemplates.Add(New ComboObj(stp.TemplateID, "", stp))
                    If stepac.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                        Return False
                    End If

            End Select

            ' Any one of the three flags leads to the address lookup and CreateNotificationAlert,
            ' which then sends only the alerts whose flags are set.
            If stp.NotifyBoard Or stp.NotifyMgmtCo Or stp.NotifyOwner Then

                ' The text now reads like 'The following step has been taken...: <date> -
                ' Completed <step text>.', with the date taken from the current day.
                stepText = "The following step has been taken in an architectural process: " & stepText

                ' set the variables for a print job

                pjLetterItem = New PrintLetterJobItem
                ' The job item carries the item ID, the batch, the last step action's ID and the
                ' step. TemplateID is -1, and the letter content comes from TemplateContent, which
                ' CreateNotificationAlert fills from the step's owner or board RTF.
                pjLetterItem.ID = arc.ID
                pjLetterItem.BatchID = batchID
                pjLetterItem.ActionID = stepac.ID
                pjLetterItem.TemplateID = -1
                pjLetterItem.JobItemType = Enums.ObjectTypes.ArcItem
                pjLetterItem.AsOfDate = actDate
                pjLetterItem.Tag = stp

                'alert created here.
                Dim propertyAddress2 As String = ""
                Dim unitNumberA2 As String = ""

                arrContacts = New ArrayList
                ds = New DataSet ' create an arraylist and dataset for the creating the alert.
                arrContacts.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, arc.UnitID, "@UnitID", ParameterDirection.Input, 0))

                ' Only the first address row is used. A failed lookup leaves both parts empty and
                ' is not treated as an error.
                If DT.ExecuteSPFill("[GetUnitAddressForAlertNotification]", arrContacts.ToArray(GetType(OleDb.OleDbParameter)), "Address", ds, erMsg) Then

                    For Each empRow As DataRow In ds.Tables("Address").Rows

                        propertyAddress2 = xNullFunctions.sNull(empRow("Address1"), 0, True)
                        unitNumberA2 = xNullFunctions.sNull(empRow("Number"), 0, True)

                        Exit For

                    Next

                End If

                ' The unit number follows the address after a comma when present. For example,
                ' address 'A' and number '7' give 'A, 7', while an empty number leaves 'A'.
                If Not String.IsNullOrEmpty(unitNumberA2) Then
                    propertyAddress2 = $"{propertyAddress2}, {unitNumberA2}"
                End If

                ' The management company's customer ID is the first value put into the deep link.
                ' GetDeepLink returns an empty string when there is no link, and the HTML then
                ' ends right after the address.
                Dim ms As Integer = CommonFunctions.GetMgmtCoSetting(DT).CustomerId
                Dim addInfo As String = $"<p> <b>Additional Info</b> </br> Application Number: {arc.ApplicationNumber} </br> Request Type: {arc.RequestType} </br> Association Name: {clientName} </br> Unit Address: {propertyAddress2} {GetDeepLink(ms, arc.ClientID, arc.ID)} </p>"
                If CreateNotificationAlert(stp, arc, stepText, notifySubject, pjLetterItem, addInfo, erMsg) = False Then
                    Return False
                End If

            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Clears board votes when the client setting RevokeArcVotesUponRetreat equals 'True' in any
    ''' letter case and the user confirms. Declining still returns True. Step actions matching the
    ''' first vote's StepID and the given stage are marked deleted, then every vote is marked
    ''' deleted, and a ClearedVotes step action records the change.
    ''' </summary>
    Private Function RevokeVotes(arcitem As ArchitecturalItem, actDate As Date, batchID As Integer, stageID As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim yn As String = Nothing
        Dim s As String = ""
        ' The setting is read before the timer starts. Any value other than 'True' (ignoring case)
        ' leaves the votes untouched and returns True.
        DT.GetSettingValue("RevokeArcVotesUponRetreat", yn, s)

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            If yn.Equals("True", StringComparison.InvariantCultureIgnoreCase) Then
                If arcitem.Votes.Count > 0 Then
                    If MsgBox("Do you wish to clear Board Approval/Rejection votes?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Print") <> MsgBoxResult.Yes Then
                        Return True
                    End If
                    ' Step actions are matched on the first vote's StepID together with stageID,
                    ' so one StepID is used for the whole clearing.
                    Dim stepVoteID As Integer = arcitem.Votes(0).StepID
                    For Each step1 As ArcClasses.ArcStepAction In arcitem.StepActions
                        If step1.StepID = stepVoteID AndAlso step1.StageID = stageID Then
                            step1.IsDeleted = True
                            If step1.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) = False Then
                                Return False
                            End If
                        End If
                    Next
                    For Each bAppl As ArcClasses.ArcBoardApproval In arcitem.Votes
                        bAppl.IsDeleted = True
                        If Not bAppl.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, erMsg) Then
                            Return False
                        End If
                    Next

                    Dim arcAction As New ArcClasses.ArcStepAction
                    arcAction.BatchID = batchID
                    arcAction.ArcID = arcitem.ID
                    arcAction.StepType = Enums.ArcStepActions.ClearedVotes
                    arcAction.ActionDate = actDate
                    arcAction.StageID = stageID
                    arcAction.StepID = stepVoteID
                    arcAction.StepText = "Cleared votes"

                    ' The final action's save result is not checked; the method returns True
                    ' either way once the votes are cleared.
                    arcAction.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                End If
            End If

            Return True

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Wraps the URL from GetDeepLinkUrl in a line break and an anchor whose text is the URL
    ''' itself. An empty URL yields an empty string, so nothing is added to the alert HTML.
    ''' </summary>
    Private Function GetDeepLink(caliberManagementCompanyId As Integer, clientId As Integer, arcId As Integer) As String
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim deepLinkHtml As String = String.Empty
            Dim deepLinkUrl As String = GetDeepLinkUrl(caliberManagementCompanyId, clientId, arcId)
            If Not String.IsNullOrEmpty(deepLinkUrl) Then deepLinkHtml = $"</br> Link: <a href=""{deepLinkUrl}"">{deepLinkUrl}</a>"
            Return deepLinkHtml

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Builds the link from two settings: a flag, Notifications.UseDeepLink, compared to 'true'
    ''' ignoring case, and a URL template. When the flag is on and the template setting is empty, a
    ''' built-in template is used, and its three braced placeholders are replaced by the IDs. For
    ''' example, 12, 34 and 56 fill the company, client and item placeholders in that order. When
    ''' the flag is off, the template setting is returned as stored.
    ''' </summary>
    Public Shared Function GetDeepLinkUrl(caliberManagementCompanyId As Integer, clientId As Integer, arcId As Integer) As String
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim deepLinkUrl As String = String.Empty
            Dim deepLinkEnabled As Boolean = String.Compare(xNullFunctions.sNull(CommonFunctions.GetSetting("Notifications.UseDeepLink"), 0, True), "true", True) = 0
            deepLinkUrl = xNullFunctions.sNull(CommonFunctions.GetSetting("Notifications.UseDeepLinkUrl"), 0, True)

            If deepLinkEnabled Then
                If String.IsNullOrEmpty(deepLinkUrl) Then
                    deepLinkUrl = "https://app.hoa-portal.example/deep_links/accounting/resources/architectural_requests/{caliberManagementCompanyId}/{clientId}/{arcId}"
                End If
                ' The Integer arguments are turned into their decimal text by implicit conversion,
                ' so 56 becomes '56'.
                deepLinkUrl = deepLinkUrl.Replace("{caliberManagementCompanyId}", caliberManagementCompanyId).Replace("{clientId}", clientId).Replace("{arcId}", arcId)
            End If

            Return deepLinkUrl

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Sends up to three alerts for a step: owners of the unit account, board contacts linked to
    ''' the item, and the management company, each only when its flag is set and in that order.
    ''' Owner and board alerts get HTML either from the step's RTF template, rendered through the
    ''' print engine, or from the plain text. The additional info block is added to both forms. The
    ''' first failure returns False, skipping the later alerts.
    ''' </summary>
    Private Function CreateNotificationAlert(ByVal stp As ArcClasses.ArcStep, ByVal ai As ArchitecturalItem, alertText As String, alertSubject As String, pj As Common_Objects.PrintLetterJobItem, additionalInfo As String, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim recOwner As String
        Dim recBoard As String
        Dim ds As DataSet
        Dim arrContacts As ArrayList
        Dim notifyAlert As Alerts.Alert
        Dim ctA As DataRow

        Dim pe As PrintEngine
        Dim docTemplate As CaliberPrinting.PrintDocument
        Dim idxOfBodyTag As Integer

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            If stp.NotifyOwner Then

                ds = New DataSet ' create an arraylist and dataset for the creating the alert.
                arrContacts = New ArrayList
                Dim eArcParam As OleDb.OleDbParameter
                eArcParam = BuildParam.BuildParam(OleDb.OleDbType.Integer, ai.UnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0) 'function called with dataset. dataset being returned.
                arrContacts.Add(eArcParam)

                ' Owner recipients come from GetArcNotificationContacts for the item's unit
                ' account. A failed query returns False before any alert is sent.
                If DT.ExecuteSPFill("[GetArcNotificationContacts]", arrContacts.ToArray(GetType(OleDb.OleDbParameter)), "CNT", ds, erMsg) = False Then
                    Return False
                End If

                recOwner = ""
                Dim arrOwnResp As New ArrayList
                ' Recipients are joined with ';' and empty Emails values are skipped. For example,
                ' rows 'e1', '' and 'e2' give 'e1;e2'. Every ContactID is kept for UserIDs, even
                ' when that contact's email is empty.
                For Each ctA In ds.Tables("CNT").Rows

                    If xNullFunctions.sNull(ctA("Emails"), 0, True) <> "" Then
                        recOwner = recOwner & IIf(recOwner = "", "", ";") & xNullFunctions.sNull(ctA("Emails"), 0, True)
                    End If

                    arrOwnResp.Add(xNullFunctions.iNull(ctA("ContactID"), 0, True))

                Next

                notifyAlert = New Alert
                notifyAlert.AlertDate = Date.Today
                notifyAlert.AlertEventType = Enums.AlertEventTypes.ArchitecturalSent
                notifyAlert.AlertText = alertText
                If Not String.IsNullOrEmpty(stp.OwnerTemplate) Then
                    pe = New CaliberPrinting.PrintEngine()
                    ' Control words followed by a CRLF get a trailing space, so the engine does
                    ' not fuse them with the following text. The job item then generates through
                    ' GenerateArchitecturalLetters.
                    pj.TemplateContent = KeepControlWordDelimiters(stp.OwnerTemplate)
                    If Not pe.GenerateArchitecturalLetters(pj, erMsg) Then
                        Return False
                    End If
                    ' Only the first generated document is converted to HTML.
                    docTemplate = pe.Documents.FirstOrDefault()
                    notifyAlert.AlertHTML = RTFtoHTML(File.ReadAllText(docTemplate.FilePathRTF))
                    ' The info block goes just before the closing body tag, found
                    ' case-insensitively. If no tag is present, IndexOf returns -1 and Insert
                    ' throws, which the catch turns into a False return carrying the exception
                    ' message.
                    idxOfBodyTag = notifyAlert.AlertHTML.ToLower().IndexOf("</body>")
                    notifyAlert.AlertHTML = notifyAlert.AlertHTML.Insert(idxOfBodyTag, additionalInfo)
                Else
                    ' Without a template, the alert text becomes a paragraph followed by the info
                    ' block.
                    notifyAlert.AlertHTML = $"<p>{notifyAlert.AlertText}</p>{additionalInfo}"
                End If
                notifyAlert.MessageSubject = alertSubject
                notifyAlert.SourceID = ai.ID
                notifyAlert.EmailURL = recOwner
                notifyAlert.UserIDs = arrOwnResp
                notifyAlert.UserType = Enums.ObjectTypes.AccountContact
                notifyAlert.ClientID = ai.ClientID

                ' A failure here returns before the board and management-company alerts are
                ' attempted.
                If Not New Alerts.AlertEngine(DT.ConnectionString, DT.URL, DT.ConnectionType).ProcessAlert(notifyAlert, True) Then

                    Return False

                End If

            End If

            If stp.NotifyBoard Then

                'alert created here.

                'dataset to store contacts.

                Dim ds3 As New DataSet
                arrContacts = New ArrayList
                Dim bArcParam As OleDb.OleDbParameter
                bArcParam = BuildParam.BuildParam(OleDb.OleDbType.Integer, Enums.ObjectTypes.ArcItem, "@RefType", ParameterDirection.Input, 0)
                arrContacts.Add(bArcParam)
                bArcParam = BuildParam.BuildParam(OleDb.OleDbType.Integer, ai.ID, "@RefID", ParameterDirection.Input, 0)
                arrContacts.Add(bArcParam)
                ' Board recipients come from GetClientContactNotificationRecipients keyed on the
                ' item's object type and ID.
                If DT.ExecuteSPFill("[GetClientContactNotificationRecipients]", arrContacts.ToArray(GetType(OleDb.OleDbParameter)), "CNT", ds3, erMsg) = False Then

                    Return False

                End If

                recBoard = ""
                Dim arrBoardResp As New ArrayList
                ' Email1 is appended for each row as it is, while Email2 is appended only when not
                ' empty. ClientContactID values become the alert's user IDs.
                For Each ctBR As DataRow In ds3.Tables("CNT").Rows
                    recBoard = recBoard & IIf(recBoard = "", "", ";") & xNullFunctions.sNull(ctBR("Email1"), 0, True)

                    If xNullFunctions.sNull(ctBR("Email2"), 0, True) <> "" Then
                        recBoard = recBoard & IIf(recBoard = "", "", ";") & xNullFunctions.sNull(ctBR("Email2"), 0, True)
                    End If

                    arrBoardResp.Add(xNullFunctions.iNull(ctBR("ClientContactID"), 0, True))
                Next

                notifyAlert = New Alert
                notifyAlert.AlertDate = Date.Today
                notifyAlert.AlertEventType = Enums.AlertEventTypes.ArchitecturalSent
                notifyAlert.AlertText = alertText
                notifyAlert.MessageSubject = alertSubject
                notifyAlert.SourceID = ai.ID
                notifyAlert.EmailURL = recBoard
                notifyAlert.UserIDs = arrBoardResp
                notifyAlert.UserType = Enums.ObjectTypes.ClientContact
                notifyAlert.ClientID = ai.ClientID
                notifyAlert.AlertText = alertText
                ' The board alert reuses the same job item as the owner alert, with
                ' TemplateContent replaced by the board RTF before the engine generates.
                If Not String.IsNullOrEmpty(stp.BoardTemplate) Then
                    pe = New CaliberPrinting.PrintEngine()
                    pj.TemplateContent = KeepControlWordDelimiters(stp.BoardTemplate)
                    If Not pe.GenerateArchitecturalLetters(pj, erMsg) Then
                        Return False
                    End If
                    docTemplate = pe.Documents.FirstOrDefault()
                    notifyAlert.AlertHTML = RTFtoHTML(File.ReadAllText(docTemplate.FilePathRTF))
                    idxOfBodyTag = notifyAlert.AlertHTML.ToLower().IndexOf("</body>")
                    notifyAlert.AlertHTML = notifyAlert.AlertHTML.Insert(idxOfBodyTag, additionalInfo)
                Else
                    notifyAlert.AlertHTML = $"<p>{notifyAlert.AlertText}</p>{additionalInfo}"
                End If

                If Not New Alerts.AlertEngine(DT.ConnectionString, DT.URL, DT.ConnectionType).ProcessAlert(notifyAlert, True) Then

                    Return False

                End If
            End If

            ' The management-company alert carries only the text, subject, source and client,
            ' under its own event type. No recipient list, user IDs or HTML are set here.
            If stp.NotifyMgmtCo Then
                'Only Property Code here.

                notifyAlert = New Alert
                notifyAlert.AlertDate = Date.Today
                notifyAlert.AlertEventType = Enums.AlertEventTypes.ArchitecturalSentToManagementCompany
                notifyAlert.AlertText = alertText
                notifyAlert.MessageSubject = alertSubject
                notifyAlert.SourceID = ai.ID
                notifyAlert.ClientID = ai.ClientID

                If Not New Alerts.AlertEngine(DT.ConnectionString, DT.URL, DT.ConnectionType).ProcessAlert(notifyAlert, True) Then

                    Return False

                End If
            End If

            Return True

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' In RTF a control word ends at a non-letter, non-digit character, and CRLF is ignored by
    ''' readers. Turning the CRLF after a control word into a space keeps its delimiter. For
    ''' example, '\b\r\nold' becomes '\b old' and cannot be read as the word '\bold'. Empty or
    ''' Nothing input is returned unchanged.
    ''' </summary>
    Private Function KeepControlWordDelimiters(rtf As String) As String
        Return If(String.IsNullOrEmpty(rtf) = False, ControlWordFollowedByCrLf.Replace(rtf, "$1 "), rtf)
    End Function

    ''' <summary>
    ''' Converts RTF to HTML through the DevExpress document server. '\par' words are spaced first,
    ''' and the text is encoded as ASCII bytes, so any non-ASCII character becomes '?'. The bytes
    ''' are loaded as RTF, and 'display:none;' is removed from the HTML so that text marked hidden
    ''' in the RTF is no longer hidden.
    ''' </summary>
    Private Function RTFtoHTML(ByVal rtfContent As String) As String
        Dim byteContent As Byte()
        Dim rString As String
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim oRichTextEngine As New DevExpress.XtraRichEdit.RichEditDocumentServer()
            rtfContent = AddSpacesAfterRTFCodes(rtfContent)

            byteContent = System.Text.Encoding.ASCII.GetBytes(rtfContent)

            oRichTextEngine.LoadDocument(byteContent, DocumentFormat.Rtf)
            rString = oRichTextEngine.HtmlText

            rString = rString.Replace("display:none;", "")

            Return rString
        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try
    End Function
    ''' <summary>
    ''' Puts a space after '\pard' or '\par' when the next character is neither whitespace nor the
    ''' start of another of these two words. For example, '\parHello' becomes '\par Hello', while
    ''' '\par\pard' and '\par Hello' are left as they are.
    ''' </summary>
    Public Function AddSpacesAfterRTFCodes(input As String) As String
        Dim commonWords As String() = {"\pard", "\par"}
        Dim output = input
        Dim index = 0

        While index < output.Length
            ' Searching for '\par' also finds '\pard', which is why both words are tested below.
            index = output.IndexOf("\par", index)
            If index = -1 Then
                Exit While
            End If

            For Each word In commonWords
                ' '\pard' is tested before '\par' so the longer word is matched whole. For
                ' '\pardX', testing '\par' first would insert the space inside the word, giving
                ' '\par dX'.
                If output.Substring(index).StartsWith(word) Then
                    Dim wordEndIndex = index + word.Length
                    If wordEndIndex < output.Length AndAlso Not Char.IsWhiteSpace(output(wordEndIndex)) AndAlso
                   Not IsNextRtfCode(output, wordEndIndex, commonWords) Then
                        ' Insert a space after the common word and its subsequent RTF code
                        output = output.Substring(0, wordEndIndex) & " " & output.Substring(wordEndIndex)
                    End If
                    ' The search resumes at the end of the matched word, where any inserted space
                    ' now sits, so that space is not rescanned and the loop always moves forward.
                    index = wordEndIndex
                    Exit For
                End If
            Next
        End While

        Return output
    End Function

    ''' <summary>
    ''' Returns True when the text at startIndex begins with one of the codes. For example,
    ''' '\par\pard' at index 4 gives True, so no space is inserted between two adjacent paragraph
    ''' words.
    ''' </summary>
    Public Function IsNextRtfCode(input As String, startIndex As Integer, codes As String()) As Boolean
        For Each code In codes
            If input.Substring(startIndex).StartsWith(code) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Matches a backslash, lowercase letters, an optional minus and digits, then CRLF. Group 1 is
    ''' the control word with its parameter, so '\fs24\r\n' captures '\fs24'. It is built once,
    ''' compiled, and shared by all instances.
    ''' </summary>
    Private Shared ReadOnly ControlWordFollowedByCrLf As New Regex("(\\[a-z]+-?[0-9]*)\r\n", RegexOptions.Compiled)

    ''' <summary>
    ''' Returns a free file name, without the folder, inside mArcDocDirectory for the given
    ''' extension. The first block creates the folder or deletes files created more than 60 minutes
    ''' ago. Any error there is ignored so that naming still proceeds.
    ''' </summary>
    Private Function GetArcDocumentTempFile(ByVal ext As String) As String
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")
        Dim uapfound As Boolean
        Dim uc As Integer

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            If Not Directory.Exists(mArcDocDirectory) Then
                Directory.CreateDirectory(mArcDocDirectory)

            Else

                Dim dInfo As New DirectoryInfo(mArcDocDirectory)

                Dim delFiles As New ArrayList

                For Each fInfo As FileInfo In dInfo.GetFiles

                    If fInfo.CreationTime < Now.AddMinutes(-60) Then
                        delFiles.Add(fInfo)
                    End If

                Next

                For Each fInfo As FileInfo In delFiles
                    fInfo.Delete()
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            uapfound = False
            GetArcDocumentTempFile = ""

            ' Tries 'ArcDoc' plus the extension, then numbered names. For example, with
            ' 'ArcDoc.pdf' and 'ArcDoc(1).pdf' present, the loop tests (1), finds it taken, then
            ' tests (2) and returns 'ArcDoc(2).pdf'. Errors fall through and return the name last
            ' assigned.
            GetArcDocumentTempFile = "ArcDoc" & ext
            If File.Exists(mArcDocDirectory & GetArcDocumentTempFile) Then
                uc = 1
                While uapfound = False
                    GetArcDocumentTempFile = "ArcDoc(" & uc.ToString & ")" & ext
                    If Not File.Exists(mArcDocDirectory & GetArcDocumentTempFile) Then
                        uapfound = True
                    End If
                    uc += 1
                End While

            Else
                uapfound = True

            End If
            Return GetArcDocumentTempFile
        Catch ex As Exception
        End Try

        Return GetArcDocumentTempFile

    End Function

    ''' <summary>
    ''' Looks up the posting code ID for a fee type by loading the client's settings, the same
    ''' procedure AddNewArchitectural uses, and scanning the fee-type links. Exceptions propagate to
    ''' the caller.
    ''' </summary>
    Private Function GetPostingCodeIDByFeeType(ByVal clientid As Integer, ByVal feeTypeID As Integer) As Integer
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim sErr As String
        Dim pcid As Integer
        Dim fee As ArcClasses.ClientArchitecturalFeeTypeLink

        Dim br As New ArrayList

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim sSQL As String
            Dim ds As DataSet
            Dim dr As DataRow

            sErr = ""
            sSQL = ""
            sSQL = "EXEC [LoadClientArchitecturalSettingsByClient] " & xNullFunctions.iNull(clientid, 1, True)
            ds = New DataSet
            ' A load failure is shown but not returned. The table access that follows then throws,
            ' and the exception passes to PostFeeStep, which reports it through erMsg.
            If DT.SelectFillDataset(sSQL, "Links", ds, sErr) = False Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

            For Each dr In ds.Tables("Links").Rows
                fee = New ArcClasses.ClientArchitecturalFeeTypeLink(dr)
                br.Add(fee)
            Next

            ' The first link with a matching fee type wins. With no match, pcid keeps its default
            ' 0, which PostFeeStep treats as an unconfigured client.
            For Each fee In br
                If fee.FeeTypeID = feeTypeID Then
                    pcid = fee.PostingCodeID
                    Exit For
                End If
            Next

            Return pcid

        Catch ex As Exception
            Throw

        Finally
            watch.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Posts a step's fee as an AR transaction, then logs it as a FeeAssessed step action and a
    ''' FeeAssessed item action that is also added to the item's StandardActions. The posting code
    ''' comes from the client's fee-type links. A missing code, a failed posting or an exception
    ''' returns False with erMsg set.
    ''' </summary>
    Private Function PostFeeStep(ByVal feestp As ArcClasses.ArcStep, ByVal actiondate As Date, _
                                 ByVal ClientID As Integer, ByVal UnitAccountID As Integer, _
                                 ByVal GroupID As Integer, ByVal PostingDate As Date, _
                                 ByVal arc As ArchitecturalItem, ByVal arcs As ArcClasses.ArchitecturalStage, _
                                 ByVal batchID As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim fAction As ArcClasses.ArcStepAction
        Dim aa As ArcClasses.ArchitecturalAction

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            fAction = New ArcClasses.ArcStepAction
            fAction.BatchID = batchID
            fAction.ArcID = arc.ID
            fAction.StageID = arcs.StageID
            fAction.StepID = feestp.StepID
            fAction.ActionDate = actiondate
            fAction.StepType = Enums.ArcStepActions.FeeAssessed
            fAction.StepText = ""

            Dim postingCode As Integer = 0
            postingCode = GetPostingCodeIDByFeeType(ClientID, feestp.FeeType)

            ' Zero or a negative ID means no posting code is configured for this fee type. Nothing
            ' is posted or logged in that case.
            If postingCode <= 0 Then
                erMsg = "The selected client does not have properly configured settings to charge fees, please adjust the configuration under client info then re-enter the architectural process."
                Return False
            End If

            Dim oPC As CaliberData.PostingCode = Nothing

            Dim bLoadPC As Boolean = False

            ' oPC starts as Nothing, so this check always chooses to load and the posting code is
            ' fetched on every call. The same test is used as a cache in
            ' AdvanceArchitecturalStage.
            If oPC Is Nothing Then

                bLoadPC = True

            Else
                If oPC.ID <> postingCode Then
                    bLoadPC = True
                End If
            End If

            If bLoadPC Then oPC = LoadPostingCode(postingCode)

            ' fAction.RefID receives the new AR transaction's ID, linking the fee step action to
            ' the posting. It is filled before the action is saved below.
            If Not PostArchitecturalFee(oPC, feestp.StepText, SharedObjects.Globals.GetClientARBasis(ClientID), feestp.FeeAmount, ClientID, GroupID, PostingDate, arc.TAcctID, UnitAccountID, fAction.RefID, erMsg) Then
                Return False
            End If

            fAction.StepText = "Assessed '" & feestp.StepText & "' in the amount of: " & FormatCurrency(feestp.FeeAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "."

            ' The posting happens before both saves, so a failed save does not undo the AR
            ' transaction. Only the item action's failure changes the return value.
            fAction.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

            'Add the fee to the arc item's action list
            aa = New ArcClasses.ArchitecturalAction
            aa.Action = "Assessed '" & feestp.StepText & "' in the amount of: " & FormatCurrency(feestp.FeeAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "."
            aa.ActionDate = actiondate
            aa.ActionType = Enums.ArchitecturalActions.FeeAssessed
            aa.ArchitecturalID = arc.ID
            aa.FeeID = feestp.StepID
            aa.StageID = arcs.StageID

            If aa.Save(erMsg) = False Then
                Return False
            Else
                arc.StandardActions.Add(aa)
            End If

            Return True

        Catch ex As Exception
            erMsg = ex.Message
            Return False

        Finally
            watch.Stop()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' The job item list shared with DoTemplates, the single-letter print and the background
    ''' worker. Replacing it between runs changes what the next generation pass prints.
    ''' </summary>
    Public Property LetterPJItems() As List(Of PrintLetterJobItem)
        Get
            Return pjItems
        End Get
        Set(ByVal value As List(Of PrintLetterJobItem))
            pjItems = value
        End Set
    End Property

    ''' <summary>
    ''' Turns queued templates into letter item actions and print job items, then optionally prints
    ''' the whole batch. Each entry's ID is a template ID and its Tag is the ArcStep it came from. A
    ''' failed action save exits early with eMsg set. Exceptions propagate to the caller.
    ''' </summary>
    Private Sub DoTemplates(ByRef templates As ArrayList, ByRef arc As ArchitecturalItem, ByRef stage As ArcClasses.ArchitecturalStage, ByRef eMsg As String, ByVal bPrintItems As Boolean, actionDate As Date, batchID As Integer)
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim aa As ArcClasses.ArchitecturalAction
        Dim LetterPJItem As Common_Objects.PrintLetterJobItem

        Dim AAlet As ArcClasses.ArchitecturalAction
        Dim aid As Integer = 0

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            ' The list is replaced rather than appended to, so PrintTheseArchitecturalLetters,
            ' which reads it through the worker, prints exactly this set of templates.
            pjItems = New List(Of PrintLetterJobItem)

            For Each cb As SharedObjects.ComboObj In templates

                aa = New ArcClasses.ArchitecturalAction
                aa.ActionDate = actionDate
                aa.ActionType = Enums.ArchitecturalActions.ArchitecturalLetter
                aa.ArchitecturalID = arc.ID
                aa.StageID = stage.StageID
                aa.TemplateID = cb.ID
                ' A failed save exits without printing. Actions saved for earlier templates stay
                ' recorded, and eMsg carries the error back to the caller.
                If aa.Save(eMsg) = False Then
                    Exit Sub
                End If

                arc.StandardActions.Add(aa)

                'add PrintLetterJobItem
                LetterPJItem = New PrintLetterJobItem
                LetterPJItem.ID = arc.ID
                LetterPJItem.BatchID = batchID
                LetterPJItem.ActionID = aa.ArchitecturalActionID
                LetterPJItem.TemplateID = aa.TemplateID
                ' The step in cb.Tag travels with the job. PrintTheseArchitecturalLetters reads it
                ' back from doc.Job.Tag to get the stage, step and template details. TemplateName
                ' is read from it late-bound.
                LetterPJItem.Tag = cb.Tag
                LetterPJItem.JobItemType = Enums.ObjectTypes.ArcItem
                LetterPJItem.AsOfDate = actionDate
                LetterPJItem.TemplateName = cb.Tag.TemplateName
                pjItems.Add(LetterPJItem)
            Next

            aid = 0
            If bPrintItems Then
                ' A single ArchitecturalLetterPrinted action is saved for the whole batch when
                ' printing reports success. Its PDocID is the 0 set just above.
                If PrintTheseArchitecturalLetters(batchID, eMsg, Violation.ViolationSources.Architectural) Then
                    AAlet = New ArcClasses.ArchitecturalAction
                    AAlet.ActionDate = actionDate
                    AAlet.ActionType = Enums.ArchitecturalActions.ArchitecturalLetterPrinted
                    AAlet.ArchitecturalID = arc.ID
                    AAlet.StageID = stage.StageID
                    AAlet.PDocID = aid
                    If AAlet.Save(eMsg) = True Then

                        arc.StandardActions.Add(AAlet)

                    End If

                End If
            End If

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Sub

    ''' <summary>
    ''' Delivers a downloaded process document to each recipient of the unit account by email, print
    ''' or both, after uploading the file as a document on the item. Each delivery is logged as a
    ''' step action carrying the uploaded document's ID, and one 'Sent' item action is written at
    ''' the end. A failed recipient query or item-action save returns False. Exceptions propagate to
    ''' the caller.
    ''' </summary>
    Private Function ProcessDocumentStep(ByVal docStep As ArcClasses.ArcStep, ByVal ai As ArchitecturalItem, actiondate As Date, ad As ArcClasses.ArchitecturalDocument, UnitAccountID As Integer, batchid As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim ds As DataSet
        Dim s As String
        Dim fileTemp As String
        Dim tempDir As String
        Dim dext As String
        Dim bytH() As Byte
        Dim dft As String
        Dim pFileStream As FileStream

        Dim arcAction As ArcClasses.ArchitecturalAction

        Dim docID As Integer

        Dim bSuccess As Boolean
        Dim sType As Enums.DeliveryMethods
        Dim tID As Integer

        Dim result As Common_Objects.SendLetterResult

        Dim al As ArcClasses.ArcStepAction

        Dim emailAttachments As List(Of String)
        Dim uploadDoc As CommonClasses.Document
        Dim prow1 As DataRow

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            ' First get the recipient list
            ds = New DataSet
            s = ""
            ' Recipients, with their delivery method, contact ID and optional email, come from
            ' GetArchitecturalLetterRecipients for the unit account.
            s = "EXEC GetArchitecturalLetterRecipients " & xNullFunctions.iNull(UnitAccountID, 1, True)
            If Not DT.SelectFill(s, "RecipientInfo", ds, erMsg) Then Return False

            ' Start the building of the document
            Dim strMgmt As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
            fileTemp = ""
            tempDir = ""

            ' The temp folder is the unified settings path followed by 'temp'. It is used only as
            ' the copy location when the file cannot be read directly.
            tempDir = strMgmt.Trim() & "temp"
            fileTemp = ad.Description
            dext = ad.DocumentType

            If Not Directory.Exists(tempDir) Then
                Directory.CreateDirectory(tempDir)
            End If

            Dim filePath = ad.LocalPath
            ' First upload the new document
            ' If blob not stored then store in system
            docID = 0

            ' With no local file nothing is uploaded and docID stays 0. Delivery still runs, and
            ' each action then carries RefID 0.
            If File.Exists(filePath) Then

                ' If the direct read fails, the file is copied aside, the copy is read into the
                ' same buffer, and the copy is deleted.
                Try
                    Dim fStream As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
                    ReDim bytH(fStream.Length - 1)
                    fStream.Read(bytH, 0, fStream.Length)
                    fStream.Flush()
                    fStream.Close()
                    fStream.Dispose()
                Catch ex As Exception
                    dft = tempDir & "tmp.pdf"
                    File.Copy(filePath, dft)
                    pFileStream = New FileStream(dft, FileMode.Open, FileAccess.Read)
                    ReDim bytH(pFileStream.Length - 1)
                    pFileStream.Read(bytH, 0, pFileStream.Length)

                    pFileStream.Close()

                    File.Delete(dft)
                End Try

                uploadDoc = New CommonClasses.Document
                With uploadDoc
                    .DocPath = filePath
                    .DocTitle = docStep.DocumentName
                    .Bin = bytH
                    .Extension = (New FileInfo(filePath)).Extension.TrimStart(".")
                    .AddedBy = CStr(SharedObjects.Globals.gUsr.RefID)
                    .DisplayOnWeb = False
                    .ItemID = ai.ID
                    ' The item type is written as a literal; AdvanceArchitecturalStage uses the
                    ' same value when it saves sent documents.
                    .ItemType = 78
                    ' A failed upload is only shown. docID then takes whatever ID the document
                    ' object holds after the failed save.
                    If Not .Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                    docID = .ID
                End With
                uploadDoc = Nothing

            End If

            ' Now that the document has been uploaded to the docs table, update the existing ARC process by adding the document

            ' First LoadRecipients

            For Each prow1 In ds.Tables("RecipientInfo").Rows

                ' First set the variables up
                tID = 0
                ' Sender details are filled per recipient by GetEmailParameters from the contact
                ' ID. DeliveryMethod then decides whether the recipient gets email, print or both.
                Dim empFrom As String = ""
                Dim empName As String = ""
                Dim empMgrName As String = ""
                Dim empMgrEmail As String = ""
                Dim empClientName As String = ""
                bSuccess = False

                sType = CInt(xNullFunctions.iNull(prow1("DeliveryMethod"), 0, True))
                tID = CInt(xNullFunctions.iNull(prow1("ContactID"), 0, True))

                GetEmailParameters(Enums.ObjectTypes.AccountContact, tID, ai.ClientID, ai.GroupID, empFrom, empName, empMgrName, empMgrEmail, empClientName)

                ' A non-empty RecipientEmail replaces the address that GetEmailParameters placed
                ' in empFrom, and that address becomes the 'to' list.
                If (sType = Enums.DeliveryMethods.Email Or sType = Enums.DeliveryMethods.Both) Then
                    ' Start email process here

                    If Not String.IsNullOrEmpty(xNullFunctions.sNull(prow1("RecipientEmail"), 0, True)) Then
                        empFrom = xNullFunctions.sNull(prow1("RecipientEmail"), 0, True)
                    End If

                    result = New SendLetterResult(Enums.ObjectTypes.AccountContact, tID)
                    result.Address = empFrom

                    emailAttachments = New List(Of String)
                    emailAttachments.Add(filePath)

                    Dim email1 As New EmailLibrary.Email(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailProviders.SmtpClient)

                    ''NEW CODE FOR SEND EMAIL WITH GRAPH SUPPORT
                    If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)) Then

                        Dim strTo As String = empFrom

                        'Convert semi-colon delimited strTo string into a Collection (NOTE: Eventually EmailAddresses should be a collection to begin with.)
                        Dim toList As List(Of String) = New List(Of String)
                        ' Splits on ';' and drops blank entries and exact duplicates. Entries are
                        ' not trimmed before being added, so 'e1;e1; e2' gives 'e1' and ' e2'.
                        Dim contentLines() As String = strTo.Split(";")
                        For index = 0 To contentLines.Length - 1
                            If Not contentLines(index).Trim = "" And Not toList.Contains(contentLines(index)) Then toList.Add(contentLines(index))
                        Next

                        Dim newAttachments As List(Of AttachmentHelper) = New List(Of AttachmentHelper)
                        For Each oAttachment As String In emailAttachments
                            newAttachments.Add(New AttachmentHelper(oAttachment))
                        Next

                        Dim fieldCodes As New List(Of FieldCodeHelper)
                        ' Field codes fill placeholders in the GlobalArc email text from the
                        ' GetEmailParameters results. The work-order and violation codes are sent
                        ' as empty strings.
                        fieldCodes.AddRange(New FieldCodeHelper() {New FieldCodeHelper("[Name]", empName),
                                                           New FieldCodeHelper("[Manager]", empMgrName),
                                                           New FieldCodeHelper("[ManagerEmail]", empMgrEmail),
                                                           New FieldCodeHelper("[ClientName]", empClientName),
                                                           New FieldCodeHelper("[WONum]", ""),
                                                           New FieldCodeHelper("[WorkOrderNumber]", ""),
                                                           New FieldCodeHelper("[ViolationNumber]", "")})

                        result.Success = email1.SendEmail(EmailLibrary.Email.EmailSettingTypes.GlobalArc, False, toList, Nothing, newAttachments, "", "", erMsg, fieldCodes, Nothing, False, -1, 0, Nothing)

                    Else
                        result.Success = SendEmail(empFrom, "", "", New ArrayList, emailAttachments, EmailFactory.Email.Setting.EmailSettingTypes.GlobalArc, erMsg)
                    End If

                    ' For an Email-only recipient whose send fails, bSuccess is set so the
                    ' printing branch below runs, and the reason's trailing period is replaced.
                    ' For example, 'Timeout.' becomes 'Timeout (printed instead).'. A 'Both'
                    ' recipient prints anyway, so no flag is needed.
                    If result.Success = False Then
                        result.FailReason = erMsg
                        ' if the email failed and some reason and the "Both" option was selected let's print it
                        If sType = Enums.DeliveryMethods.Email Then
                            bSuccess = True
                            result.FailReason = (IIf(result.FailReason.EndsWith("."), result.FailReason.Substring(0, result.FailReason.Length - 1), result.FailReason) & " (printed instead).")
                        End If
                    Else

                        al = New ArcClasses.ArcStepAction
                        al.BatchID = batchid
                        al.ActionDate = actiondate
                        al.ArcID = ai.ID
                        al.StageID = docStep.StageID
                        al.StepID = docStep.StepID
                        al.StepText = "Emailed '" & docStep.DocumentName & "' for " & result.Recipient & ", to " & result.Address
                        al.StepType = Enums.ArcStepActions.EmailedTemplate
                        al.TemplateID = 0
                        al.RefID = docID
                        al.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    End If
                End If

                ' Print and Both recipients always reach this branch. Email-only recipients reach
                ' it only after a failed send.
                If sType = Enums.DeliveryMethods.Print Or sType = Enums.DeliveryMethods.Both Or (sType = Enums.DeliveryMethods.Email And bSuccess) Then

                    'PRINTING DOCUMENT LOGIC

                    Dim lr As New SendLetterResult(Enums.ObjectTypes.AccountContact, tID)
                    lr.DeliveryMethod = Enums.DeliveryMethods.Print

                    ' The file is launched through the shell either to open or to print. Any
                    ' exception from the print launch is discarded, and the printed action below
                    ' is still written.
                    If mOpenDocs Then
                        Dim sInfo As New ProcessStartInfo(filePath)
                        System.Diagnostics.Process.Start(sInfo)
                    Else
                        Try
                            Dim sInfo1 As New ProcessStartInfo(filePath)
                            sInfo1.Verb = If(mActivePrinter = "", "print", "printto")
                            sInfo1.Arguments = """" & mActivePrinter & """"
                            Process.Start(sInfo1)
                        Catch ex As Exception

                        End Try
                    End If

                    al = New ArcClasses.ArcStepAction
                    al.BatchID = batchid
                    al.ActionDate = actiondate
                    al.ArcID = ai.ID
                    al.StageID = docStep.StageID
                    al.StepID = docStep.StepID
                    al.StepText = "Printed '" & docStep.DocumentName & "' for " & lr.Recipient & ", to " & lr.Address
                    al.StepType = Enums.ArcStepActions.PrintedDocument
                    al.TemplateID = 0
                    al.RefID = docID
                    al.Save(erMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                End If

            Next

            ' One 'Sent' item action is written for the document after all recipients, whatever
            ' their individual outcomes, and it is added to the item's StandardActions only once
            ' saved.
            arcAction = New ArcClasses.ArchitecturalAction
            arcAction.Action = "Sent '" & ad.Description & "'"
            arcAction.ActionDate = actiondate
            arcAction.ActionType = Enums.ArchitecturalActions.ArchitecturalDocumentSent
            arcAction.ArchitecturalID = ai.ID
            arcAction.StageID = docStep.StageID
            arcAction.DocID = ad.DocumentID
            arcAction.DocName = ad.Description

            If arcAction.Save(erMsg) = False Then
                Return False
            Else
                ai.StandardActions.Add(arcAction)
            End If

            Return True

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()

        End Try

    End Function

    ''' <summary>
    ''' Advances an item to a stage using the fees, documents, notes and templates chosen in the
    ''' step-actions dialog. It validates all fee posting codes, logs the stage change (returned
    ''' through retAA), saves the new status, and posts fees. Then it prints template letters, and
    ''' for each document logs it as ready, opens a local copy, logs it as sent and stores the file
    ''' on the item. Failures return False with erMsg set. Per-document errors are only shown.
    ''' </summary>
    Public Function AdvanceArchitecturalStage(ByRef uap As ArchitecturalItem, ByVal carc As ArcClasses.ClientArchitectural, ByVal arcS As ArcClasses.ArchitecturalStage, ByRef retAA As ArcClasses.ArchitecturalAction, ByVal dPostingDate As Date, ByVal iTAcctID As Integer, ByVal UnitAccountID As Integer, ByVal ClientID As Integer, ByVal GroupID As Integer, ByVal BatchID As Integer, ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")
        Dim arcTemplates As New ArrayList
        Dim arcDocuments As ArrayList
        Dim feePostingDate As Date
        Dim arcDisplayDate As Date

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim arb2 As Enums.AccountingBasis = Enums.AccountingBasis.Accrual
            ' The client's AR basis is queried first, and a query failure aborts before any dialog
            ' is shown.
            If Not DT.SelectScalarInteger("SELECT ARBasis FROM Clients WHERE ClientID = " & xNullFunctions.iNull(uap.ClientID, 1, True), arb2, erMsg) Then
                Return False
            End If
            ' These are stored on the instance so the letter emailing triggered by DoTemplates
            ' below can look up sender details for this client and group.
            mClientID = ClientID
            mGroupID = GroupID
            Dim bIsAccountingModule = CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, mClientID), Common_Objects.Client).MainModule = 1

            Dim fActions As New frmArcActions(arcS, True, bIsAccountingModule)

            If fActions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return False

            Dim fees As ArrayList = fActions.Fees
            arcDocuments = fActions.Documents
            Dim stepNotes As ArrayList = fActions.Notes
            arcTemplates = fActions.Templates

            feePostingDate = fActions.FeePostingDate1
            arcDisplayDate = fActions.ActionDate

            ' The dialog's notes are appended to the item, and then every note on the item is
            ' saved with its ID, including notes it already held.
            uap.Notes.AddRange(stepNotes)
            For Each stepNote As CommonClasses.Note In uap.Notes
                stepNote.RefID = uap.ID
                If stepNote.Save(erMsg, 0) = False Then
                    Return False
                End If
            Next

            ' All fee types are checked before anything is saved. A fee without a posting code
            ' stops the advance before any action, status change or posting is written.
            For Each stFee As ArcClasses.ArchitecturalFee In fees
                If carc.GetPostingCodeIDByFeeType(stFee.FeeTypeID) <= 0 Then
                    erMsg = "The selected client does not have properly configured settings to charge fees, please adjust the configuration under client info then re-enter the architectural process."
                    Return False
                End If

            Next
            ' PrimaryStatus is changed only in memory here and is stored by the item save below.
            ' Unlike AdvanceStage, a plain stage leaves the current value untouched.
            If arcS.ApprovalStage Or arcS.RejectionStage Then
                If arcS.ApprovalStage Then
                    uap.PrimaryStatus = -2
                ElseIf arcS.RejectionStage Then
                    uap.PrimaryStatus = -3
                End If
            End If

            ' retAA is ByRef, so the caller receives the stage-change action. It is saved before
            ' the item, so it exists even if the item save then fails.
            retAA = New ArcClasses.ArchitecturalAction
            retAA.Action = "Advanced to '" & arcS.StageName & "'"
            retAA.ActionDate = arcDisplayDate
            retAA.ActionType = Enums.ArchitecturalActions.StageChanged
            retAA.ArchitecturalID = uap.ID
            retAA.StageID = arcS.StageID
            If retAA.Save(erMsg) = False Then
                Return False
            Else
                uap.StandardActions.Add(retAA)
            End If

            uap.StatusID = arcS.StatusID
            If uap.Save(erMsg) = False Then
                Return False
            End If
            ' Holds the last loaded posting code so that consecutive fees with the same code reuse
            ' it. For example, fees with codes 5, 5 and 7 cause two loads, for 5 and then 7.
            Dim lPC As CaliberData.PostingCode = Nothing
            Dim nPC As Integer
            'Perform the fee assessment
            For Each fec As ArcClasses.ArchitecturalFee In fees

                nPC = carc.GetPostingCodeIDByFeeType(fec.FeeTypeID)

                Dim bLoadPC As Boolean = False

                If lPC Is Nothing Then

                    bLoadPC = True

                Else
                    If lPC.ID <> nPC Then
                        bLoadPC = True
                    End If
                End If

                If bLoadPC Then lPC = LoadPostingCode(nPC)

                Dim fTransID As Integer = 0
                Dim arB1 As Enums.AccountingBasis = SharedObjects.Globals.GetClientARBasis(ClientID)
                ' Each fee posts on the dialog's fee posting date against the process's T-account.
                ' The first failed posting stops the method, leaving earlier fees already posted.
                If Not PostArchitecturalFee(lPC, fec.Description, arB1, fec.Amount, ClientID, GroupID, feePostingDate, carc.ArcProcess.TAcctID, UnitAccountID, fTransID, erMsg) Then
                    Return False
                End If

                'Add the fee to the arc item's action list
                Dim aa As New ArcClasses.ArchitecturalAction
                aa.Action = "Assessed " & fec.Description & " in the amount of: " & FormatCurrency(fec.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "."
                aa.ActionDate = arcDisplayDate
                aa.ActionType = Enums.ArchitecturalActions.FeeAssessed
                aa.ArchitecturalID = uap.ID
                aa.FeeID = fec.FeeID
                aa.StageID = arcS.StageID

                If aa.Save(erMsg) = False Then
                    Return False
                Else
                    uap.StandardActions.Add(aa)
                End If
            Next

            Dim bPrintLetter As Boolean = True

            ' bPrintLetter is fixed True, so the dialog's templates always reach DoTemplates with
            ' printing enabled and the caller's batch.
            DoTemplates(arcTemplates, uap, arcS, erMsg, bPrintLetter, arcDisplayDate, BatchID)

            For Each arcDoc As ArcClasses.ArchitecturalDocument In arcDocuments

                ' Each document first gets a 'Ready to send' item action, which must save before
                ' anything is downloaded.
                Dim apd = New ArcClasses.ArchitecturalAction
                apd.Action = "Ready to send '" & arcDoc.Description & "'"
                apd.ActionDate = arcDisplayDate
                apd.ActionType = Enums.ArchitecturalActions.ArchitecturalDocumentReady
                apd.ArchitecturalID = uap.ID
                apd.DocID = arcDoc.DocumentID
                apd.DocName = arcDoc.Description
                apd.StageID = arcS.StageID

                If apd.Save(erMsg) = False Then
                    Return False
                Else
                    uap.StandardActions.Add(apd)
                End If

                If bPrintLetter Then
                    Try
                        Dim gMgmt As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath

                        Dim tempDir = String.Empty
                        Dim fileTemp = String.Empty
                        Dim dext As String

                        tempDir = gMgmt.Trim() & "temp"
                        fileTemp = arcDoc.Description
                        dext = arcDoc.DocumentType
                        If Not Directory.Exists(tempDir) Then
                            Directory.CreateDirectory(tempDir)
                        End If

                        ' fileTemp starts with a backslash, so tempDir & fileTemp places the file
                        ' inside the temp folder. For example, with tempDoc1 and tempDoc2 present,
                        ' tempDoc3 plus the document type is chosen.
                        Dim fc = 1
                        Dim uapfound = True
                        While uapfound
                            fileTemp = "\tempDoc" & fc & dext
                            If File.Exists(tempDir & fileTemp) Then
                                fc += 1
                            Else
                                uapfound = False
                            End If

                        End While

                        Dim bytH() As Byte = Nothing
                        ' A failed blob download is shown and no file is written. The 'Sent'
                        ' action is still saved, but the storing step below is skipped, because
                        ' the freshly chosen name does not exist on disk.
                        If DT.DownloadObject(bytH, "ArchitecturalDocuments", "ID", "DocBlob", arcDoc.DocumentID, erMsg) = False Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Else

                            Dim pFileStream As New FileStream(tempDir & fileTemp, FileMode.Create, FileAccess.ReadWrite)
                            pFileStream.Write(bytH, 0, bytH.Length)
                            pFileStream.Flush()

                            pFileStream.Close()
                            pFileStream.Dispose()
                            Try
                                ' The file opens in its associated program; a failure to launch is
                                ' ignored.
                                System.Diagnostics.Process.Start(tempDir & fileTemp)
                            Catch ex As Exception

                            End Try
                        End If

                        Dim sentAction = New ArcClasses.ArchitecturalAction
                        sentAction.Action = "Sent '" & arcDoc.Description & "'"
                        sentAction.ActionDate = arcDisplayDate
                        sentAction.ActionType = Enums.ArchitecturalActions.ArchitecturalDocumentSent
                        sentAction.ArchitecturalID = uap.ID
                        sentAction.StageID = arcS.StageID
                        sentAction.DocID = arcDoc.DocumentID
                        sentAction.DocName = arcDoc.Description

                        If sentAction.Save(erMsg) = False Then
                            Return False
                        Else
                            uap.StandardActions.Add(sentAction)
                        End If

                        ' Code added due to the centralize move to server.  On the workstation side the whole file is moved to the server via the upload. Before it was only the blob field that was being saved
                        ' Not the whole file. We have to read this file that we just sent to the server wnd save the file to the blob field.
                        If File.Exists(tempDir & fileTemp) Then
                            Try
                                Dim fStream As FileStream = New FileStream(tempDir & fileTemp, FileMode.Open, FileAccess.Read)
                                ReDim bytH(fStream.Length - 1)
                                fStream.Read(bytH, 0, fStream.Length)
                                fStream.Flush()
                                fStream.Close()
                                fStream.Dispose()
                            Catch ex As Exception
                                Dim dft = tempDir & "tmp.pdf"
                                File.Copy(tempDir & fileTemp, dft)
                                Dim pFileStream As New FileStream(dft, FileMode.Open, FileAccess.Read)
                                ReDim bytH(pFileStream.Length - 1)
                                pFileStream.Read(bytH, 0, pFileStream.Length)

                                pFileStream.Close()

                                File.Delete(dft)
                            End Try

                            Dim savedDocument As New CommonClasses.Document

                            savedDocument.Bin = bytH
                            savedDocument.Extension = (New FileInfo(tempDir & fileTemp)).Extension.TrimStart(".")
                            savedDocument.AddedBy = CStr(SharedObjects.Globals.gUsr.RefID)
                            savedDocument.DisplayOnWeb = False
                            savedDocument.DocTitle = (New FileInfo(tempDir & fileTemp)).Name
                            savedDocument.ItemID = uap.ID
                            savedDocument.ItemType = 78
                            If Not savedDocument.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then
                                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                            End If
                            savedDocument = Nothing
                        End If
                    Catch ex As Exception
                        MsgBox("Error creating document " & arcDoc.Description & "." & vbCrLf & ex.Message)
                    End Try
                End If
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            watch.Stop()
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Sends a letter again through the single-letter path with batch 0, so a fresh batch number is
    ''' drawn, and with the reprint flag set. Exceptions propagate to the caller.
    ''' </summary>
    Public Function ReprintLetter(ByVal aa As ArcClasses.ArchitecturalAction, ByVal stp As ArcClasses.ArcStep, ByVal ArchitecturalID As Integer, ByRef eMsg As String, ByVal src As Violation.ViolationSources, ByRef pDocID As Integer) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Return PrintThisArchitectural(aa, ArchitecturalID, stp, 0, eMsg, src, pDocID, True)

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Sends one letter action in batch batchID (0 draws a fresh batch number), as a first print;
    ''' printedContactIDs returns the contacts whose letter was printed.
    ''' </summary>
    Public Function PrintLetter(ByVal aa As ArcClasses.ArchitecturalAction, ByVal stp As ArcClasses.ArcStep, ByVal ArchitecturalID As Integer, ByVal batchID As Integer, ByRef eMsg As String,
                                ByVal src As Violation.ViolationSources, ByRef pDocID As Integer, ByRef printedContactIDs As List(Of Integer)) As Boolean
        ' The list is replaced before each run, so the caller receives only the contacts printed
        ' by this call.
        mPrintedContactIDs = New List(Of Integer)
        Dim ok As Boolean = PrintThisArchitectural(aa, ArchitecturalID, stp, batchID, eMsg, src, pDocID, False)
        printedContactIDs = mPrintedContactIDs
        Return ok
    End Function

    ''' <summary>
    ''' Generates, optionally lets the user edit, then emails and/or prints the letter for one item
    ''' action. Delivery follows the method read from each generated RTF's hidden header. It logs
    ''' successful sends as step actions under the batch, archives PDFs into pDocID, and offers a
    ''' results report. Generation runs only when PreviouslyPrinted returns False. Exceptions
    ''' propagate to the caller.
    ''' </summary>
    Private Function PrintThisArchitectural(aa As ArcClasses.ArchitecturalAction, ArchitecturalID As Integer, stp As ArcClasses.ArcStep,
                                            batchID As Integer, ByRef eMsg As String, src As Violation.ViolationSources, ByRef pDocID As Integer, bIsReprint As Boolean) As Boolean

        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim primaryPrinter As String

        Dim objectTypeID1 As Enums.ObjectTypes
        Dim results As List(Of SendLetterResult)

        Dim pjLetterItem As PrintLetterJobItem

        Dim isPerviouslyPrinted As Boolean
        Dim lResult As MsgBoxResult
        Dim fi As IO.FileInfo

        Dim bIsOnSecondPrinting As Boolean
        Dim emailPrinter As String

        Dim fromContact As String
        Dim supervisorName As String
        Dim supEmail As String
        Dim fromEmployee As String
        Dim clientName As String

        Dim toRetResult As SendLetterResult

        Dim recipients As List(Of String)

        Dim finRes As Boolean

        Dim ls2 As ArcClasses.ArcStepAction

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            isPerviouslyPrinted = False
            primaryPrinter = ""
            results = New List(Of SendLetterResult)
            bIsOnSecondPrinting = False
            ' The dialog's printer name before any prompt is kept as the email printer and later
            ' passed to PrintRTFDocument along with the chosen primary printer.
            emailPrinter = pd.PrinterSettings.PrinterName

            ' Batch 0 draws a new number from GetNextArcBatch, which is how ReprintLetter and
            ' callers without a batch get one.
            If batchID = 0 Then
                Dim lParam(-1) As OleDb.OleDbParameter
                DT.ExecuteSPScalarInteger("[GetNextArcBatch]", lParam, batchID, "")
            End If

            If stp Is Nothing Then stp = New ArcClasses.ArcStep
            ' When PreviouslyPrinted returns False, generation starts. When it returns True,
            ' nothing is generated and the method returns the isPerviouslyPrinted value it filled
            ' in.
            If Not PreviouslyPrinted(aa.TemplateID, ArchitecturalID, Enums.ObjectTypes.ArcItem, isPerviouslyPrinted, True, Nothing, Nothing) Then
                pjLetterItem = New PrintLetterJobItem
                pjLetterItem.BatchID = batchID
                ' pjItems is cleared so the worker generates documents for this one action only,
                ' replacing any batch left by DoTemplates.
                pjItems.Clear()
                pjLetterItem.JobItemType = Enums.ObjectTypes.ArcItem
                pjLetterItem.ID = ArchitecturalID
                pjLetterItem.ActionID = aa.ArchitecturalActionID
                pjLetterItem.TemplateID = aa.TemplateID
                pjLetterItem.Tag = stp
                pjItems.Add(pjLetterItem)
                ' pe and pjItems must be set before RunWorkerAsync because DoWork reads both. The
                ' modal status form then blocks here until RunWorkerCompleted closes it.
                pe = New CaliberPrinting.PrintEngine
                bwPrepPrinting = New System.ComponentModel.BackgroundWorker
                bwPrepPrinting.RunWorkerAsync()
                Me.fStatus = New frmStatus("Preparing to send this architectural letter.", True, False, False)
                fStatus.ShowDialog()
                If Me.bPrintPrepSuccess Then
                    If pe.Documents.Count > 0 Then
                        ' OkCancel (1) Or AbortRetryIgnore (2) gives style 3, which is
                        ' YesNoCancel. Yes means view and edit each letter first, No means send
                        ' without viewing, and Cancel means stop with False.
                        lResult = MsgBox("There " _
                                         & IIf(pe.Documents.Count = 1, "was ", "were ") _
                                         & pe.Documents.Count _
                                         & " letter" & IIf(pe.Documents.Count = 1, "", "s") _
                                         & " generated for this architectural item.  Would you like to View/Edit " _
                                         & IIf(pe.Documents.Count = 1, "this", "these") _
                                         & " letter" & IIf(pe.Documents.Count = 1, "", "s") & " now?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "View/Edit Letter" & IIf(pe.Documents.Count = 1, "", "s"))
                        If lResult <> MsgBoxResult.Cancel Then
                            'first we display the documents if necessary

                            For Each doc As CaliberPrinting.PrintDocument In pe.Documents

                                Dim rtfStr As String = File.ReadAllText(doc.FilePathRTF)
                                Dim viewFailed As Boolean = False
                                Dim viewMsg As String = ""

                                Dim local As String = doc.FilePathRTF
                                Dim emailFile As String = doc.FilePathPDF

                                objectTypeID1 = Enums.ObjectTypes.AccountContact

                                'get delivery method information from rtf document
                                Dim sessionID As Integer
                                Dim deliveryMethod As Enums.DeliveryMethods
                                ' The header runs up to the first '}' and is stripped of its
                                ' '{\rtf1\v{' prefix, then split on '|'. For example,
                                ' '{\rtf1\v{17|3|1|9}' gives parts 17, 3, 1 and 9: contact ID,
                                ' object type, delivery method and a fourth value.
                                Dim headerParts() As String = rtfStr.Substring(0, rtfStr.IndexOf("}")).Replace("{\rtf1\v{", "").Replace("}", "").Split("|")

                                If headerParts.Length >= 4 Then
                                    sessionID = CInt(headerParts(0))
                                    objectTypeID1 = CInt(headerParts(1))
                                    deliveryMethod = CInt(headerParts(2))
                                    Dim prID = CInt(headerParts(3))
                                End If

                                If lResult = MsgBoxResult.Yes Then
                                    ' A failed edit is remembered, and both the email and print
                                    ' results for this document then carry the view error instead
                                    ' of sending.
                                    If ViewEditDocument(doc.FilePathRTF, eMsg) = False Then
                                        viewFailed = True
                                        viewMsg = eMsg
                                    End If
                                End If

                                rtfStr = File.ReadAllText(doc.FilePathRTF)

                                If Not viewFailed Then
                                    ' The RTF, possibly edited, is converted to the PDF that email
                                    ' attaches, then archived. pDocID returns the archive ID that
                                    ' the step actions reference.
                                    If SaveRTFDocumentAs(doc.FilePathRTF, doc.FilePathPDF, 2, eMsg) Then
                                        Dim sf As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                                        fi = New FileInfo(doc.FilePathPDF)
                                        SaveDocToArchive1(fi.DirectoryName & "\", fi.Name, sessionID, Enums.ObjectTypes.AccountContact, ArchitecturalID, Enums.ObjectTypes.ArcItem, aa.TemplateID, pDocID, eMsg)
                                    End If

                                    Dim resendAsPrint As Boolean = False
                                    ' Email and Both go through sending. A failed send for
                                    ' Email-only sets resendAsPrint so the print branch below runs
                                    ' for the same document.
                                    If deliveryMethod = Enums.DeliveryMethods.Email OrElse deliveryMethod = Enums.DeliveryMethods.Both Then

                                        fromContact = ""
                                        supervisorName = ""
                                        supEmail = ""
                                        fromEmployee = ""
                                        clientName = ""

                                        toRetResult = New SendLetterResult(Enums.ObjectTypes.AccountContact, sessionID)
                                        recipients = New List(Of String)
                                        recipients.Add(emailFile)
                                        toRetResult.DeliveryMethod = Enums.DeliveryMethods.Email

                                        If viewFailed Then
                                            toRetResult.Success = False
                                            toRetResult.FailReason = viewMsg
                                        Else

                                            GetEmailParameters(objectTypeID1, sessionID, mClientID, mGroupID, fromContact, fromEmployee, supervisorName, supEmail, clientName)
                                            toRetResult.Address = fromContact

                                            Dim emailSender As New EmailLibrary.Email(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailProviders.SmtpClient)

                                            ''NEW CODE FOR SEND EMAIL WITH GRAPH SUPPORT
                                            If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)) Then

                                                ' Splits on ';' and drops blank entries and exact
                                                ' duplicates before building the 'to' list.
                                                Dim strTo As String = fromContact

                                                'Convert semi-colon delimited strTo string into a Collection (NOTE: Eventually EmailAddresses should be a collection to begin with.)
                                                Dim toList As List(Of String) = New List(Of String)
                                                Dim contentLines() As String = strTo.Split(";")
                                                For index = 0 To contentLines.Length - 1
                                                    If Not contentLines(index).Trim = "" And Not toList.Contains(contentLines(index)) Then toList.Add(contentLines(index))
                                                Next
                                                Dim newAttachments As List(Of AttachmentHelper) = New List(Of AttachmentHelper)
                                                For Each oAttachment As String In recipients
                                                    newAttachments.Add(New AttachmentHelper(oAttachment))
                                                Next

                                                Dim fieldCodes As New List(Of FieldCodeHelper)
                                                fieldCodes.AddRange(New FieldCodeHelper() {New FieldCodeHelper("[Name]", fromEmployee),
                                                                                           New FieldCodeHelper("[Manager]", supervisorName),
                                                                                           New FieldCodeHelper("[ManagerEmail]", supEmail),
                                                                                           New FieldCodeHelper("[ClientName]", clientName),
                                                                                           New FieldCodeHelper("[WONum]", ""),
                                                                                           New FieldCodeHelper("[WorkOrderNumber]", ""),
                                                                                           New FieldCodeHelper("[ViolationNumber]", "")})
                                                ' The document's reference type and ID are passed
                                                ' along with the send. Only the PDF path is
                                                ' attached.
                                                toRetResult.Success = emailSender.SendEmail(EmailLibrary.Email.EmailSettingTypes.GlobalArc, False, toList, Nothing, newAttachments, "", "", eMsg, fieldCodes, Nothing, False, doc.RefType, doc.RefID, Nothing)

                                            Else
                                                toRetResult.Success = SendEmail(fromContact, supEmail, supervisorName, New ArrayList, recipients, EmailFactory.Email.Setting.EmailSettingTypes.GlobalArc, eMsg)
                                            End If

                                            ' On failure the reason's trailing period is replaced.
                                            ' For example, 'No address.' becomes 'No address
                                            ' (printed instead).', but only for Email-only
                                            ' letters, which are then printed.
                                            If toRetResult.Success = False Then

                                                toRetResult.FailReason = eMsg

                                                If deliveryMethod = Enums.DeliveryMethods.Email Then
                                                    resendAsPrint = True
                                                    toRetResult.FailReason = IIf(toRetResult.FailReason.EndsWith("."), toRetResult.FailReason.Substring(0, toRetResult.FailReason.Length - 1), toRetResult.FailReason) & " (printed instead)."
                                                End If

                                            Else
                                                ls2 = New ArcClasses.ArcStepAction
                                                ls2.BatchID = batchID
                                                ls2.ActionDate = pjLetterItem.AsOfDate

                                                ls2.ArcID = pjLetterItem.ID
                                                ls2.StageID = stp.StageID
                                                ls2.StepID = stp.StepID

                                                If bIsOnSecondPrinting Then
                                                    ls2.StepText = "Reprinted and Emailed '" & stp.TemplateName & "' for " & toRetResult.Recipient & ", to " & toRetResult.Address
                                                    ls2.StepType = Enums.ArcStepActions.ReprintedLetter
                                                Else

                                                    ls2.StepText = "Emailed '" & stp.TemplateName & "' for " & toRetResult.Recipient & ", to " & toRetResult.Address
                                                    ls2.StepType = Enums.ArcStepActions.EmailedLetter
                                                End If

                                                ls2.TemplateID = pjLetterItem.TemplateID
                                                ls2.RefID = pDocID
                                                ls2.Save(eMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                                            End If

                                        End If
                                        results.Add(toRetResult)

                                    End If

                                    ' AndAlso binds tighter than OrElse, so this reads: Print, or
                                    ' Both, or (Email and the email failed).
                                    If deliveryMethod = Enums.DeliveryMethods.Print OrElse deliveryMethod = Enums.DeliveryMethods.Both OrElse deliveryMethod = Enums.DeliveryMethods.Email AndAlso resendAsPrint Then

                                        toRetResult = New SendLetterResult(Enums.ObjectTypes.AccountContact, sessionID)
                                        toRetResult.DeliveryMethod = Enums.DeliveryMethods.Print

                                        If viewFailed Then
                                            toRetResult.Success = False
                                            toRetResult.FailReason = viewMsg
                                        Else

                                            finRes = False

                                            ' The printer dialog appears at most once per run
                                            ' unless it is cancelled. Cancelling skips this
                                            ' document and leaves primaryPrinter empty, so the
                                            ' next document prompts again.
                                            If primaryPrinter = "" Then

                                                If pd.ShowDialog = Windows.Forms.DialogResult.OK Then
                                                    primaryPrinter = pd.PrinterSettings.PrinterName
                                                Else
                                                    finRes = True

                                                End If

                                            End If

                                            If Not finRes Then

                                                toRetResult.Success = PrintRTFDocument(doc.FilePathRTF, emailPrinter, primaryPrinter, eMsg)
                                                If toRetResult.Success = False Then
                                                    toRetResult.FailReason = eMsg

                                                Else
                                                    ls2 = New ArcClasses.ArcStepAction
                                                    ls2.BatchID = batchID
                                                    ls2.ActionDate = Date.Now
                                                    ls2.ArcID = pjLetterItem.ID
                                                    ls2.StageID = stp.StageID
                                                    ls2.StepID = stp.StepID

                                                    If bIsOnSecondPrinting Then
                                                        ls2.StepText = "Reprinted '" & stp.TemplateName & "' for " & toRetResult.Recipient
                                                        ls2.StepType = Enums.ArcStepActions.ReprintedLetter
                                                    Else

                                                        ls2.StepText = "Printed '" & stp.TemplateName & "' for " & toRetResult.Recipient
                                                        ls2.StepType = Enums.ArcStepActions.PrintedLetter
                                                    End If

                                                    ls2.TemplateID = stp.TemplateID
                                                    ls2.RefID = pDocID
                                                    ls2.Save(eMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                                                    ' Only successful prints record the contact ID
                                                    ' parsed from the header, which PrintLetter then
                                                    ' hands back to its caller.
                                                    mPrintedContactIDs.Add(sessionID)
                                                End If

                                            Else

                                                toRetResult.FailReason = "User skipped the printing of this letter"

                                            End If

                                        End If
                                        results.Add(toRetResult)

                                    End If

                                End If

                            Next

                            ' An empty result list returns False. Otherwise the user may open a
                            ' report of every attempt, titled with the action's template name.
                            If results.Count > 0 Then

                                Dim yn As MsgBoxResult = MsgBox("The 'Send Architectural Letter' function is complete.  Would you like to see the results?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Success: View Results")

                                If yn = MsgBoxResult.Yes Then RunSendLetterReport(results, aa.TemplateName)

                            Else

                                Return False

                            End If

                        Else
                            Return False
                        End If

                    Else
                        MsgBox("A letter was not generated for this architectural item.", MsgBoxStyle.Exclamation, "No Letters Generated")
                        Return False

                    End If
                Else
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False

                End If
            Else
                ' On this path no document is generated, and the flag filled in by
                ' PreviouslyPrinted alone decides the return value.
                bIsOnSecondPrinting = isPerviouslyPrinted
                If Not bIsOnSecondPrinting Then Return False
            End If

            Return True

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Function
    ''' <summary>
    ''' Prints the job items that DoTemplates placed in pjItems as one batch. It follows the same
    ''' generate, edit, email and print sequence as PrintThisArchitectural, but reads the item,
    ''' stage, step and template from each document's job. It returns False when generation fails,
    ''' nothing is generated, the user cancels, or no result is produced. Exceptions propagate to
    ''' the caller.
    ''' </summary>
    Public Function PrintTheseArchitecturalLetters(batchID As Integer, ByRef eMsg As String, src As Violation.ViolationSources) As Boolean
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters", throttle:=True)
        Dim primaryPrinter As String

        Dim objectTypeID1 As Enums.ObjectTypes
        Dim results As List(Of SendLetterResult)

        Dim reqID As Integer
        Dim lResult As MsgBoxResult
        Dim fi As IO.FileInfo

        Dim emailPrinter As String
        Dim pDocID As Integer

        Dim fromContact As String
        Dim supervisorName As String
        Dim supEmail As String
        Dim fromEmployee As String
        Dim clientName As String

        Dim toRetResult As SendLetterResult

        Dim recipients As List(Of String)

        Dim finRes As Boolean

        Dim ls2 As ArcClasses.ArcStepAction

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            primaryPrinter = ""
            results = New List(Of SendLetterResult)
            emailPrinter = pd.PrinterSettings.PrinterName
            pDocID = 0

            If batchID = 0 Then
                Dim lParam(-1) As OleDb.OleDbParameter
                DT.ExecuteSPScalarInteger("[GetNextArcBatch]", lParam, batchID, "")
            End If

            ' A fresh engine and worker are created for each run. DoWork reads pjItems as left by
            ' DoTemplates.
            pe = New CaliberPrinting.PrintEngine
            bwPrepPrinting = New System.ComponentModel.BackgroundWorker
            bwPrepPrinting.RunWorkerAsync()
            Me.fStatus = New frmStatus("Preparing to send this architectural letter.", True, False, False)
            fStatus.ShowDialog()
            If Me.bPrintPrepSuccess Then
                If pe.Documents.Count > 0 Then
                    ' Style 3 (OkCancel Or AbortRetryIgnore) shows Yes, No and Cancel: Yes edits
                    ' before sending, No sends directly, and Cancel returns False.
                    lResult = MsgBox("There " _
                                     & IIf(pe.Documents.Count = 1, "was ", "were ") _
                                     & pe.Documents.Count _
                                     & " letter" & IIf(pe.Documents.Count = 1, "", "s") _
                                     & " generated for this architectural item.  Would you like to View/Edit " _
                                     & IIf(pe.Documents.Count = 1, "this", "these") _
                                     & " letter" & IIf(pe.Documents.Count = 1, "", "s") & " now?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "View/Edit Letter" & IIf(pe.Documents.Count = 1, "", "s"))
                    If lResult <> MsgBoxResult.Cancel Then
                        'first we display the documents if necessary

                        For Each doc As CaliberPrinting.PrintDocument In pe.Documents

                            Dim rtfStr As String = File.ReadAllText(doc.FilePathRTF)
                            Dim viewFailed As Boolean = False
                            Dim viewMsg As String = ""

                            Dim local As String = doc.FilePathRTF
                            Dim emailFile As String = doc.FilePathPDF

                            objectTypeID1 = Enums.ObjectTypes.AccountContact

                            'get delivery method information from rtf document
                            Dim sessionID As Integer
                            Dim deliveryMethod As Enums.DeliveryMethods
                            ' Same header layout as in PrintThisArchitectural: contact ID, object
                            ' type, delivery method and a fourth value, separated by '|' before
                            ' the first '}'.
                            Dim headerParts() As String = rtfStr.Substring(0, rtfStr.IndexOf("}")).Replace("{\rtf1\v{", "").Replace("}", "").Split("|")

                            If headerParts.Length >= 4 Then
                                sessionID = CInt(headerParts(0))
                                objectTypeID1 = CInt(headerParts(1))
                                deliveryMethod = CInt(headerParts(2))
                                Dim prID = CInt(headerParts(3))
                            End If

                            If lResult = MsgBoxResult.Yes Then
                                If ViewEditDocument(doc.FilePathRTF, eMsg) = False Then
                                    viewFailed = True
                                    viewMsg = eMsg
                                End If
                            End If

                            rtfStr = File.ReadAllText(doc.FilePathRTF)

                            ' Each generated document points back to its job item. The job's Tag
                            ' is the ArcStep queued by DoTemplates and supplies the stage, step
                            ' and template, while the job's ID is the item ID.
                            Dim j = doc.Job

                            Dim cv = CType(j.Tag, ArcClasses.ArcStep)

                            reqID = j.ID

                            If Not viewFailed Then
                                If SaveRTFDocumentAs(doc.FilePathRTF, doc.FilePathPDF, 2, eMsg) Then
                                    Dim sf As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                                    fi = New FileInfo(doc.FilePathPDF)
                                    ' pDocID is shared across the documents of this run and is
                                    ' updated by each archive call before the step actions read
                                    ' it.
                                    SaveDocToArchive1(fi.DirectoryName & "\", fi.Name, sessionID, Enums.ObjectTypes.AccountContact, reqID, Enums.ObjectTypes.ArcItem, cv.TemplateID, pDocID, eMsg)

                                End If

                                Dim resendAsPrint As Boolean = False
                                If deliveryMethod = Enums.DeliveryMethods.Email OrElse deliveryMethod = Enums.DeliveryMethods.Both Then

                                    fromContact = ""
                                    supervisorName = ""
                                    supEmail = ""
                                    fromEmployee = ""
                                    clientName = ""

                                    toRetResult = New SendLetterResult(Enums.ObjectTypes.AccountContact, sessionID)
                                    recipients = New List(Of String)
                                    recipients.Add(emailFile)
                                    toRetResult.DeliveryMethod = Enums.DeliveryMethods.Email

                                    If viewFailed Then
                                        toRetResult.Success = False
                                        toRetResult.FailReason = viewMsg
                                    Else

                                        GetEmailParameters(objectTypeID1, sessionID, mClientID, mGroupID, fromContact, fromEmployee, supervisorName, supEmail, clientName)
                                        toRetResult.Address = fromContact

                                        Dim emailSender As New EmailLibrary.Email(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), EmailLibrary.Email.EmailProviders.SmtpClient)

                                        ''NEW CODE FOR SEND EMAIL WITH GRAPH SUPPORT
                                        If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)) Then

                                            Dim strTo As String = fromContact

                                            'Convert semi-colon delimited strTo string into a Collection (NOTE: Eventually EmailAddresses should be a collection to begin with.)
                                            Dim toList As List(Of String) = New List(Of String)
                                            Dim contentLines() As String = strTo.Split(";")
                                            For index = 0 To contentLines.Length - 1
                                                If Not contentLines(index).Trim = "" And Not toList.Contains(contentLines(index)) Then toList.Add(contentLines(index))
                                            Next
                                            Dim newAttachments As List(Of AttachmentHelper) = New List(Of AttachmentHelper)
                                            For Each oAttachment As String In recipients
                                                newAttachments.Add(New AttachmentHelper(oAttachment))
                                            Next

                                            Dim fieldCodes As New List(Of FieldCodeHelper)
                                            fieldCodes.AddRange(New FieldCodeHelper() {New FieldCodeHelper("[Name]", fromEmployee),
                                                                                       New FieldCodeHelper("[Manager]", supervisorName),
                                                                                       New FieldCodeHelper("[ManagerEmail]", supEmail),
                                                                                       New FieldCodeHelper("[ClientName]", clientName),
                                                                                       New FieldCodeHelper("[WONum]", ""),
                                                                                       New FieldCodeHelper("[WorkOrderNumber]", ""),
                                                                                       New FieldCodeHelper("[ViolationNumber]", "")})
                                            toRetResult.Success = emailSender.SendEmail(EmailLibrary.Email.EmailSettingTypes.GlobalArc, False, toList, Nothing, newAttachments, "", "", eMsg, fieldCodes, Nothing, False, doc.RefType, doc.RefID, Nothing)

                                        Else
                                            toRetResult.Success = SendEmail(fromContact, supEmail, supervisorName, New ArrayList, recipients, EmailFactory.Email.Setting.EmailSettingTypes.GlobalArc, eMsg)
                                        End If

                                        If toRetResult.Success = False Then

                                            toRetResult.FailReason = eMsg

                                            ' Only Email-only letters fall back to printing after
                                            ' a failed send. 'Both' letters are printed by the
                                            ' branch below anyway.
                                            If deliveryMethod = Enums.DeliveryMethods.Email Then
                                                resendAsPrint = True
                                                toRetResult.FailReason = IIf(toRetResult.FailReason.EndsWith("."), toRetResult.FailReason.Substring(0, toRetResult.FailReason.Length - 1), toRetResult.FailReason) & " (printed instead)."
                                            End If

                                        Else
                                            ls2 = New ArcClasses.ArcStepAction
                                            ls2.BatchID = batchID
                                            ls2.ActionDate = j.AsOfDate
                                            ls2.ArcID = j.ID
                                            ls2.StageID = cv.StageID
                                            ls2.StepID = cv.StepID

                                            ls2.StepText = "Emailed '" & cv.TemplateName & "' for " & toRetResult.Recipient & ", to " & toRetResult.Address
                                            ls2.StepType = Enums.ArcStepActions.EmailedLetter

                                            ls2.TemplateID = j.TemplateID
                                            ls2.RefID = pDocID
                                            ls2.Save(eMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                                        End If

                                    End If
                                    results.Add(toRetResult)

                                End If

                                ' AndAlso binds tighter than OrElse: Print, or Both, or (Email and
                                ' the email failed).
                                If deliveryMethod = Enums.DeliveryMethods.Print OrElse deliveryMethod = Enums.DeliveryMethods.Both OrElse deliveryMethod = Enums.DeliveryMethods.Email AndAlso resendAsPrint Then

                                    toRetResult = New SendLetterResult(Enums.ObjectTypes.AccountContact, sessionID)
                                    toRetResult.DeliveryMethod = Enums.DeliveryMethods.Print

                                    If viewFailed Then
                                        toRetResult.Success = False
                                        toRetResult.FailReason = viewMsg
                                    Else

                                        finRes = False

                                        ' The printer prompt is shown once per run. Cancelling
                                        ' skips this document and re-prompts for the next.
                                        If primaryPrinter = "" Then

                                            If pd.ShowDialog = Windows.Forms.DialogResult.OK Then
                                                primaryPrinter = pd.PrinterSettings.PrinterName
                                            Else
                                                finRes = True

                                            End If

                                        End If

                                        If Not finRes Then

                                            toRetResult.Success = PrintRTFDocument(doc.FilePathRTF, emailPrinter, primaryPrinter, eMsg)
                                            If toRetResult.Success = False Then
                                                toRetResult.FailReason = eMsg

                                            Else
                                                ls2 = New ArcClasses.ArcStepAction
                                                ls2.BatchID = batchID
                                                ls2.ActionDate = Date.Now
                                                ls2.ArcID = j.ID
                                                ls2.StageID = cv.StageID
                                                ls2.StepID = cv.StepID

                                                ls2.StepText = "Printed '" & cv.TemplateName & "' for " & toRetResult.Recipient
                                                ls2.StepType = Enums.ArcStepActions.PrintedLetter

                                                ls2.TemplateID = cv.TemplateID
                                                ls2.RefID = pDocID
                                                ls2.Save(eMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                                            End If

                                        Else

                                            toRetResult.FailReason = "User skipped the printing of this letter"

                                        End If

                                    End If
                                    results.Add(toRetResult)

                                End If

                            End If

                        Next

                        If results.Count > 0 Then

                            Dim yn As MsgBoxResult = MsgBox("The 'Send Architectural Letter' function is complete.  Would you like to see the results?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Success: View Results")

                            ' The report is titled with the first job item's template name, even
                            ' when the batch held several templates.
                            If yn = MsgBoxResult.Yes Then RunSendLetterReport(results, pjItems.FirstOrDefault().TemplateName)

                        Else

                            Return False

                        End If
                    Else
                        Return False
                    End If
                Else
                    MsgBox("A letter was not generated for this architectural item.", MsgBoxStyle.Exclamation, "No Letters Generated")
                    Return False
                End If
            Else
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw

        Finally
            watch.Stop()

        End Try

    End Function
    ''' <summary>
    ''' Returns the first row of LoadPostingCode as a PostingCode. It returns Nothing when the query
    ''' fails, returns no rows, or throws.
    ''' </summary>
    Private Function LoadPostingCode(pcid As Integer) As CaliberData.PostingCode
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim pCode As CaliberData.PostingCode = Nothing

        Try
            Dim s As String
            Dim ds As DataSet
            Dim et As String = ""
            Dim dr As DataRow

            s = ""
            s = "EXEC LoadPostingCode " & xNullFunctions.iNull(pcid, 1, True)
            ds = New DataSet
            If DT.SelectFill(s, "PC", ds, et) Then
                For Each dr In ds.Tables("PC").Rows
                    pCode = New CaliberData.PostingCode(dr)
                    Exit For
                Next
            End If
        Catch ex As Exception
            pCode = Nothing
        End Try
        Return pCode

    End Function
    ''' <summary>
    ''' Posts one AR transaction for a fee through a TransactionProcess using the posting code's
    ''' cost center for the group. It returns the new transaction's ID through TransactionID. A
    ''' failed posting or any exception, including a Nothing posting code, returns False with erMsg
    ''' set.
    ''' </summary>
    Private Function PostArchitecturalFee(pc As CaliberData.PostingCode, FeeDescription As String, arB As Enums.AccountingBasis, amount As Decimal, ClientID As Integer, GroupID As Integer, PostingDate As Date, TacctID As Integer, CurUnitAccountID As Integer, ByRef TransactionID As Integer, ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim art As New ARTransaction
            ' An empty description falls back to the code's line item description, or to the
            ' posting code itself when that is empty too. For example, '' with line item '' and
            ' code 'ARC' gives 'ARC'.
            If FeeDescription = "" Then
                FeeDescription = IIf(pc.LineItemDescription = "", pc.PostingCode, pc.LineItemDescription)
            End If

            art.ARBasis = arB
            art.Amount = amount
            art.ClientID = ClientID
            art.PostingCode = pc
            art.PostingCodeID = pc.ID

            art.Description = FeeDescription
            art.PostingDate = PostingDate.ToShortDateString

            art.Source = Enums.TransactionSources.Architectural
            art.SplitLinkID = 0
            art.TAcctID = TacctID
            art.UnitAccountID = CurUnitAccountID
            art.PaymentType = -1
            ' The same group-based cost center fills both cost center fields and seeds the
            ' transaction process below.
            art.CCID = pc.CostCenterIDByGroup(GroupID)
            art.CostCenterID = art.CCID

            ' The process wraps this single transaction. After PostAR succeeds, the transaction's
            ' ID is read back from the process's first entry.
            Dim tp As New Common_Objects.TransactionProcess(pc.CostCenterIDByGroup(GroupID))

            tp.Amount = art.Amount
            tp.ARTransactions.Add(art)
            tp.Description = art.Description
            tp.PostingCode = art.PostingCode(DT)
            tp.PostingDate = art.PostingDate
            tp.Source = CaliberData.GeneralLedgerEntry.GLSources.Architectural
            If tp.PostAR(DT, 0, erMsg, False) = False Then
                Return False
            Else
                TransactionID = CType(tp.ARTransactions(0), ARTransaction).ID
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False

        Finally
            watch.Stop()

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs on the worker thread. It fills pe.Documents from pjItems and records the outcome in
    ''' bPrintPrepSuccess. The failure message box is raised from this thread before the status form
    ''' is closed.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")

        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            Dim m As String = ""
            Dim tStr As String = String.Empty

            bPrintPrepSuccess = pe.GenerateDocuments(pjItems, m, tStr, False, 0, 0)

            If bPrintPrepSuccess = False Then
                MsgBox(m, MsgBoxStyle.Exclamation, "Print Preparation Error")
            End If

        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try

    End Sub

    ''' <summary>
    ''' Raised after DoWork finishes or throws. Closing fStatus ends the ShowDialog call that the
    ''' print method is waiting on, so the method can read pe and bPrintPrepSuccess.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted
        MethodTimeLogger.Enter([Namespace]:="Shared.Architectural Letters")
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            Me.fStatus.Close()
        Catch ex As Exception
            Throw
        Finally
            watch.Stop()
        End Try
    End Sub
End Class
