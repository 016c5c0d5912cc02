' Runs the journal-entry form's account-list loading, layout preferences, running totals, printing
' and save/post flow. A background worker is restarted to load account lists, while
' LoadComboRows_ThreadSafe loads the expense GL account and cost center lists one after the other.
' Two preferences, panel order and auto-fill, are written to and read back from invswitch.ini in
' gUserSettingsPath; mIsLoadingSwitch stops writes while a read is applying values. UpdateBalance
' totals the grid's Debit and Credit columns into right-aligned labels. On save, the entry is
' validated, optionally memorized as recurring, posted, optionally printed, and then the grid and
' mFileName are cleared. Each method here records entry, elapsed time and faults through
' LoggingService.MethodTimeLogger.
Imports AlmeVo
Imports SharedObjects
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports CaliberHelp
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.Utils.Menu
Imports CaliberData
Imports ReportGenUtility
Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Dialog"

    ''' <summary>
    ''' Replaces the account-loading worker with a new one and starts it, first cancelling any run
    ''' still in progress so two loads never overlap.
    ''' </summary>
    Private Sub LoadComboRowsTT()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            Try

                If bwLoadAccounts IsNot Nothing Then
                    ' CancelAsync only raises CancellationPending, so the loop keeps pumping
                    ' messages with DoEvents until the old worker's own code stops and IsBusy
                    ' turns False; a worker that never checks for cancellation keeps this loop
                    ' spinning.
                    While bwLoadAccounts.IsBusy
                        bwLoadAccounts.CancelAsync()
                        Application.DoEvents()
                    End While
                End If
                ' A fresh instance is created, not the old one reused, and cancellation support is
                ' switched on before RunWorkerAsync so the next call to this method can cancel it.
                bwLoadAccounts = New System.ComponentModel.BackgroundWorker
                bwLoadAccounts.WorkerSupportsCancellation = True
                bwLoadAccounts.RunWorkerAsync()
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the two combo lists in sequence on the calling thread, logging each failure and
    ''' showing it in a message box instead of throwing.
    ''' </summary>
    Public Sub LoadComboRows_ThreadSafe()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            Try
                ' Each list loads on its own, so a failure in one still loads the other.
                LoadExpenseGLAccounts()
            Catch ex As Exception
                ' A failure here is logged under this method and shown, and the cost center load
                ' below still runs.
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
            Try
                LoadCostCenters()
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            ' Only exceptions raised outside the two inner blocks reach this handler and are
            ' rethrown.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the panel order and auto-fill preference to invswitch.ini. It does nothing while
    ''' mIsLoadingSwitch is True, which LoadSwitchSetting holds while it applies the saved values
    ''' and has the same file open.
    ''' </summary>
    Private Sub SaveSwitchSetting()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try

            If mIsLoadingSwitch = False Then
                ' Save the settings for 'client first' and 'autofill' in a text file stored in
                ' gUserSettingsPath
                Dim s As New FileStream(gUserSettingsPath & "invswitch.ini", FileMode.Create)
                Dim sw As New StreamWriter(s)
                ' The order is taken from the panels' positions. For example, pnlClient.Left = 10
                ' and pnlCode.Left = 200 writes "ClientFirst=True".
                sw.WriteLine("ClientFirst=" & (pnlClient.Left < pnlCode.Left))
                ' CInt(True) is -1 in Visual Basic, so Math.Abs stores a checked box as
                ' "AutoFill=1" and an unchecked one as "AutoFill=0".
                sw.WriteLine("AutoFill=" & Math.Abs(CInt(chkAutoFill.Checked)))
                sw.Close()
                s.Close()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Reads invswitch.ini line by line and applies each setting. Panel order is applied by
    ''' swapping the panels when they disagree with the file; auto-fill sets the check box directly.
    ''' </summary>
    Private Sub LoadSwitchSetting()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try

            ' Loads the 'client first' and 'autofill' settings from the invswitch.ini
            ' file in the gUserSettingsPath folder.
            Dim bFoundAutofill As Boolean = False
            Dim orig As Boolean
            ' Set before any control is changed so that SaveSwitchSetting skips writing while the
            ' values are applied.
            mIsLoadingSwitch = True
            If File.Exists(gUserSettingsPath & "invswitch.ini") = True Then
                Dim s As New FileStream(gUserSettingsPath & "invswitch.ini", FileMode.Open)
                Dim sr As New StreamReader(s)
                Dim Line As String = ""
                Dim parts() As String
                ' The loop ends at the first empty line. ReadLine returns Nothing at end of file,
                ' and Visual Basic treats Nothing as equal to "", so the end of the file also
                ' stops it. Lines after a blank line are never read.
                Do
                    Line = sr.ReadLine
                    If Line <> "" Then
                        ' parts(1) is the text after the first '='. Any other text after a second
                        ' '=' is ignored.
                        parts = Line.Split("="c)
                        If Line.StartsWith("ClientFirst=") = True Then
                            ' A swap is needed when the saved value is true but pnlCode sits left
                            ' of pnlClient, or the saved value is false but pnlClient sits left of
                            ' pnlCode. When the layout already matches, nothing is done.
                            If (bNull(parts(1), 0, True) And pnlCode.Left < pnlClient.Left) Or (Not bNull(parts(1), 0, True) And pnlClient.Left < pnlCode.Left) Then
                                ' Need to swap the components
                                orig = bIsLoading
                                ' pbClient_Click performs the swap; bIsLoading is forced True for
                                ' that call and its earlier value restored afterwards.
                                bIsLoading = True
                                pbClient_Click(New Object, New System.EventArgs)
                                bIsLoading = orig
                            End If
                        ElseIf Line.StartsWith("AutoFill=") = True Then
                            chkAutoFill.Checked = bNull(parts(1), 0, True)
                            bFoundAutofill = True
                        End If

                    End If
                Loop Until Line = ""
                sr.Close()
                s.Close()
            End If
            ' With no file, or no AutoFill line in it, auto-fill defaults to checked.
            If bFoundAutofill = False Then
                chkAutoFill.Checked = True
            End If
            mIsLoadingSwitch = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
#End Region

#Region "Grid Functions"

    ''' <summary>
    ''' Sums the Debit and Credit values of every grid row except the last and right-aligns the
    ''' three totals and their captions in pnlTotals.
    ''' </summary>
    Private Sub UpdateBalance()
        ' This function calculates the balance and displays it at the bottom of the window.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            Dim curDebits As Decimal
            Dim curCredits As Decimal
            Dim curBalance As Decimal
            Dim x As Integer
            Dim rightedge As Integer

            curDebits = 0
            curCredits = 0
            ' Example: two entry rows plus the append row give RowCount = 3, so the loop reads
            ' rows 0 and 1. Debits of 100 and 0 with credits of 0 and 40 give debits 100, credits
            ' 40 and a balance of 60.
            For x = 0 To gvMain.RowCount - 2 ' -1 for append row, then -1 again so it's -2
                ' decNull turns each cell into a Decimal with 0 as the fallback, so rows with an
                ' empty Debit or Credit still add.
                curDebits = curDebits + decNull(gvMain.GetRow(x)("Debit"), 0, True, Nothing)
                curCredits = curCredits + decNull(gvMain.GetRow(x)("Credit"), 0, True, Nothing)
            Next x

            lblDebits.Text = FormatCurrency(curDebits, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            lblCredits.Text = "  " & FormatCurrency(curCredits, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            ' The balance is debits minus credits, so it is zero when the entry balances and
            ' negative when credits exceed debits.
            curBalance = curDebits - curCredits
            lblBalance.Text = FormatCurrency(curBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            rightedge = dgMain.Right - Math.Max(lblDebits.Width, Math.Max(lblCredits.Width, lblBalance.Width)) - 3
            ' The value computed from dgMain is overwritten here, so all labels align to
            ' pnlTotals' right edge.
            rightedge = pnlTotals.Width
            lblDebits.Left = rightedge - lblDebits.Width
            lblCredits.Left = rightedge - lblCredits.Width
            lblBalance.Left = rightedge - lblBalance.Width
            ' Each caption sits immediately left of its amount. Example: width 500, amount 80 wide
            ' and caption 60 wide put the amount at 420 and the caption at 360.
            lblDebitsLabel.Left = rightedge - lblDebitsLabel.Width - lblDebits.Width
            lblCreditsLabel.Left = rightedge - lblCreditsLabel.Width - lblCredits.Width
            lblBalanceLabel.Left = rightedge - lblBalanceLabel.Width - lblBalance.Width
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the totals on resize because their positions depend on pnlTotals.Width.
    ''' </summary>
    Private Sub pnlMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Resize
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            UpdateBalance()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected grid rows. The balance is refreshed here only when the delete throws,
    ''' and that exception is absorbed, not rethrown.
    ''' </summary>
    Private Sub RemoveEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            Try
                gvMain.DeleteSelectedRows()
            Catch ex As Exception
                UpdateBalance()
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Empties mDTMaster, the table behind the grid's entries. Nothing happens when it has not been
    ''' created.
    ''' </summary>
    Private Sub ClearAllEntriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllEntriesToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            If mDTMaster IsNot Nothing Then
                mDTMaster.Rows.Clear()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
