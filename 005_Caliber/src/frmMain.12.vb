' Handles a group of main-form menu commands: a manual update check, recurring ACH file generation
' with an optional two-pipeline comparison, several settings dialogs, toolbox toggles, and a
' timer-driven status-bar progress display. ACH generation gathers a bank, date options and
' client/unit selections through a chain of modal dialogs. It then prunes the shared DataSet to
' that selection and copies the run parameters into form-level mACH* fields before starting the
' bwACH background worker. Holding Shift when the save dialog closes diverts the run to
' RunACHComparison, which builds both files synchronously on the UI thread instead.
' StartProgressBar creates the timer that StopProgressBar later disables and disposes, so the two
' are called as a pair.
Imports System.IO
Imports Common_Objects
Imports EmailFormsLibrary.Forms
Imports Newtonsoft.Json
Imports System.Net
Imports System.Threading
Imports BelteLin
Imports LoggingService
Imports Notes
Imports AlmeVo
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Gets the configured update URL and shows a configuration error if it is empty. Otherwise it
    ''' asks AutoUpdaterWrapper whether a newer build exists, then either hands off to
    ''' DownloadAndInstallUpdate(True, False) or reports the installed version number.
    ''' </summary>
    Private Sub mniCheckVersion_Click(sender As Object, e As EventArgs) Handles mniCheckVersion.ItemClick
        Dim updateUrl As String = GetUpdateUrl()
        If String.IsNullOrEmpty(updateUrl) Then
            ' The key named in the message follows the process bitness: "update-url-64" in a
            ' 64-bit process, "update-url" otherwise.
            DevExpress.XtraEditors.XtraMessageBox.Show(If(Environment.Is64BitProcess, "update-url-64", "update-url") & " is missing or empty in update-urls.json.", "Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        Try
            Dim updater As New AutoUpdaterWrapper(updateUrl)
            If updater.IsUpdateAvailable Then
                DownloadAndInstallUpdate(True, False)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Your version of Caliber ({0}) is the latest version.", updater.InstalledVersionNumber), "Up To Date", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch ex As WebException
            LogService.GetLogger(GetType(frmMain), Nothing).ForContext("eventName", "update.manualCheck.failed", False).ForContext("UpdateUrl", updateUrl, False).Error(ex, "Manual update check failed")
            ' A WebException with a response shows a message only for HTTP 404. Other status codes
            ' are logged above but show the user nothing. A failure with no response at all, such
            ' as a refused connection, shows the exception text instead.
            If ex.Response IsNot Nothing Then
                Dim response As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                If response.StatusCode = HttpStatusCode.NotFound Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Unable to check for updates. {0} is not available. Please contact Caliber Support immediately.", response.ResponseUri), "Update Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, ex.GetType().ToString(), MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
        Catch ex As Exception
            ' Non-web failures get the same log context as web failures, so both can be found
            ' under one eventName.
            LogService.GetLogger(GetType(frmMain), Nothing).ForContext("eventName", "update.manualCheck.failed", False).ForContext("UpdateUrl", updateUrl, False).Error(ex, "Manual update check failed")
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, ex.GetType().ToString(), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

#Region "   Recurring ACH File Generation"

    ''' <summary>
    ''' Errors in the body are caught by the inner Try and shown in a message box. The outer Finally
    ''' still records the elapsed time on every path, including each early Exit Sub when a dialog is
    ''' cancelled.
    ''' </summary>
    Private Sub GenerateACHFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateACHFileToolStripMenuItem1.ItemClick
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)

        Dim Timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim cmd As String = ""
                Dim cBank As Common_Objects.Bank = Nothing
                Dim cClients As ArrayList
                Dim cUnitAccounts As ArrayList
                Dim cPaymentPlans As ArrayList
                Dim fStart As DateTime
                Dim fEnd As DateTime
                Dim fDescription As String
                Dim FilePath As String

                ' The flag is only read here, not set. The handler relies on other code to raise
                ' it while a recurring run is in progress.
                If Globals.RecurringACHRunning Then
                    MsgBox("An ACH file generation process is currently running, only one process can be running at any given time.  Please wait until the process completes.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                Dim fmBank As New frmBankSelector
                If fmBank.ShowDialog = DialogResult.Cancel Then Exit Sub
                cBank = fmBank.CurBank
                Dim ACHTimeForm As New frmACHTimeOptions(cBank.BankFormatID)


                If ACHTimeForm.ShowDialog = DialogResult.Cancel Then Exit Sub
                ' The names cross over: fStart receives the end date and fEnd the effective date.
                ' They are stored back into mACHEndDate and mACHEffectiveDate further down, so
                ' each value still lands in the field of its own name.
                fStart = ACHTimeForm.ACHEndDate
                fEnd = ACHTimeForm.ACHEffectiveDate
                mBAnkType = ACHTimeForm.BankFType

                Dim myAchs As ACHFileGeneration = New ACHFileGeneration(cBank.UnbalancedACH)

                Dim filename As String = ""
                FilePath = ""

                Dim dsClients As New DataSet
                cmd = "EXEC GetACHClientsPerBank " & CInt(iNull(cBank.BankID, 1, True))

                ' When SelectFill returns False, the string passed in as filename is what gets
                ' shown as the error text.
                If Not DT.SelectFill(cmd, "Clients", dsClients, filename) Then
                    MsgBox(filename, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The selector gets the same dataset that is pruned below. The pruning loops read
                ' both the "Clients" and "PPUnits" tables, so both must be present in dsClients by
                ' then.
                Dim unitForm As New frmClientAndUnitAccountSelect(DT, CInt(iNull(cBank.BankID, 1, True)), dsClients, "R", True)
                ' Restores the normal cursor and pumps pending messages so the form repaints
                ' before the next modal dialog opens.
                Cursor = Cursors.Default
                Application.DoEvents()

                If unitForm.ShowDialog = DialogResult.Cancel Then Exit Sub
                cClients = unitForm.SelectedClients
                cUnitAccounts = unitForm.SelectedUnitAccounts
                cPaymentPlans = unitForm.SelectedPaymentPlans
                fDescription = unitForm.Description


                ' Rows to remove are gathered first and deleted after both loops, so neither Rows
                ' collection is changed while it is being enumerated.
                Dim oDR As ArrayList = New ArrayList
                For Each dr As DataRow In dsClients.Tables("Clients").Rows
                    If Not cClients.Contains(iNull(dr("ClientID"), 0, True)) Then
                        oDR.Add(dr)
                    End If
                Next
                mACHRunAutoApplication = unitForm.RunAutoApplication
                For Each dr As DataRow In dsClients.Tables("PPUnits").Rows
                    ' A unit row survives only when both its unit account and its payment plan
                    ' were selected. For example, with account 7 selected but plan 12 not, a row
                    ' holding 7 and 12 is removed. Kept rows have Hold cleared.
                    If Not cUnitAccounts.Contains(iNull(dr("UnitAccountID"), 0, True)) Or
                        Not cPaymentPlans.Contains(iNull(dr("ACHPaymentPlanID"), 0, True)) Then
                        oDR.Add(dr)
                    Else
                        dr("Hold") = False
                    End If
                Next
                For Each dr As DataRow In oDR
                    dr.Delete()
                Next
                ' Only the Clients table is committed, so its deleted rows disappear and its
                ' Rows.Count matches the selected clients used in the status caption. PPUnits rows
                ' stay in the Deleted state, and their Hold edits remain pending changes.
                dsClients.Tables("Clients").AcceptChanges()

                Dim FileSavePath As String

                ' FilePath is still empty at this point, so mACHFP stores an empty string. The
                ' path chosen in the save dialog reaches only mACHInputFilePath.
                mACHFP = FilePath
                mACHDS = dsClients
                mACHBank = cBank
                mACHEndDate = fStart
                mACHDesc = fDescription
                mACHEffectiveDate = fEnd
                mACHConnString = DT.ConnectionString
                mACHURL = DT.URL
                mACHConnType = DT.ConnectionType
                mACHInputFilePath = ""

                Dim fSaveDialog As New SaveFileDialog
                fSaveDialog.Filter = "Text File (*.txt)|*.txt"
                fSaveDialog.DefaultExt = ".txt"
                ' Year, month and day are appended without zero padding. Month 3 and day 7, for
                ' example, add "37" after the four-digit year.
                fSaveDialog.FileName = "NACHA" & Year(Date.Today) & Month(Date.Today) & DateAndTime.Day(Date.Today)
                If fSaveDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    FileSavePath = fSaveDialog.FileName
                    FilePath = FileSavePath ' string for the output file
                    mACHInputFilePath = FileSavePath
                Else
                    Exit Sub
                End If

                ' holding Shift runs both ACH pipelines against copies of the selected data and
                ' compares their output files instead of starting the normal run
                If ModifierKeys = Keys.Shift Then
                    ' ModifierKeys is read just after the save dialog closes, so Shift must be
                    ' held at that moment. The comparison never starts bwACH.
                    RunACHComparison(dsClients, cBank, fStart, fDescription, fEnd, mACHRunAutoApplication, mBAnkType, FileSavePath)
                    Exit Sub
                End If

                ' show status form
                If gEnhancedACHRun Then
                    ' The non-modal status window is owned by this form and sits 16 pixels in from
                    ' the bottom-right of the primary screen's working area. A working area whose
                    ' right edge is 1920, with a 300-pixel-wide window, puts its left edge at
                    ' 1604.
                    fACHStatus = New Common_Objects.frmStatus("Generating ACH file (client 1 of " & dsClients.Tables("Clients").Rows.Count & ")", False, False, True)
                    fACHStatus.StartPosition = FormStartPosition.Manual
                    fACHStatus.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - fACHStatus.Width - 16, Screen.PrimaryScreen.WorkingArea.Bottom - fACHStatus.Height - 16)
                    fACHStatus.Show(Me)
                End If

                ' run routine
                bwACH.RunWorkerAsync()

                ' If bwACH were already busy, RunWorkerAsync would throw
                ' InvalidOperationException, which lands in the catch below instead of reaching
                ' this message.
                If Not gEnhancedACHRun Then
                    MsgBox("The ACH process is running in the background, you will be notified upon completion.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If


            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            Timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), Timer.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

    ' runs the same selection through both the original and the enhanced ACH pipeline, each on its
    ' own copy of the data and writing its own .txt file, then compares the two files line by line
    ' and reports the result
    Private Sub RunACHComparison(dsClients As DataSet, curBank As Common_Objects.Bank, achEndDate As Date, achDesc As String, achEffectiveDate As Date, runAutoApplication As Boolean, bankType As AlmeVo.Enums.BankFormatTypes, baseFilePath As String)
        Dim originalFilePath As String
        Dim enhancedFilePath As String
        Dim originalOK As Boolean
        Dim enhancedOK As Boolean

        ' Both builds run synchronously on the UI thread. The wait cursor plus DoEvents makes the
        ' cursor change visible before the form stops responding.
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Dim fileFolder As String = Path.GetDirectoryName(baseFilePath)
            Dim fileBaseName As String = Path.GetFileNameWithoutExtension(baseFilePath)
            ' For a chosen path of C:\out\NACHA.txt, this writes C:\out\NACHA_Original.txt and
            ' C:\out\NACHA_Enhanced.txt. The chosen file itself is not written.
            originalFilePath = Path.Combine(fileFolder, fileBaseName & "_Original.txt")
            enhancedFilePath = Path.Combine(fileFolder, fileBaseName & "_Enhanced.txt")

            ' each pipeline works on its own copy of the selected data
            Dim dsOriginal As DataSet = dsClients.Copy()
            ' Because only copies are passed on, dsClients, which mACHDS also references, keeps
            ' the pruned selection unchanged by either build.
            Dim dsEnhanced As DataSet = dsClients.Copy()

            ' writes the original pipeline's file
            Dim strOriginalStatusLine As String = ""
            Dim originalOutputPath As String = originalFilePath
            Dim originalGenerator As New BelteLin.ACHFileGeneration(curBank.UnbalancedACH)
            ' The status string is filled by the generator and is shown below only if the build
            ' returns False.
            originalOK = originalGenerator.BuildNachaFile(strOriginalStatusLine, originalOutputPath, dsOriginal, curBank, achEndDate, achDesc, achEffectiveDate, False, True, DT.ConnectionString, DT.URL, DT.ConnectionType, originalFilePath, runAutoApplication, bankType)

            ' writes the enhanced pipeline's file
            Dim strOriginalStatusLineEnhanced As String = ""
            Dim enhancedOutputPath As String = enhancedFilePath
            Dim myACHNewMultiPass As New BelteLin.ACHFileGeneration(curBank.UnbalancedACH)
            ' The argument list matches the call above exactly apart from the data copy and output
            ' paths. A separate generator instance is used, so any differences come from the
            ' method used.
            enhancedOK = myACHNewMultiPass.BuildNachaFileEnhanced(strOriginalStatusLineEnhanced, enhancedOutputPath, dsEnhanced, curBank, achEndDate, achDesc, achEffectiveDate, False, True, DT.ConnectionString, DT.URL, DT.ConnectionType, enhancedFilePath, runAutoApplication, bankType)

            Cursor = Cursors.Default
            Application.DoEvents()

            ' If either build fails, the reasons for each failed side are reported and no file
            ' comparison is attempted.
            If Not originalOK OrElse Not enhancedOK Then
                Dim failMessage As String = "Comparison run failed." & vbCrLf
                If Not originalOK Then failMessage = failMessage & "Original: " & strOriginalStatusLine & vbCrLf
                If Not enhancedOK Then failMessage = failMessage & "Enhanced: " & strOriginalStatusLineEnhanced
                MsgBox(failMessage, vbExclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim originalContent As String() = File.ReadAllLines(originalFilePath)
            Dim enhancedContent As String() = File.ReadAllLines(enhancedFilePath)

            Dim compareResult As New System.Text.StringBuilder
            compareResult.AppendLine("Original: " & originalFilePath & " (" & originalContent.Length & " lines)")
            compareResult.AppendLine("Enhanced: " & enhancedFilePath & " (" & enhancedContent.Length & " lines)")
            compareResult.AppendLine()

            Dim diffCount As Integer = 0
            Dim firstDiffLine As Integer = -1
            For lineIdx As Integer = 0 To Math.Max(originalContent.Length, enhancedContent.Length) - 1
                Dim originalLine As String
                Dim enhancedLine As String
                originalLine = If(lineIdx < originalContent.Length, originalContent(lineIdx), "<missing - file is shorter>")
                enhancedLine = If(lineIdx < enhancedContent.Length, enhancedContent(lineIdx), "<missing - file is shorter>")
                If originalLine <> enhancedLine Then
                    diffCount += 1
                    ' firstDiffLine is 1-based so it matches the "Line n" numbering shown to the
                    ' user.
                    If firstDiffLine = -1 Then firstDiffLine = lineIdx + 1
                    ' only the first handful of differences get itemized in detail
                    If diffCount <= 5 Then
                        compareResult.AppendLine("Line " & (lineIdx + 1) & " differs:")
                        compareResult.AppendLine("  Original: " & originalLine)
                        compareResult.AppendLine("  Enhanced: " & enhancedLine)
                    End If
                End If
            Next

            If diffCount = 0 Then
                compareResult.AppendLine("Files are IDENTICAL.")
            Else
                compareResult.AppendLine(diffCount & " line(s) differ (first at line " & firstDiffLine & ").")
                If firstDiffLine = 1 AndAlso diffCount = 1 Then
                    compareResult.AppendLine()
                    compareResult.AppendLine("Note: line 1 is the NACHA File Header record, which stamps the file creation date/time at the moment GenerateFile runs. A difference there ALONE (nowhere else) is expected between two separate runs a few seconds apart and is not a bug - compare that line's date/time fields by eye to confirm that's really the only thing different.")
                End If
                If diffCount > 5 Then
                    compareResult.AppendLine("(only the first 5 differing lines are shown above - see the two files directly for the rest)")
                End If
            End If

            MsgBox(compareResult.ToString, MsgBoxStyle.Information, "ACH Comparison Result")
        Catch ex As Exception
            ' The cursor is reset here too, because an exception thrown before the build results
            ' are checked skips the reset on the normal path.
            Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox("Comparison failed: " & ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

#End Region
    Private Sub mniMasterArchitecturalProcess_Click(sender As Object, e As EventArgs) Handles mniMasterArchitecturalProcess.ItemClick
        Dim f As New fMasterArcProcess
        f.ShowDialog()
    End Sub

    Private Sub EmailSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmailSettingsToolStripMenuItem.ItemClick
        Dim cUser As New UserLibrary.User
        ' When IsEmailBeta(cp) is true, the library settings form opens at user level. Otherwise
        ' the older form is used, which needs LoadForm before it is shown.
        If EmailLibrary.Email.IsEmailBeta(cp) Then
            Dim f As New EmailFormsLibrary.Forms.frmEmailSettings(cp, False, False, EmailLibrary.Email.EmailSettingTypes.User)
            f.ShowDialog()
        Else
            Dim f As New frmEmailSettings(False)
            f.LoadForm()
            f.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Handles DownChanged rather than ItemClick, so it runs on every change of the checked state
    ''' and passes that state on. Nothing happens while uClient is Nothing.
    ''' </summary>
    Private Sub DocumentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DocumentsToolStripMenuItem.DownChanged
        If Not mAdmin.uClient Is Nothing Then
            mAdmin.uClient.ToggleToolbox("Documents", DocumentsToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub MobileDeviceSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MobileDeviceSettingsToolStripMenuItem.ItemClick
        Dim f As New frmMobileDeviceSettings
        f.LoadForm(-1)
        f.ShowDialog()
    End Sub

    ' begin progress bar tracking
    Public Sub StartProgressBar()
        ' A new timer is created on each call. Every 500 ms it calls StepPBValueHandler, which
        ' advances the bar within the 0 to 100 range set below.
        mTimer = New System.Windows.Forms.Timer()
        AddHandler mTimer.Tick, AddressOf PBTimerTick
        mTimer.Interval = 500
        mTimer.Enabled = True

        StatusBarMinimum = 0
        StatusBarMaximum = 100
    End Sub

    Private Sub PBTimerTick(sender As Object, e As EventArgs)
        StepPBValueHandler()
    End Sub

    ' reset progress bar tracking
    Public Sub StopProgressBar()
        ' Disables and disposes the timer that StartProgressBar created, then clears the status
        ' text and value.
        mTimer.Enabled = False
        mTimer.Dispose()
        StatusText = ""
        StatusBarValue = 0
    End Sub

    Private Sub mniArchitecturalViewer_Click(sender As Object, e As EventArgs) Handles mniArchitecturalViewer.ItemClick
        ' Uses the same timing pattern as the ACH handler, but any failure is logged as a fault
        ' and rethrown instead of being shown.
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            mAdmin.ToggleToolbox1("Architectural Viewer", mniArchitecturalViewer.Checked)
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    Private Sub ViewMenuPopup_Popup(sender As Object, e As EventArgs) Handles ViewMenuPopup.Popup
        ' Runs each time the View menu opens, so the deposits viewer item follows the current
        ' UseDepositSlips setting. The architectural viewer item is always shown.
        mniArchitecturalViewer.Visible = True
        DepositsViewerToolStripMenuItem.Visible = gDepositSettings.UseDepositSlips
    End Sub


    Private Sub UnitBillingParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitBillingParametersToolStripMenuItem.ItemClick
        Dim unitBillingParameterSetting As New frmUnitBillingParameters
        unitBillingParameterSetting.ShowDialog()
    End Sub
    Private Sub PassesBadgesAndKeysToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PassesBadgesAndKeysToolStripMenuItem.ItemClick
        ' The toggle is skipped while uAcct is Nothing. The same guard applies to the Vehicles
        ' toolbox below.
        If Not uAdmin.uAcct Is Nothing Then
            uAdmin.uAcct.ToggleToolbox1("Passes, Badges and Keys", PassesBadgesAndKeysToolStripMenuItem.Checked)
        End If
    End Sub
    Private Sub VehiclesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VehiclesToolStripMenuItem.ItemClick
        If Not uAdmin.uAcct Is Nothing Then
            uAdmin.uAcct.ToggleToolbox1("Vehicles", VehiclesToolStripMenuItem.Checked)
        End If
    End Sub
End Class
