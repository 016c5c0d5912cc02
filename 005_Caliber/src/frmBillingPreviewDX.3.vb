' Posts the billing preview grid and keeps the grid and its totals current. Each handler wraps its
' body in the same MethodTimeLogger pattern: Enter, a stopwatch, Fault and rethrow on error, and
' an elapsed-time Log in Finally. Posting starts in btnPost_Click, which calls ValidateInput and
' then a grouped post. The grouped post runs PostEntriesGroupedThreaded on a BackgroundWorker
' while a modal progress window blocks the UI. PostFinished then clears the grid (unless the
' source is 1) and hides that window, which lets btnPost_Click go on to reload. The methods pass
' state through form fields such as mFPrg, mSource, mRunAutoApplication and mSuspended rather than
' through parameters.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports Validation
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Imports System.IO.Compression
Imports CommonClasses
Imports ControlsLib

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm


#Region "   Post Stuff"

    ''' <summary>
    ''' Handles RemoveAllBillingRecordRows by clearing every grid row and then recalculating the
    ''' totals, so the totals panel never shows amounts for rows that are gone.
    ''' </summary>
    Private Sub fBST_RemoveAllBillingRecordRows() Handles Me.RemoveAllBillingRecordRows
        '   fRemoveAllBillingRecordRows function will remove all rows relative to a billing record
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", False)
        ' The stopwatch starts before the Try so that Finally can always stop it and log the
        ' elapsed milliseconds, whether the body returns or throws.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.ClearDG()
            CalculateTotals()
        Catch ex As Exception
            ' The fault is logged and then rethrown with a bare Throw, so the caller still sees
            ' the original exception and its stack trace.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Removes only rows whose Tag is a BillingTransactionRecord with SourceID equal to
    ''' BillingRecordID. For example, with an ID of 42, rows tagged with SourceID 42 go, while rows
    ''' with SourceID 7, other tag types or no tag stay.
    ''' </summary>
    Private Sub fBST_RemoveRows(ByVal BillingRecordID As Integer) Handles Me.RemoveRows
        '   fRemoveRows function will remove all rows for a given set of BillingTransactionRecords based on their BillingRecordID

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {BillingRecordID}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            DGMainSuspendLayout_THREADSAFE()
            Try
                ' Matching rows are first collected here and removed in a second pass, so the
                ' collection being enumerated is not changed during the search loop.
                Dim liRowsToRemove As New ArrayList
                Dim row1 As DataGridViewRow
                Dim row3 As DataGridViewRow

                '   Look for the rows to remove 
                For Each row1 In dgMain.AllRows
                    ' The TypeOf test guards the DirectCast below; a Nothing tag or a tag of
                    ' another type fails the test and is skipped.
                    If TypeOf row1.Tag Is BillingTransactionRecord Then
                        If DirectCast(row1.Tag, BillingTransactionRecord).SourceID = BillingRecordID Then
                            liRowsToRemove.Add(row1)
                        End If
                    End If
                Next

                '   Remove rows
                If liRowsToRemove.Count > 0 Then
                    For Each row3 In liRowsToRemove
                        Me.RemoveDGRow_THREADSAFE(dgMain, row3)
                    Next
                End If
            Catch ex As Exception
            End Try
            ' Any error in the search or removal is caught by the inner block, so the refresh, the
            ' layout resume that pairs with the suspend above, and the totals recalculation still
            ' run.
            RefreshDG_THREADSAFE()
            Application.DoEvents()
            DGMainResumeLayout_THREADSAFE()
            CalculateTotals()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
    ''' <summary>
    ''' Handles NodeCheckOperationComplete only while the loading status window floadstat exists. It
    ''' hides and disposes that window, sets floadstat to Nothing, shows the grid, hides the wait
    ''' panel and recalculates totals. A repeated raise finds floadstat Nothing and does nothing.
    ''' </summary>
    Private Sub fBST_NodeCheckOperationComplete() Handles Me.NodeCheckOperationComplete
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If floadstat IsNot Nothing Then
                floadstat.Hide()
                floadstat.Dispose()
                floadstat = Nothing
                ' The code column is preferred over the name column whenever the code column is
                ' visible, for both client and group.
                Dim liClientColumn As Integer = colClientName.Index
                If colClientCode.Visible Then liClientColumn = colClientCode.Index
                Dim liPostingColumn As Integer = colPostingCode.Index
                Dim liGroupColumn As Integer = colGroup.Index
                If colGroupCode.Visible Then liGroupColumn = colGroupCode.Index
                DGMainSuspendLayout_THREADSAFE()

                DGMainResumeLayout_THREADSAFE()
                ' Clears the same mSuspended flag that PostFinished sets while the grid is hidden.
                mSuspended = False
                dgMain.Visible = True
                pnlWait.Visible = False
                CalculateTotals()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
    ''' <summary>
    ''' Checked gives single cell borders; unchecked removes the borders entirely.
    ''' </summary>
    Private Sub chkShowGridlines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGridlines.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If chkShowGridlines.Checked Then
                dgMain.CellBorderStyle = DataGridViewCellBorderStyle.Single
            Else
                dgMain.CellBorderStyle = DataGridViewCellBorderStyle.None
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    Private Sub dgMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMain.KeyDown
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    Private Sub dgMain_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Checks every grid row before posting and returns False at the first client missing a
    ''' required cost center, or at the first out-of-limit posting date the user declines. It
    ''' returns True otherwise. The posting-day limit comes from the management company setting
    ''' passed to DateValidation.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bDoNotAcceptPayment As Boolean = False
            Dim validator As New DateValidation(Common_Objects.Globals.gMgmtCoPostingDaysLimit)
            Dim lDGRows As List(Of DataGridViewRow) = Nothing

            ' In enhanced mode the row list is fetched once up front; otherwise the loop below
            ' reads dgMain.AllRows again on each pass.
            If gEnhancedBillingPosting Then
                lDGRows = dgMain.AllRows
            Else
                Dim dtSource As DataTable

                dtSource = DirectCast(dgMain.DataSource, DataTable)
                If dtSource IsNot Nothing Then
                    For Each drSource As DataRow In dtSource.Rows
                    Next
                End If
            End If

            Try
                ' The upper bound comes from whichever row source applies. For example, 3 rows
                ' give liRow 0 to 2, while 0 rows give 0 To -1, so the loop does not run and
                ' validation passes.
                For liRow As Integer = 0 To If(lDGRows IsNot Nothing, lDGRows.Count, dgMain.AllRows.Count) - 1
                    Dim dgRow As DataGridViewRow = If(lDGRows IsNot Nothing, lDGRows(liRow), dgMain.AllRows(liRow))
                    '   Validates that posting entries have not been limited by management company policy


                    If TypeOf dgRow.Tag Is BillingTransactionRecord Then
                        Dim bTran As BillingTransactionRecord = DirectCast(dgRow.Tag, BillingTransactionRecord)

                        ' A CostCenterID of zero or below counts as missing. One such row for a
                        ' client with forced cost centers cancels the whole post after naming the
                        ' client.
                        If SharedObjects.Globals.CCSettings.ForceCostCenters(bTran.ClientID) AndAlso bTran.CostCenterID <= 0 Then
                            MsgBox("The client " & GetClientNameFromID(bTran.ClientID) & " requires cost centers for all transactions.  This operation will be canceled.", MsgBoxStyle.Information, gBrandName)
                            Return False
                        End If

                        ' Each posting date is checked against today. If the user answers Yes,
                        ' that date is added to the validator's AllowedDates; if the user answers
                        ' No, validation fails.
                        If Not validator.ValidateDate(bTran.PostingDate, Date.Today) Then
                            If MsgBox(validator.ErrorMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                                validator.AllowedDates.Add(bTran.PostingDate)
                            Else
                                Return False
                            End If
                        End If


                    ElseIf TypeOf dgRow.Tag Is ImportedTransactionRecord Then
                        Dim iTran As ImportedTransactionRecord = DirectCast(dgRow.Tag, ImportedTransactionRecord)

                        If SharedObjects.Globals.CCSettings.ForceCostCenters(iTran.ClientID) AndAlso iTran.CostCenterID <= 0 Then
                            MsgBox("The client " & GetClientNameFromID(iTran.ClientID) & " requires cost centers for all transactions.  This operation will be canceled.", MsgBoxStyle.Information, gBrandName)
                            Return False
                        End If

                        If Not validator.ValidateDate(iTran.PostingDate, Date.Today) Then
                            If MsgBox(validator.ErrorMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                                validator.AllowedDates.Add(iTran.PostingDate)
                            Else
                                Return False
                            End If
                        End If


                    End If
                Next
            Catch ex As Exception
            End Try





            If bDoNotAcceptPayment Then
                If MsgBox("There are entries for accounts that are in a 'Do Not Accept Payment' delinquency status, do you wish to post payments for those accounts?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    mPostPaymentsForDoNotAcceptAccounts = True
                Else
                    mPostPaymentsForDoNotAcceptAccounts = False
                End If
            End If

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function
    ''' <summary>
    ''' Posts only when validation passes and the grid has rows. The gEnhancedBillingPosting flag
    ''' selects the enhanced or the grouped post, and both receive the form's source value. A source
    ''' of 1 sets DialogResult to OK, which closes the form when it is shown modally. Any other
    ''' source clears DataRows on each checked import item in clbImports. A reload follows in both
    ''' cases.
    ''' </summary>
    Private Sub btnPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview.Post", New Object() {sender, e}, True)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If ValidateInput() Then
                Try
                    'Not able to execute the post button, when nothing showing on DG.
                    If dgMain.AllRows.Count > 0 Then
                        ' DoEvents lets the wait cursor paint before the long post begins.
                        Cursor = Cursors.WaitCursor
                        Application.DoEvents()

                        If dgMain.AllRows.Count > 0 Then
                            If gEnhancedBillingPosting Then
                                PostEntriesGroupedEnhanced(False, source)
                            Else
                                PostEntriesGrouped(False, source)
                            End If

                            If source = 1 Then
                                DialogResult = DialogResult.OK
                            Else
                                For count1 As Integer = 0 To clbImports.Items.Count - 1
                                    Dim cbi As ComboImportObj = DirectCast(clbImports.Items(count1), ComboImportObj)
                                    If clbImports.GetItemChecked(count1) Then
                                        cbi.DataRows = Nothing
                                    End If
                                Next

                            End If
                        End If

                        ' The reload runs after every post attempt that reaches this point, for
                        ' either source.
                        btnReload.PerformClick()

                    Else

                        MsgBox("You must have at least one complete entry in order to post transactions.  Please try again.", MsgBoxStyle.Exclamation, "Entry Error")

                    End If
                Catch ex As Exception
                    ' A posting error is shown to the user and not rethrown, so the outer logger
                    ' records no fault for it; the cursor is reset both here and after the block.
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                End Try
                Cursor = Cursors.Default
                Application.DoEvents()
                ' Totals are recalculated and the panel is repainted after every validated
                ' attempt, whether the post succeeded or failed.
                CalculateTotals()
                pnlTotals.Invalidate()
                pnlTotals.Refresh()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview.Post")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the arguments in mRunAutoApplication and mSource because the worker method takes no
    ''' parameters. It then starts a BackgroundWorker and shows the progress window modally.
    ''' ShowDialog blocks here until PostFinished hides that window.
    ''' </summary>
    Private Sub PostEntriesGrouped(ByVal bRunAutoApplications As Boolean, ByVal source As Integer)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview.Post", New Object() {bRunAutoApplications, source}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try


            mRunAutoApplication = bRunAutoApplications
            mSource = source
            ' mFPrg must be set before the worker starts, because PostFinished calls mFPrg.Hide
            ' without checking for Nothing.
            mFPrg = New frmStatusComplex("Preparing data", True, False, True)
            Dim plBGRunAP As New System.ComponentModel.BackgroundWorker
            AddHandler plBGRunAP.DoWork, AddressOf BGWork
            AddHandler plBGRunAP.RunWorkerCompleted, AddressOf PostEntrieRunCompleted
            ' The worker is started before ShowDialog, since ShowDialog does not return until the
            ' dialog is hidden. A worker started from the UI thread raises RunWorkerCompleted back
            ' on that thread.
            plBGRunAP.RunWorkerAsync()
            mFPrg.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview.Post")
        End Try
    End Sub

    ''' <summary>
    ''' When mSource is not 1, hides the grid behind the wait panel, sets mSuspended, reports
    ''' "Removing Rows" on the progress window and clears every grid row. In every case it then
    ''' restores the grid, clears mSuspended and resumes layout.
    ''' </summary>
    Private Sub PostFinished()

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If mSource <> 1 Then
                dgMain.SuspendLayout()
                Dim liRowsToRemove As New ArrayList
                Dim liRowsToAdd As New ArrayList
                pnlWait.Visible = True
                dgMain.Visible = False
                mSuspended = True
                ' The progress update runs only when the progress window exists.
                If mFPrg IsNot Nothing Then
                    mFPrg.SetMessage("Removing Rows")
                    mFPrg.SetProgress("", 0)
                    Application.DoEvents()
                End If
                dgMain.ClearDG()
            End If

            mSuspended = False
            Application.DoEvents()
            pnlWait.Visible = False
            dgMain.Visible = True
            Application.DoEvents()
            dgMain.ResumeLayout()
            ' Hiding the modal progress window ends its ShowDialog call in PostEntriesGrouped,
            ' which lets btnPost_Click continue to its reload.
            mFPrg.Hide()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
    ' The posting workers: the grouped post runs PostEntriesGroupedThreaded off the UI thread, and
    ' either run ends in PostFinished, back on the UI thread, which hides the progress window.
    Private Sub BGWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Runs on a worker thread, not the UI thread.
        PostEntriesGroupedThreaded()
    End Sub

    Private Sub PostEntrieRunCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        PostFinished()
    End Sub

    Private Sub RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        PostFinished()
    End Sub
End Class