#End Region

#Region "Save"

#Region "Printing"

    ''' <summary>
    ''' Builds a JournalEntryReport and shows it in the report viewer. It returns True on success;
    ''' on failure it returns False and puts RunReport's message or the exception text into erMsg.
    ''' Exceptions inside the inner Try do not propagate.
    ''' </summary>
    Private Function PrintReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {erMsg}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try

            Dim rsInfo As String
            Dim EntryDate As String
            Dim PostDate As Date

            Try

                rsInfo = ""
                PostDate = dtpPostingDate.Value
                ' Converting the posting date to a short date string and back with CDate below
                ' drops its time of day, so the report gets the date at midnight.
                EntryDate = PostDate.ToShortDateString
                If cboClients.SelectedItem IsNot Nothing Then
                    rsInfo = cboClients.SelectedItem.ToString
                End If

                ' The overload that also takes the stored GL and reversal entry lists is used only
                ' when auto-reverse is checked and mlGLEntriesForReport exists. Otherwise the
                ' report is built from the grid alone, still passing the auto-reverse flag and
                ' reversal date.
                If chkAutoReverse.Checked And mlGLEntriesForReport IsNot Nothing Then
                    Dim rptJournalEntry As New Reports.JournalEntryReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), mlGLEntriesForReport, mlGLReversalEntriesForReport, gvMain, rsInfo, CDate(EntryDate), chkAutoReverse.Checked, dtpReversalDate.Value)
                    If rptJournalEntry.RunReport(erMsg) = False Then
                        Return False
                    Else
                        ShowReportViewer(rptJournalEntry, False)
                    End If
                Else
                    Dim rptJournalEntry As New Reports.JournalEntryReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), gvMain, rsInfo, CDate(EntryDate), chkAutoReverse.Checked, dtpReversalDate.Value)
                    If rptJournalEntry.RunReport(erMsg) = False Then
                        Return False
                    Else
                        ShowReportViewer(rptJournalEntry, False)
                    End If
                End If

                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    ''' <summary>
    ''' Produces a "Journal Entry Report" from dgMain with the selected client's text and
    ''' curClientID, showing it in the viewer. A failure is reported by message box only when
    ''' RunReport returns a message.
    ''' </summary>
    Private Sub PrintOutList(ByRef g As Graphics)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {g}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            Dim flBold As Font
            Dim rsInfo As String
            Dim EntryDate As String
            Dim PostDate As Date
            Dim clrLightBlue As Color = Color.White

            flBold = New Font("Tahoma", 8.25F, FontStyle.Regular)
            flBold.Dispose()

            rsInfo = ""
            PostDate = dtpPostingDate.Value
            EntryDate = PostDate.ToShortDateString
            If cboClients.SelectedItem IsNot Nothing Then
                rsInfo = cboClients.SelectedItem.ToString
            End If

            ' The client text is empty when no client is selected in cboClients.
            Dim rpt As New Reports.DataGridReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "Journal Entry Report", rsInfo, 2, curClientID)
            Dim msg As String = ""
            If rpt.RunReport(msg) = False Then
                If msg <> "" Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                End If
            Else
                ShowReportViewer(rpt, False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Prints mDocBMP in strips 1000 pixels high, choosing the strip from mCurPageNumber and
    ''' drawing it 750 pixels wide at (25, 25).
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try


            ' Page N copies rows from (N-1)*1000 on, up to 1000 rows or whatever remains. Example:
            ' a bitmap 2300 high on page 3 starts at 2000 and copies min(1000, 300) = 300 rows.
            e.Graphics.DrawImage(mDocBMP, New Rectangle(25, 25, 750, Math.Min(1000, mDocBMP.Height - ((mCurPageNumber - 1) * 1000))), New Rectangle(0, ((mCurPageNumber - 1) * 1000), 750, Math.Min(1000, mDocBMP.Height - ((mCurPageNumber - 1) * 1000))), GraphicsUnit.Pixel)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Sets all four margins to zero for every page before it prints.
    ''' </summary>
    Private Sub doc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try

            e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves the journal entry after IsValidated passes. If validation fails, only the totals are
    ''' refreshed and the form stays open.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim t0 As Stopwatch = Stopwatch.StartNew
        Try

            ' With Recurring checked, the entry is memorized by SaveRecurringEntry first, and the
            ' flow then either closes with OK without posting or continues to the posting below.
            If IsValidated() Then
                ' Post the entries.
                If chkRecurring.Checked Then
                    ' Find out if the list should be updated.
                    If bFromRecurring = False Then
                        ' For a new recurring entry the user chooses: Yes marks
                        ' bPostedRecurringJournalEntry and continues to posting, No saves the
                        ' memorized entry only and closes.
                        If MsgBox("You have saved this as a memorized journal entry.  Do you also want to post this entry now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Post Entry Now") = MsgBoxResult.Yes Then
                            'We need to post the entry while leaving it open for viewing.
                            bPostedRecurringJournalEntry = True
                            SaveRecurringEntry()
                        Else
                            bPostedRecurringJournalEntry = False
                            SaveRecurringEntry()
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Exit Sub
                        End If
                    Else
                        ' For an entry opened from the recurring list, the button caption decides
                        ' instead. The comparison needs the exact text " Post", including its
                        ' leading space.
                        If btnSave.Text = " Post" Then
                            'We need to post the entry while leaving it open for viewing.
                            bPostedRecurringJournalEntry = True
                            SaveRecurringEntry()
                        Else
                            SaveRecurringEntry()
                            Me.DialogResult = System.Windows.Forms.DialogResult.OK
                            Exit Sub
                        End If
                    End If
                End If

                Dim erMsg As String = ""
                ' A posting failure shows the message and leaves the form open with its rows
                ' intact.
                If PostEntry(erMsg) = False Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                If MsgBox("Do you wish to print a report for this set of Journal Entries?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Print") = MsgBoxResult.Yes Then
                    ' A printing failure is shown only when it carries a message and does not stop
                    ' the form from closing below.
                    If PrintReport(erMsg) = False Then
                        If erMsg <> "" Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    End If
                End If

                ' After posting, the rows are cleared and any file at mFileName is deleted before
                ' the dialog closes with OK.
                mDTMaster.Rows.Clear()
                If File.Exists(mFileName) Then
                    File.Delete(mFileName)
                End If
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                UpdateBalance()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t0.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t0.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
#End Region

End Class
