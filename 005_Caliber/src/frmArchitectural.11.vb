' Handles the workflow actions on an architectural request form: approving, rejecting or manually
' advancing the request to another stage, processing the checked steps of the current stage,
' reversing or viewing fees tied to receivable transactions, and opening printed letters. The
' handlers share the form-level fields mArcProcess (the stage list), mArcItem (the request) and
' mCurStage (the current stage), and each stage or step change goes through an
' ArchitecturalProcessing object built from the global connection settings. After a change that is
' applied, ReloadArchitectural refreshes the form. Every method follows the same pattern: log
' entry, start a stopwatch, log and rethrow any escaping exception, and log the elapsed time in
' Finally, even on Exit Sub or Return.
#Region "Imports"
Imports System.Data.OleDb
Imports ArcClasses
Imports ControlsLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports BelteLin
Imports DocumentAutomation
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports SharedObjects
#End Region

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"
#End Region

    ''' <summary>
    ''' Moves the request to the process's approval stage. The confirmation wording depends on
    ''' whether AllItemsDone reports open steps, and answering No to either prompt leaves the
    ''' request unchanged.
    ''' </summary>
    Private Sub btnApprove_Click(sender As System.Object, e As System.EventArgs) Handles btnApprove.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            If AllItemsDone() = False Then

                If MsgBox("Not all steps in this stage are complete, do you wish to continue anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub

            Else

                If MsgBox("Are you sure that you wish to move this architectural request to accepted status?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub

            End If

            Dim mNewStage As ArcClasses.ArchitecturalStage = Nothing

            ' The loop does not stop at the first match, so when several stages are flagged as
            ' approval stages the last one in mArcProcess.Stages wins; e.g. flags at positions 2
            ' and 5 select position 5.
            For Each stage As ArcClasses.ArchitecturalStage In mArcProcess.Stages
                If stage.ApprovalStage = True Then mNewStage = stage
            Next

            Dim ArcProcessor As New ArchitecturalProcessing(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
            Dim ss As String = ""

            If mNewStage IsNot Nothing Then
                ' ss carries AdvanceStage's message back. It is shown only when the call fails and
                ' ss is non-empty, so a failure with no text is silent.
                If Not ArcProcessor.AdvanceStage(mArcProcess, mNewStage, mArcItem, ss) AndAlso ss <> "" Then
                    MsgBox(ss, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If
                ' This reload runs whether or not AdvanceStage succeeded.
                ReloadArchitectural()
            Else
                MsgBox("There is no appropriate Approval Step for this process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try

    End Sub

    ''' <summary>
    ''' Moves the request to the process's rejection stage. Unlike approval, it does not check
    ''' AllItemsDone, and a failed advance stops before the reload.
    ''' </summary>
    Private Sub btnReject_Click(sender As System.Object, e As System.EventArgs) Handles btnReject.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            If MsgBox("Are you sure that you wish to move this architectural request to rejected status?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub

            Dim mNewStage As ArcClasses.ArchitecturalStage = Nothing

            For Each stage As ArcClasses.ArchitecturalStage In mArcProcess.Stages
                ' As with approval, the last stage flagged as a rejection stage is the one used.
                If stage.RejectionStage = True Then mNewStage = stage
            Next

            Dim ArcProcessor As New ArchitecturalProcessing(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
            Dim ss As String = ""

            If mNewStage IsNot Nothing Then
                ' On failure the message is shown even when ss is empty, and the early exit skips
                ' ReloadArchitectural.
                If Not ArcProcessor.AdvanceStage(mArcProcess, mNewStage, mArcItem, ss) Then
                    MsgBox(ss, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ReloadArchitectural()
            Else
                MsgBox("There is no appropriate Rejection Step for this process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try

    End Sub

    ''' <summary>
    ''' Lets the user choose any ordinary stage (neither approval nor rejection) as the next stage.
    ''' The stage after the current one is offered as the default.
    ''' </summary>
    Private Sub btnAdvanceStage_Click(sender As Object, e As EventArgs) Handles btnAdvanceStage.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            ' OrElse short-circuits, so the warning prompt appears only when AllItemsDone is
            ' False. Any answer other than No proceeds.
            If AllItemsDone() = True OrElse MsgBox("Not all steps in this stage are complete, do you wish to continue anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") <> MsgBoxResult.No Then

                Dim mItems As New List(Of SharedObjects.ComboObj)
                Dim defFollowing As Integer = 0
                ' nxt is raised when the loop meets the current stage and is consumed by the next
                ' ordinary stage. Example: ordinary stage IDs 10, 20, 30 with current stage 20
                ' give defFollowing 30. If the current stage is the last ordinary one, or
                ' mCurStage is Nothing, defFollowing stays 0.
                Dim nxt As Boolean = False

                For Each stage As ArcClasses.ArchitecturalStage In mArcProcess.Stages
                    If (stage.ApprovalStage = False And stage.RejectionStage = False) Then
                        mItems.Add(New SharedObjects.ComboObj(stage.StageID, stage.StageName, stage))

                        ' This test runs before the current-stage test, so the current stage
                        ' itself never becomes the default; only a later ordinary stage can.
                        If nxt And defFollowing = 0 Then
                            defFollowing = stage.StageID
                            nxt = False
                        End If

                        If mCurStage IsNot Nothing AndAlso
                            stage.StageID = mCurStage.StageID Then nxt = True
                    End If
                Next

                ' defFollowing is passed as the preselected ID. SelectedID is then matched back
                ' against the same mItems list.
                Dim fl = New frmSelectFromList(mItems, "Select Stage", "Select Next Stage", defFollowing)
                If fl.ShowDialog() = DialogResult.OK Then

                    Dim mNewStage As ArcClasses.ArchitecturalStage = Nothing

                    For Each mItem In mItems
                        ' Each ComboObj carries its stage in Tag, so the chosen stage object is
                        ' recovered without another lookup.
                        If mItem.ID = fl.SelectedID Then mNewStage = CType(mItem.Tag, ArcClasses.ArchitecturalStage)
                    Next

                    Dim ArcProcessor As New ArchitecturalProcessing(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
                    Dim ss As String = ""

                    ' A failure with a non-empty message is shown and ends the handler. A failure
                    ' with an empty message falls through to the reload, just like a success.
                    If ArcProcessor.AdvanceStage(mArcProcess, mNewStage, mArcItem, ss) = False Then
                        If ss <> "" Then
                            MsgBox(ss, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If

                    ReloadArchitectural()

                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try
    End Sub

    ''' <summary>
    ''' Sends the checked, not yet completed steps of the current stage for processing. mCurStage
    ''' must be set, because its GFSteps are read directly.
    ''' </summary>
    Private Sub btnProcessSteps_Click(sender As Object, e As EventArgs) Handles btnProcessSteps.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim mStepList As New ArrayList

            For Each mStep In mCurStage.GFSteps
                If mStep.Selected = True AndAlso mStep.ArcStep.ActionComplete = False Then
                    ' The approval count shown on the grid row is copied into the step before the
                    ' step is queued, so ProcessSteps receives the grid's value.
                    mStep.ArcStep.ActualApprovals = mStep.ApprovalCount
                    mStepList.Add(mStep.ArcStep)
                End If
            Next

            Dim ss As String = ""

            ' When no eligible step is checked, nothing is processed and no message is shown.
            If mStepList.Count > 0 Then

                Dim mBatch1 As Integer = 0
                Dim prms1 As OleDbParameter() = {}
                Dim ss1 As String = ""
                ' Fetches a batch number from the parameterless GetNextArcBatch procedure into
                ' mBatch1. That one number is passed with every step in this call.
                Globals.DT.ExecuteSPScalarInteger("[GetNextArcBatch]", prms1, mBatch1, ss1)

                ' Today's date is passed for both date arguments of ProcessSteps.
                Dim mEffectiveDate As Date = Date.Today

                Dim ArcProcessor As New ArchitecturalProcessing(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)

                If ArcProcessor.ProcessSteps(mStepList, mArcItem, mEffectiveDate, mEffectiveDate, mCurStage, mBatch1, ss) = False Then
                    MsgBox(ss, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The main window's status text and progress value are reset only after a
                ' successful run; a failed run exits first.
                Globals.fMain.StatusText = ""
                Globals.fMain.StatusBarValue = 0

                ReloadArchitectural()

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the grid row's wrapper and its ArcStep, and leaves the handler when either is
    ''' Nothing.
    ''' </summary>
    Private Sub gvSteps_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gvSteps.RowStyle

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            ' The inner Try swallows any exception from the row lookup, so an error while styling
            ' a row never reaches the outer handler or interrupts grid painting.
            Try

                ' DevExpress uses negative row handles for group and special rows, so only data
                ' rows are looked up.
                If e.RowHandle > -1 Then
                    Dim g As GridFriendlyArcStep = CType(gvSteps.GetRow(e.RowHandle), GridFriendlyArcStep)
                    If g Is Nothing Then Exit Sub
                    Dim arcstep As ArcClasses.ArcStep = g.ArcStep
                    If arcstep Is Nothing Then Exit Sub
                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try
    End Sub

    ''' <summary>
    ''' Makes the given unit current in the global core and opens the account dashboard for it. It
    ''' is public, and bbiViewFee_ItemClick uses it before it navigates to a transaction.
    ''' </summary>
    Public Sub OpenAccountDashboard(unitid As Integer, groupid As Integer)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {unitid, groupid}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Globals.gCore.CurrentUnit = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, unitid)

            ' A Nothing result means the unit is not yet loaded. The group's unit stubs are loaded
            ' and the lookup is repeated once.
            If Globals.gCore.CurrentUnit Is Nothing Then
                Dim mGroup As Common_Objects.Group = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, groupid)
                Globals.gCore.Units.LoadStubs(mGroup, "")
                Globals.gCore.CurrentUnit = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, unitid)
            End If

            Globals.fMain.uAdmin.OpenAccountDashboard()

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try
    End Sub

    ''' <summary>
    ''' Reverses the receivable transaction behind the selected fee and then deletes the fee record.
    ''' A fee whose ARTransactionID is 0 is ignored.
    ''' </summary>
    Private Sub bbiReverseFee_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiReverseFee.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            If dgFees.SelectedRows.Count > 0 Then

                Dim mFee As ArcClasses.ArcFee = dgFees.SelectedRows(0).Tag

                ' AndAlso keeps the prompt from appearing for fees without a transaction. In the
                ' YesNoCancel prompt only Yes proceeds; No and Cancel both do nothing.
                If mFee.ARTransactionID <> 0 AndAlso
                    MsgBox("Are you sure you wish to reverse this fee?  This will reverse the transaction from the homeowner account.",
                           Microsoft.VisualBasic.MsgBoxStyle.YesNoCancel, "Confirm") = Microsoft.VisualBasic.MsgBoxResult.Yes Then

                    ' The role check comes after the confirmation, so a user without permission
                    ' still sees the prompt before being refused.
                    If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage AR Transactions", True) Then
                        MsgBox("You do not have sufficient permissions to reverse this transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The account transaction is reversed before the fee record is deleted. If the
                    ' reversal fails, the fee record is deleted only when the user chooses to continue.
                    If Not ReverseFee(mFee.ARTransactionID) Then
                        If MsgBox("Unable to reverse the fee.  If you continue, you will have to manually reverse the fine from the owner's account." & vbCrLf & vbCrLf & "Do you wish to continue anyway?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Fine Reversal Failed") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If

                    Dim ss As String = ""

                    ' The fee record is deleted after its transaction has been reversed, or after the
                    ' user chose to continue without the reversal.
                    If Not mFee.Delete(ss) Then
                        MsgBox(ss, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The grid row and the in-memory fee are removed only after Delete succeeds,
                    ' and LoadFees then rebuilds the fee list from mArcItem.Fees.
                    dgFees.Rows.Remove(dgFees.SelectedRows(0))
                    mArcItem.Fees.Remove(mFee)
                    LoadFees()

                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when ReverseEntry succeeds. Returns False when the transaction is not
    ''' found or already reversed, when the user cancels or gives an invalid date twice, when a
    ''' closed period is refused, when the reversal fails, or on any exception in the inner block.
    ''' </summary>
    Private Function ReverseFee(artransactionid As Integer) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {artransactionid}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim mTransaction As Common_Objects.ARTransaction
            Dim s As String = ""
            Dim f As New SharedObjects.frmSelDateAndReason
            Dim ds As New DataSet
            Dim ss As String = ""

            Try

                ' The transaction ID is formatted by iNull and appended to the EXEC text.
                ' SelectFill puts the result into table ART of ds.
                ss = "EXEC [GetARTransactionFromID] " & AlmeVo.xNullFunctions.iNull(artransactionid, 1, True)

                If Globals.DT.SelectFill(ss, "ART", ds, s) = False Then Return False
                If ds.Tables("ART").Rows.Count = 0 Then Return False
                ' Only the first returned row is used to build the transaction.
                mTransaction = New Common_Objects.ARTransaction(ds.Tables("ART").Rows(0), 1)

                If mTransaction Is Nothing Then Return False
                If mTransaction.Reversed = True Then Return False

                ' The dialog opens with the original posting date preselected.
                f.SelectedDate = mTransaction.PostingDate

                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The comparison uses midnight of the posting date, so any time on the posting
                    ' day is accepted; only an earlier calendar day is refused. The user gets one
                    ' retry, and a second early date or a cancel on the retry returns False.
                    If f.SelectedDate < New Date(mTransaction.PostingDate.Year, mTransaction.PostingDate.Month, mTransaction.PostingDate.Day, 0, 0, 0) Then
                        MsgBox("You cannot select a reversal date prior to the original posting date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            If f.SelectedDate < New Date(mTransaction.PostingDate.Year, mTransaction.PostingDate.Month, mTransaction.PostingDate.Day, 0, 0, 0) Then
                                MsgBox("You cannot select a reversal date prior to the original posting date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    End If

                    ' For a date in a closed monthly period for the transaction's client, the
                    ' closed-period dialog decides. A False result from that dialog aborts the
                    ' reversal.
                    If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mTransaction.ClientID, AlmeVo.Enums.ClosingTypes.Monthly, f.SelectedDate) Then
                        If SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then Return False
                    End If

                    Dim mReverseInterest As Boolean = False

                    ' The interest question is asked only when interest has been applied. Without
                    ' a Yes, mReverseInterest stays False and the interest charges are not
                    ' credited.
                    If mTransaction.InterestHasBeenApplied = True Then
                        If MsgBox("Interest fees have been charged to this Transaction, do you wish to credit those fees?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                            mReverseInterest = True
                        End If
                    End If

                    ' The reason typed in the date dialog is passed to ReverseEntry. Any failure
                    ' text in s is shown without a title before returning False.
                    If Not mTransaction.ReverseEntry(Globals.DT, f.SelectedDate, mReverseInterest, f.ReversalReason, s, False, False) Then
                        MsgBox(s)
                        Return False
                    End If

                Else

                    Return False

                End If

            Catch ex As Exception

                ' Any exception while loading or reversing becomes False. bbiReverseFee_ItemClick
                ' then asks whether to delete the fee anyway, instead of the exception reaching
                ' the outer logger.
                Return False

            End Try

            Return True

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try
    End Function

    ''' <summary>
    ''' Opens the selected fee's transaction in the account screens. The handler first makes the
    ''' request's unit current, then selects its unit account, then opens the transaction account at
    ''' the fee's transaction.
    ''' </summary>
    Private Sub bbiViewFee_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiViewFee.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            If dgFees.SelectedRows.Count > 0 Then
                Dim mFee As ArcClasses.ArcFee = dgFees.SelectedRows(0).Tag
                If mFee.ARTransactionID <> 0 Then
                    OpenAccountDashboard(mArcItem.UnitID, mArcItem.GroupID)
                    Try
                        ' A failure while selecting the unit account is ignored, so the
                        ' transaction can still be opened.
                        Globals.fMain.uAdmin.uAcct.fOA.SelectUnitAccount(mArcItem.UnitAccountID)
                    Catch ex As Exception
                    End Try
                    Globals.fMain.uAdmin.uAcct.fUATA.OpenAccount(mArcItem.TAcctID, mFee.ARTransactionID)
                End If
                ' The form is brought back in front whenever a row is selected, even for a fee
                ' without a transaction where nothing else was opened.
                Me.BringToFront()
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try
    End Sub

    ''' <summary>
    ''' Opens the printed document of the selected letter row through ViewLetter, using the PDOCID
    ''' taken from the row's Tag.
    ''' </summary>
    Private Sub bbiView_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiView.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Architectural Viewer.Architectural Request", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            If dgLetters.SelectedRows.Count > 0 Then

                Dim mID As Integer = 0

                mID = CType(dgLetters.SelectedRows(0).Tag, ArcClasses.ArcPrintedDocument).PDOCID

                ' The cursor is reset and shown before ViewLetter runs. It is reset and shown
                ' again afterwards, whether or not a row was selected.
                Me.Cursor = Cursors.Default
                Cursor.Show()
                ViewLetter(mID)

            End If

            Me.Cursor = Cursors.Default
            Cursor.Show()

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw

        Finally

            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")

        End Try

    End Sub

End Class
