' Code-behind for a DevExpress journal-entry form: it sets up the form on load, saves and reopens
' entry sessions through file dialogs, switches between posting and recurring (memorized) modes,
' and keeps a recurring-category list that the user can extend. The load handler sets a read-only
' grid and title suffixes, builds the source and default posting date unless an entry is being
' loaded, checks for a saved file, then updates the balance and re-enables the autosave timer.
' Category and schedule choices are written into the shared recSettings object. Each method is
' timed with a Stopwatch and wrapped in MethodTimeLogger Enter, Fault and Log calls; exceptions
' are logged and rethrown.
Imports Caliber.Base.Extensions
Imports System.Linq
Imports System.Reflection
Imports Caliber.Base.Utils
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports ThemeTools.Functions

Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Form Level Procedures"
    ''' <summary>
    ''' Runs once when the form loads. The order matters: read-only state and title suffixes come
    ''' first, then the saved-file check, which can end the load early, and only after that the
    ''' balance refresh, clearing of bIsLoading and restarting of the save timer.
    ''' </summary>
    Private Sub frmJournalEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim bSuccess As Boolean
        Dim sFullFileName As ArrayList
        Dim TimeRecord = Stopwatch.StartNew()
        Try

            ' A read-only form keeps the grid visible but turns off editing of its cells.
            If bIsReadOnly Then
                gvMain.OptionsBehavior.Editable = False
            End If

            ' When the form is opened from an existing entry (LoadingFromJE), BuildSource and the
            ' default posting date of today are both skipped.
            If Not LoadingFromJE Then
                BuildSource()
                dtpPostingDate.EditValue = Date.Today
            End If

            If bIsReadOnly Then Me.Text &= " - READ ONLY"
            ' Only recurring forms that are not read-only get a memorized suffix: " - MEMORIZED
            ' (EDIT MODE)" when posting recurring entries is not allowed, and " - MEMORIZED" when
            ' it is. A read-only form only gets " - READ ONLY".
            If bFromRecurring And Not bIsReadOnly And Not bAllowPostRecurringJE Then Me.Text &= " - MEMORIZED (EDIT MODE)"
            If bFromRecurring And Not bIsReadOnly And bAllowPostRecurringJE Then Me.Text &= " - MEMORIZED"

            If Not bFromRecurring Then
                sFullFileName = New ArrayList
                ' GenerateFileName runs before the existence check. The save timer is paused here
                ' so autosave cannot fire while JournalEntryFileExists runs.
                GenerateFileName()
                mSaveTimer.Enabled = False
                bSuccess = JournalEntryFileExists(sFullFileName)
                ' If a saved file is found and the form is editable, the load ends here.
                ' UpdateBalance is skipped, bIsLoading is not cleared and mSaveTimer stays
                ' disabled. The Finally block still logs the elapsed time.
                If bSuccess And Not bIsReadOnly Then
                    Exit Sub
                End If
            End If

            UpdateBalance()
            bIsLoading = False

            ' When the code panel sits to the left of the client panel, focus starts on the codes
            ' combo instead of the client selector.
            If pnlCode.Left < pnlClient.Left Then
                pnlCode.Focus()
                cboCodes.Select()
                cboCodes.Focus()
            End If
            If mSaveTimer IsNot Nothing Then mSaveTimer.Enabled = True
            ' The client is preselected only when a positive client ID is already set and the form
            ' is not loading an existing entry.
            If curClientID > 0 AndAlso Not Me.LoadingFromJE Then SelectClient()
        Catch ex As Exception
            ' Fault logs the exception, and the bare Throw rethrows it with its original stack.
            ' The same pattern is used in every handler below.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when AccountID is in mARAccountsChanged, found by a linear scan. The list is
    ''' created empty when it is missing, so the first call simply returns False.
    ''' </summary>
    Public Function WasThisAccountChanged(ByVal AccountID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", AccountID)
        Dim TimeRecord = Stopwatch.StartNew()
        Try

            Dim currentAcct As Integer

            If Me.mARAccountsChanged Is Nothing Then Me.mARAccountsChanged = New ArrayList

            ' Any exception during the scan is swallowed, for example an element that cannot
            ' convert to Integer. In that case the method falls through and returns False.
            Try

                For Each currentAcct In Me.mARAccountsChanged

                    If currentAcct = AccountID Then Return True

                Next
            Catch ex As Exception

            End Try

            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function


    ''' <summary>
    ''' Saves the auto-fill switch only after user changes. While mIsLoadingSwitch is set, changes
    ''' made in code are ignored so they are not written back.
    ''' </summary>
    Private Sub chkAutoFill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoFill.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            If Me.mIsLoadingSwitch Then Exit Sub
            Me.SaveSwitchSetting()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

#End Region

#Region "Menu Handlers"
    ''' <summary>
    ''' PrintReport reports failure by returning False and filling strMessage. A failure with an
    ''' empty message shows no dialog.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbiPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim strMessage As String
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            strMessage = ""
            If PrintReport(strMessage) = False Then
                If strMessage <> "" Then
                    MsgBox(strMessage, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub


    ''' <summary>
    ''' Saves the current session to a .dat file chosen by the user, starting in the Documents
    ''' folder. The default name joins month, day and year without zero padding, so month 3 and day
    ''' 7 give "JournalEntries-3-7-" followed by the year and ".dat".
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim strFileName As String
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            strFileName = ""
            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            sfd.FileName = "JournalEntries-" & Date.Today.Month & "-" & Date.Today.Day & "-" & Date.Today.Year & ".dat"
            ' Cancelling the dialog saves nothing and shows no message. SaveState's Boolean result
            ' picks the success or error text.
            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strFileName = sfd.FileName
                If SaveState(strFileName) Then
                    MsgBox("The current session has been saved, and can be reloaded when you return to this screen.", MsgBoxStyle.Information, gBrandName)
                Else
                    MsgBox("There was an error saving your entries.", MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Reopens a saved session. Cancelling the dialog leaves through Exit Sub, and the Finally
    ''' block still records the timing.
    ''' </summary>
    Private Sub tsbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim strFileName As String
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            ' Errors from building or loading the saved state are shown to the user instead of
            ' rethrown. So the outer Fault branch only sees errors thrown by the message box
            ' itself.
            Try
                strFileName = ""
                ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    strFileName = ofd.FileName
                Else
                    Exit Sub
                End If
                ' The JournalEntrySave is built from the chosen path and today's date, and
                ' FileName is set again before the object is passed to LoadState.
                Dim jesJournalEntrySave As JournalEntrySave = New JournalEntrySave(strFileName, Date.Today)
                jesJournalEntrySave.FileName = strFileName
                Me.LoadState(jesJournalEntrySave)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between recurring and posting modes. Panel14 is enabled only in recurring
    ''' mode. The button captions use "&amp;&amp;" so a literal ampersand shows instead of an
    ''' access-key underline.
    ''' </summary>
    Private Sub chkRecurring_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecurring.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            Panel14.Enabled = chkRecurring.Checked

            If chkRecurring.Checked Then

                btnSave.Text = " Save"
                btnSaveNew.Text = " Save && New"

                btnSave.ImageIndex = 0
                btnSaveNew.ImageIndex = 0

            Else

                btnSave.Text = " Post"
                btnSaveNew.Text = " Post && New"

                btnSave.ImageIndex = 3
                btnSaveNew.ImageIndex = 6

            End If

            ' Recurring entries cannot auto-reverse. Checking recurring clears and disables
            ' auto-reverse. Unchecking it enables auto-reverse again but leaves it unchecked.
            If chkRecurring.Checked Then chkAutoReverse.Checked = False
            chkAutoReverse.Enabled = Not chkRecurring.Checked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub

    Private Sub LoadRecCategories()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries")
        Dim strError As String
        Dim ds As DataSet
        Dim li As Common_Objects.ListItem
        Dim str As String
        Dim dr As DataRow
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            strError = ""
            ds = New DataSet
            str = ""
            cboRecCategories.Items.Clear()
            li = New Common_Objects.ListItem("<add new>", -1)
            cboRecCategories.Items.Add(li)
            li = New Common_Objects.ListItem("<none>", 0)
            cboRecCategories.Items.Add(li)
            str = "EXEC LoadRecurringGLCategories"
            ' If SelectFill fails, the error text is ignored and the combo holds only the two
            ' fixed items.
            If DT.SelectFill(str, "C", ds, strError) = True Then
                For Each dr In ds.Tables("C").Rows
                    li = New Common_Objects.ListItem(sNull(dr("Category"), 0), iNull(dr("CategoryID")))
                    cboRecCategories.Items.Add(li)
                Next
            End If
            cboRecCategories.SelectedIndex = 1

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the schedule dialog with the current recSettings values. Its constructor receives Not
    ''' bIsReadOnly, so a read-only form passes False.
    ''' </summary>
    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim frmSchedule, workingForm As SharedObjects.frmSetSchedule
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            frmSchedule = New SharedObjects.frmSetSchedule(Not bIsReadOnly)
            frmSchedule.Frequency = recSettings.Frequency
            frmSchedule.StartDate = recSettings.StartDate
            frmSchedule.EndType = recSettings.EndType
            frmSchedule.EndDate = recSettings.EndDate

            ' Values are copied back only on OK; on Cancel, recSettings is left as it was.
            ' PostingDay comes from the start date's day, so a start date on the 15th gives
            ' PostingDay 15.
            If frmSchedule.ShowDialog = Windows.Forms.DialogResult.OK Then
                workingForm = frmSchedule
                recSettings.Frequency = workingForm.Frequency
                recSettings.StartDate = workingForm.StartDate
                recSettings.EndType = workingForm.EndType
                recSettings.EndDate = workingForm.EndDate
                recSettings.PostingDay = workingForm.StartDate.Day
                workingForm = Nothing
            End If
            ' The dialog is disposed after either result, but not when an exception is thrown
            ' above.
            frmSchedule.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the chosen category ID in recSettings. Picking "&lt;add new&gt;" (value -1) prompts
    ''' for a name, inserts it and selects the new row.
    ''' </summary>
    Private Sub cboRecCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRecCategories.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim category As String
        Dim strError As String
        Dim str As String
        Dim i As Integer
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            If cboRecCategories.SelectedItem Is Nothing Then Exit Sub
            Dim li As Common_Objects.ListItem
            category = ""
            strError = ""
            li = CType(cboRecCategories.SelectedItem, Common_Objects.ListItem)
            str = ""
            If li.Value = -1 Then
                category = InputBox("Please enter the new Category:", "Enter New Category")

                If category <> "" Then

                    'First, make sure that we don't already have a category with that name!
                    For i = 2 To cboRecCategories.Items.Count - 1
                        If CType(cboRecCategories.Items.Item(i), Common_Objects.ListItem).Text = category Then
                            MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Entry")
                            cboRecCategories.SelectedIndex = 1
                            Exit Sub
                        End If
                    Next

                    ' The INSERT text is built by concatenating the result of sNull(category, 1).
                    str = "INSERT INTO RecurringGLCategories(Category) VALUES (" & sNull(category, 1) & ")"

                    Call DT.Insert(str, strError)
                    If strError <> "" Then
                        MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                        cboRecCategories.SelectedIndex = 1
                        Exit Sub
                    End If

                    LoadRecCategories()

                    For i = 2 To cboRecCategories.Items.Count - 1
                        If CType(cboRecCategories.Items.Item(i), Common_Objects.ListItem).Text = category Then
                            cboRecCategories.SelectedIndex = i
                            Exit For
                        End If
                    Next

                Else
                    cboRecCategories.SelectedIndex = 1
                End If
            End If
            If cboRecCategories.SelectedItem IsNot Nothing Then
                recSettings.RecGLCategoryID = CInt(CType(cboRecCategories.SelectedItem, Common_Objects.ListItem).Value)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub

    ''' <summary>
    ''' Changes the posting-date picker's format when it gains focus. bChangingFormat is held True
    ''' while the format is switched, so any nested run of this handler does nothing.
    ''' </summary>
    Private Sub dtpPostingDate_Enter(sender As Object, e As EventArgs) Handles dtpPostingDate.Enter
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim TimeRecord = Stopwatch.StartNew()
        Try
            If Not Me.bChangingFormat Then
                Me.bChangingFormat = True
                dtpPostingDate.Format = DateTimePickerFormat.Custom
                dtpPostingDate.Format = f
                Me.bChangingFormat = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try

    End Sub

    ''' <summary>
    ''' Handles the Paint event of the frmJournalEntry control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.PaintEventArgs"/> instance containing the event data.</param>
    Private Sub frmJournalEntry_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Every repaint fills the whole client rectangle through PaintGradient.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)

        Dim TimeRecord = Stopwatch.StartNew()
        Try
            PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub


    ''' <summary>
    ''' The body is empty; each visibility change is only logged and timed.
    ''' </summary>
    Private Sub frmJournalEntry_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Make Journal Entries", sender, e)
        Dim TimeRecord = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            TimeRecord.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), TimeRecord.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

#End Region
End Class
