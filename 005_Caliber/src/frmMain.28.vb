' Handles main-form menu commands and background work: a pending one-time ACH report, a
' spreadsheet-driven contact email update, recurring NACHA file generation, escrow-document menu
' gating, the floating toolbox panel, template conversion and startup checks. Long jobs run in
' BackgroundWorker DoWork handlers, send progress through ReportProgress to status forms, and
' close those forms in RunWorkerCompleted. ACH generation reads form-level mACH* fields that must
' hold the run's inputs before the worker starts. It also sets Globals.RecurringACHRunning, which
' the failure and completion paths clear. The toolbox handlers share mToolbox and the
' mbToolboxLoading flag, which makes item-checked reactions a no-op while the panel is changed in
' code.
Imports Caliber
Imports BelteLin
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Reports
Imports SharedObjects
Imports System.ComponentModel
Imports System.IO

Namespace Global.Caliber
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Form and Global Variables "




    ''' <summary>
    ''' Returns the same mToolbox instance that SetToolboxItem and the RaiseToolboxPanel handler
    ''' create on demand; SetToolboxItem reaches it through this property.
    ''' </summary>
    Public ReadOnly Property ToolboxMenu As frmToolboxMenu
        Get
            Return mToolbox
        End Get
    End Property


#End Region

#Region " Operational Prodessing "

    ''' <summary>
    ''' Builds and shows a report of pending one-time ACH items for a chosen bank. It loads clients
    ''' and payment-plan unit rows, keeps only rows tied to active clients, and passes the filtered
    ''' DataSet to the report.
    ''' </summary>
    Private Sub ViewOnetimeACHItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewOnetimeACHItemsToolStripMenuItem.ItemClick
        ' The handler's MethodBase is looked up by name and exact parameter types so timing
        ' entries are attributed to it; renaming the method or changing its signature makes
        ' GetMethod return Nothing.
        Dim timedMethod As System.Reflection.MethodBase = GetType(frmMain).GetMethod("ViewOnetimeACHItemsToolStripMenuItem_Click",
                                                                                   System.Reflection.BindingFlags.NonPublic Or
                                                                                   System.Reflection.BindingFlags.Instance,
                                                                                   Nothing,
                                                                                   New Type() {GetType(Object), GetType(EventArgs)},
                                                                                   Nothing)
        ' Enter is logged before timing starts; the outer Finally logs elapsed milliseconds on
        ' every exit, including each Exit Sub inside the inner Try.
        LoggingService.MethodTimeLogger.Enter(timedMethod, "ACH.View Pending One-time ACH Items", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Prompt the user to select a bank
            Dim bank As Common_Objects.Bank
            Dim dateFrom, dateTo As Date

            Try
                bank = Nothing
                Dim frmBs As New frmBankSelector
                Dim sSQL As String = ""

                ' Cancelling ends the handler with no report, but both Finally blocks still run,
                ' so the cursor reset and timing log still happen.
                If frmBs.ShowDialog <> DialogResult.Cancel Then
                    bank = frmBs.CurBank
                Else
                    Exit Sub
                End If

                ' The report range is a single day: both ends are today's date.
                dateFrom = Date.Today
                dateTo = Date.Today

                ' Create an ACHFileGeneration object so that we can use some of its properties
                ' and functions in the report
                Dim achfg As New BelteLin.ACHFileGeneration(bank.UnbalancedACH)

                Dim sMessage As String = ""
                Dim sURL As String = ""

                ' DoEvents lets the wait cursor paint before the synchronous queries block the UI
                ' thread.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Application.DoEvents()

                ' Get the data
                Dim ds As New DataSet

                ' Clients are loaded first; a failed fill shows the message and stops before the
                ' second query runs.
                sSQL = "EXEC GetOneTimeACHClientsPerBank " & AlmeVo.xNullFunctions.iNull(bank.BankID, 1, True)
                If Globals.DT.SelectFill(sSQL, "Clients", ds, sMessage) = False Then
                    MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' PPUnits rows carry ClientID, UnitAccountID and ACHPaymentPlanID, which the
                ' filtering below keys on.
                sSQL = "EXEC GetOneTimeACHUnitPaymentPlansByBank " & AlmeVo.xNullFunctions.iNull(bank.BankID, 1, True)
                If Globals.DT.SelectFill(sSQL, "PPUnits", ds, sMessage) = False Then
                    MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                'remove clients in the dataset that aren't one time
                Dim activeClientIDs As New ArrayList
                Dim activeUnitIDs As New ArrayList
                Dim activePaymentPlanIDs As New ArrayList

                ' The Active value is decrypted and split on '|'. A client counts as active only
                ' when there are exactly two parts and the second, trimmed and lower-cased, is
                ' "yes". For example, a value ending "|Yes " is active, while one part or three
                ' parts leave the client inactive.
                For Each drC As DataRow In ds.Tables("Clients").Rows
                    Dim active() As String = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(drC("Active"), 0, True)).Split(New Char() {"|"c})
                    Dim clientActive As Boolean = False

                    If active.Length = 2 Then
                        If active(1).Trim.ToLower = "yes" Then
                            clientActive = True
                        Else
                            clientActive = False
                        End If
                    End If

                    If clientActive Then
                        ' The Contains checks keep each ID list free of duplicates when a client,
                        ' unit or plan is reached more than once.
                        If Not activeClientIDs.Contains(xNullFunctions.iNull(drC("ClientID"), 0, True)) Then
                            activeClientIDs.Add(xNullFunctions.iNull(drC("ClientID"), 0, True))
                        End If

                        ' For each active client, every unit is collected, then every payment plan
                        ' on any PPUnits row sharing that unit account.
                        Dim drUnits() As DataRow = ds.Tables("PPUnits").Select("ClientID = " & xNullFunctions.iNull(drC("ClientID"), 1, True))
                        For Each drU As DataRow In drUnits
                            If Not activeUnitIDs.Contains(xNullFunctions.iNull(drU("UnitAccountID"), 0, True)) Then
                                activeUnitIDs.Add(xNullFunctions.iNull(drU("UnitAccountID"), 0, True))
                            End If

                            Dim drPPs() As DataRow = ds.Tables("PPUnits").Select("UnitAccountID = " & xNullFunctions.iNull(drU("UnitAccountID"), 1, True))
                            For Each drPP As DataRow In drPPs
                                If Not activePaymentPlanIDs.Contains(xNullFunctions.iNull(drPP("ACHPaymentPlanID"), 0, True)) Then
                                    activePaymentPlanIDs.Add(xNullFunctions.iNull(drPP("ACHPaymentPlanID"), 0, True))
                                End If
                            Next
                        Next
                    End If
                Next


                ' Deletion happens in a separate pass, so neither Rows collection is changed while
                ' it is being enumerated.
                Dim drRows As New ArrayList

                For Each dr As DataRow In ds.Tables("Clients").Rows
                    If Not activeClientIDs.Contains(xNullFunctions.iNull(dr("ClientID"), 0, True)) Then
                        drRows.Add(dr)
                    End If
                Next

                ' A PPUnits row is dropped unless both its unit and its payment plan are in the
                ' active lists. Kept rows get Hold set to False before the report receives them.
                For Each dr As DataRow In ds.Tables("PPUnits").Rows
                    If Not activeUnitIDs.Contains(xNullFunctions.iNull(dr("UnitAccountID"), 0, True)) Or Not activePaymentPlanIDs.Contains(xNullFunctions.iNull(dr("ACHPaymentPlanID"), 0, True)) Then
                        drRows.Add(dr)
                    Else
                        dr("Hold") = False
                    End If
                Next

                For Each dr As DataRow In drRows
                    dr.Delete()
                Next

                ' AcceptChanges removes the rows marked Deleted and commits the Hold edits, so the
                ' report sees only the kept rows.
                ds.Tables("Clients").AcceptChanges()
                ds.Tables("PPUnits").AcceptChanges()

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Application.DoEvents()
                ' The report receives the filtered DataSet, the bank and the same date for both
                ' ends of the range. cp is a form-level value, not created here.
                Dim oAnnualReport As New Reports.PendingOneTimeACHReport(cp, sMessage, sURL, ds, bank, dateFrom, "", dateTo, True, False, "")

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Cursor.Show()
                ' Both branches restore the normal cursor before showing a message box or opening
                ' the report viewer.
                If Not oAnnualReport.RunReport(sMessage) Then
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Cursor.Show()
                    MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Cursor.Show()
                    ReportGenUtility.Functions.ShowReportViewer(oAnnualReport, False)
                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default
                Application.DoEvents()
            Catch ex As Exception
                ' Query and report exceptions are shown here and swallowed, so the outer Fault
                ' logging sees only exceptions raised outside this block.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Finally
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        Catch exTimed As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, exTimed)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, swTimer.ElapsedMilliseconds, "ACH.View Pending One-time ACH Items")
        End Try
    End Sub

    Private Sub MultiUnitOwnersToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Reads a spreadsheet of names, unit address and emails and matches each row to exactly one
    ''' contact. It runs the email updates in one batch, then appends each row with its outcome to a
    ''' CSV file.
    ''' </summary>
    Private Sub TestToolStripMenuItem1_Click_1(sender As Object, e As EventArgs)
        Dim filePath As String = "C:\Users\jsmith\Desktop\CLIENT DOCUMENTS\Gartador\avleftover.xlsx"

        Dim xls As New Common_Objects.ExcelData(filePath)
        Dim sMessage As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet

        ' The first sheet row is treated as headers; data columns are then read by position, not
        ' by name.
        xls.FirstRowIsHeader = True

        If Not xls.GetDataSet(ds, sMessage) Then
            MsgBox(sMessage)
            Exit Sub
        End If

        Dim dsCurrent As New DataSet

        ' Loads every non-deleted contact linked to a non-deleted unit account and unit, with the
        ' unit's address exposed as UnitAddress1 for matching.
        sSQL = "SELECT c.ContactID, c.FirstName1, c.LastName1, c.FirstName2, c.LastName2, c.Address1, u.Address1 AS UnitAddress1 " &
            "FROM Contacts c " &
            "INNER JOIN LinkContactToUnitAccount l ON l.ContactID = c.ContactID " &
            "INNER JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID " &
            "INNER JOIN Units u ON u.UnitID = ua.UnitID " &
            "WHERE c.IsDeleted = 0 and u.IsDeleted = 0 and ua.IsDeleted = 0"
        If Not Globals.DT.SelectFill(sSQL, "Current", dsCurrent, sMessage) Then
            MsgBox(sMessage, MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        ' Result columns are added to the spreadsheet table so they are written out together with
        ' the source fields.
        ds.Tables(0).Columns.Add("Success", GetType(Boolean))
        ds.Tables(0).Columns.Add("Fail Reason", GetType(String))

        Dim sqlList As New ArrayList

        For Each dr As DataRow In ds.Tables(0).Rows
            ' Column positions used: 1 address, 2 and 3 last and first name of the first person, 4
            ' first email, 5 and 6 last and first name of the second person, 7 second email;
            ' column 0 is not read.
            Dim fn1 As String = xNullFunctions.sNull(dr(3), 0, True)
            Dim ln1 As String = xNullFunctions.sNull(dr(2), 0, True)
            Dim fn2 As String = xNullFunctions.sNull(dr(6), 0, True)
            Dim ln2 As String = xNullFunctions.sNull(dr(5), 0, True)
            Dim addr As String = xNullFunctions.sNull(dr(1), 0, True)
            Dim e1 As String = xNullFunctions.sNull(dr(4), 0, True)
            Dim e2 As String = xNullFunctions.sNull(dr(7), 0, True)

            ' All five fields must match exactly. A contact linked to two unit accounts at the
            ' same address returns two rows and is reported as "Multiple matches found".
            Dim drMatches() As DataRow = dsCurrent.Tables("Current").Select("FirstName1 = " & xNullFunctions.sNull(fn1, 1, True) & " AND LastName1 = " & xNullFunctions.sNull(ln1, 1, True) & " AND LastName2 = " & xNullFunctions.sNull(ln2, 1, True) & " AND FirstName2 = " & xNullFunctions.sNull(fn2, 1, True) & " AND UnitAddress1 = " & xNullFunctions.sNull(addr, 1, True))

            If drMatches.Count() = 0 Then
                dr("Success") = False
                dr("Fail Reason") = "No match found"
            ElseIf drMatches.Count > 1 Then
                dr("Success") = False
                dr("Fail Reason") = "Multiple matches found"
            ElseIf drMatches.Count = 1 Then
                ' Only a single match queues an update, keyed on that contact's ContactID; rows
                ' with zero or several matches get their fail reason instead.
                sqlList.Add("UPDATE Contacts SET Email1 = " & xNullFunctions.sNull(e1, 1, True) & ", Email2 = " & xNullFunctions.sNull(e2, 1, True) & " WHERE ContactID = " & xNullFunctions.sNull(drMatches(0).Item("ContactID"), 1, True))
            End If

        Next

        ' All queued updates run together. If the batch fails, the handler returns before any row
        ' is marked successful or the CSV is written.
        If Not Globals.DT.ExecuteMultiple(sqlList, sMessage) Then
            MsgBox(sMessage, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Try
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Success is inferred: a row with no fail reason was a single match whose update
                ' ran in the batch.
                If xNullFunctions.sNull(dr("Fail Reason"), 0, True) = "" Then
                    dr("Success") = True
                End If
            Next

            'write to csv from dataset using streamwriter

            Using writer As New StreamWriter("C:\Users\jsmith\Desktop\CLIENT DOCUMENTS\Gartador\AV Import Result.csv", True)
            ' Every field is quoted and inner quotes are doubled, so a value He said "hi" is
            ' written as "He said ""hi""". The trailing comma is trimmed. The writer opens the
            ' file in append mode, so each run adds rows.
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim line As String = ""
                For i As Integer = 0 To ds.Tables(0).Columns.Count - 1
                    line &= """" & xNullFunctions.sNull(dr(i), 0, True).Replace("""", """""") & ""","
                Next
                writer.WriteLine(line.TrimEnd(","c))
            Next
            writer.Flush()
            writer.Close()
            writer.Dispose()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Builds the recurring NACHA file on the worker thread. gEnhancedACHRun chooses the enhanced
    ''' or standard builder, and both get the same arguments. A False return clears
    ''' RecurringACHRunning and sets mACHError, so completion shows mACHErrorMessage. Exceptions are
    ''' logged and rethrown, and BackgroundWorker passes them to RunWorkerCompleted as e.Error.
    ''' </summary>
    <STAThread()>
    Private Sub bwACH_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwACH.DoWork
        Dim timedMethod As System.Reflection.MethodBase = GetType(frmMain).GetMethod("bwACH_DoWork",
                                                                                   System.Reflection.BindingFlags.NonPublic Or
                                                                                   System.Reflection.BindingFlags.Instance,
                                                                                   Nothing,
                                                                                   New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)},
                                                                                   Nothing)
        LoggingService.MethodTimeLogger.Enter(timedMethod, "ACH.Generate ACH File.Recurring", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Globals.RecurringACHRunning = True

            ' The generator takes the bank's UnbalancedACH setting and the connection details. Its
            ' per-client progress event is routed to achfg_ClientProcessingProgress, which
            ' forwards it through ReportProgress.
            Dim achfg As New BelteLin.ACHFileGeneration(mACHBank.UnbalancedACH, mACHConnString, mACHURL, mACHConnType)
            AddHandler achfg.ClientProcessingProgress, AddressOf achfg_ClientProcessingProgress

            ' Error state lives on the form and carries over between runs, so it is reset before
            ' each build.
            mACHError = False
            mACHErrorMessage = ""

            Try
                If Common_Objects.Globals.gEnhancedACHRun Then
                    If achfg.BuildNachaFileEnhanced(mACHErrorMessage, mACHFP, mACHDS, mACHBank, mACHEndDate, mACHDesc, mACHEffectiveDate, False, True, mACHConnString, mACHURL, mACHConnType, mACHInputFilePath, mACHRunAutoApplication, mBAnkType) = False Then
                        Globals.RecurringACHRunning = False
                        mACHError = True
                    End If
                Else
                    If achfg.BuildNachaFile(mACHErrorMessage, mACHFP, mACHDS, mACHBank, mACHEndDate, mACHDesc, mACHEffectiveDate, False, True, mACHConnString, mACHURL, mACHConnType, mACHInputFilePath, mACHRunAutoApplication, mBAnkType) = False Then
                        Globals.RecurringACHRunning = False
                        mACHError = True
                    End If
                End If
            Finally
                ' The handler is detached in Finally, so even a failed or throwing build leaves
                ' this form unsubscribed from the discarded generator.
                RemoveHandler achfg.ClientProcessingProgress, AddressOf achfg_ClientProcessingProgress
            End Try
        Catch exTimed As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, exTimed)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, swTimer.ElapsedMilliseconds, "ACH.Generate ACH File.Recurring")
        End Try
    End Sub

    ''' <summary>
    ''' Turns generator progress into a percentage and a status message for ReportProgress. For
    ''' example, current 3 and total 8 give 0.375 × 100 = 37.5, which CInt rounds to 38. A zero
    ''' total reports 0 instead of converting the result of a division by zero.
    ''' </summary>
    Private Sub achfg_ClientProcessingProgress(current As Integer, total As Integer, clientName As String)
        Dim message As String = "Generating ACH file (client " & current & " of " & total & ")"

        If clientName <> "" Then
            message &= vbCrLf & clientName
        End If

        Dim percent As Integer = 0
        If total > 0 Then
            percent = CInt((current / total) * 100)
        End If

        bwACH.ReportProgress(percent, message)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. UserState is the message built in achfg_ClientProcessingProgress,
    ''' shown only while the status form is still open.
    ''' </summary>
    Private Sub bwACH_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwACH.ProgressChanged
        If fACHStatus IsNot Nothing Then
            fACHStatus.SetMessage(e.UserState.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Closes the status form first, then reports one of three outcomes. An exception clears the
    ''' running flag and shows the error. A build that returned False shows its message; its flag
    ''' was already cleared. Success clears the flag, shows the output path and opens the file with
    ''' its default shell handler.
    ''' </summary>
    Private Sub bwACH_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwACH.RunWorkerCompleted
        If fACHStatus IsNot Nothing Then
            fACHStatus.Close()
            fACHStatus = Nothing
        End If

        ' When the build returns False the running flag was already cleared in DoWork.
        If e.Error IsNot Nothing Then
            Globals.RecurringACHRunning = False
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        ElseIf mACHError Then
            MsgBox(mACHErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            Globals.RecurringACHRunning = False
            MsgBox("The NACHA file has been successfully generated and saved at: " & vbCrLf & mACHInputFilePath, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            System.Diagnostics.Process.Start(mACHInputFilePath)
        End If

    End Sub

    Private Sub ManageCustomFieldCodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageCustomFieldCodesToolStripMenuItem.ItemClick
        Dim fcc As New frmCustomFieldCodes
        fcc.Show()
    End Sub

    Private Sub RunReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunReportToolStripMenuItem.ItemClick
        Dim fReportOptions As New frmEDReportOptions
        fReportOptions.Show()
    End Sub

    ''' <summary>
    ''' Both items are re-enabled or disabled each time the dropdown opens. Each needs resale
    ''' documents turned on, gCaliberExpress False, and the current user's role property for that
    ''' item.
    ''' </summary>
    Private Sub EscrowDocumentsToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles EscrowDocumentsToolStripMenuItem.DropDownOpening
        ManageCustomFieldCodesToolStripMenuItem.Enabled = Globals.gMgmtCO.UseResaleDocs And Not Globals.gCaliberExpress And SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Custom Field Codes")
        RunReportToolStripMenuItem.Enabled = Globals.gMgmtCO.UseResaleDocs And Not Globals.gCaliberExpress And SharedObjects.Globals.gUsr.CheckRoleProperty("Run Escrow Documents Report")
    End Sub

#Region "Form Toolbox"
    ''' <summary>
    ''' Hides the toolbox instead of disposing it, so the same instance and its set-up are reused on
    ''' the next raise.
    ''' </summary>
    Public Sub CloseToolboxPanel()
        If mToolbox IsNot Nothing Then
            If mToolbox.Visible Then
                mToolbox.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set toolbox item by text or 'key' name
    ''' </summary>
    Public Sub SetToolboxItem(dt As AlmeVo.Enums.Dashboards, stext As String)
        ' The flag makes mToolbox_ItemChecked ignore any ItemChecked raised while items are
        ' changed below, so unchecking here does not click menu items.
        mbToolboxLoading = True

        If mToolbox Is Nothing Then
            mToolbox = New frmToolboxMenu
        End If
        ' The toolbox is rebuilt only when the requested dashboard type differs from the current
        ' one.
        If mToolbox.CurrentToolboxType <> dt Then mToolbox.SetUpToolbox(dt)

        Dim bFound As Boolean = False

        For i As Integer = 0 To Globals.fMain.ToolboxMenu.clstToolboxes.Items.Count - 1
            ' An item matches on trimmed, case-insensitive text, or when both the item and stext
            ' contain "common area". Every matching item that is checked is unchecked, so several
            ' common-area entries can all be cleared by one call.
            If Globals.fMain.ToolboxMenu.clstToolboxes.Items(i).ToString.Trim.ToLower = stext.Trim.ToLower _
                Or (Globals.fMain.ToolboxMenu.clstToolboxes.Items(i).ToString.Trim.ToLower.Contains("common area") _
                    And stext.Trim.ToLower.Contains("common area")) Then
                bFound = True
                If Globals.fMain.ToolboxMenu.clstToolboxes.GetItemChecked(i) Then
                    'Uncheck 
                    Globals.fMain.ToolboxMenu.clstToolboxes.SetItemChecked(i, False)
                    ' The list item's Tag must be a DJBarButtonItem, or CType throws
                    ' InvalidCastException; the button's Checked state is kept in step with the
                    ' list.
                    CType(CType(Globals.fMain.ToolboxMenu.clstToolboxes.Items(i), Common_Objects.ListItem).Tag, DJBarButtonItem).Checked = False
                End If
            End If
        Next

        mbToolboxLoading = False
    End Sub

    Private Sub uAdmin_CloseToolboxPanel() Handles mAdmin.CloseToolboxPanel
        CloseToolboxPanel()
    End Sub

    ''' <summary>
    ''' Unlike SetToolboxItem, this always rebuilds the toolbox for dbType. Location arrives in this
    ''' form's client coordinates and is converted to screen coordinates, because the toolbox is a
    ''' separate window.
    ''' </summary>
    Private Sub uAdmin_RaiseToolboxPanel(dbType As AlmeVo.Enums.Dashboards, Location As Point) Handles mAdmin.RaiseToolboxPanel

        mbToolboxLoading = True

        If mToolbox Is Nothing Then
            mToolbox = New frmToolboxMenu
        End If

        mToolbox.SetUpToolbox(dbType)
        mToolbox.Location = Me.PointToScreen(Location)
        mToolbox.BringToFront()
        mToolbox.Visible = True

        mbToolboxLoading = False

    End Sub

    ''' <summary>
    ''' Ignored while the toolbox is being loaded in code. The toolbox is disabled while the menu
    ''' item's click runs so it cannot be clicked again. DoEvents lets the click's UI work finish,
    ''' and BringToFront is repeated so the toolbox stays on top of whatever the click opened.
    ''' </summary>
    Private Sub mToolbox_ItemChecked(mnu As DevExpress.XtraBars.BarItem, toolboxType As AlmeVo.Enums.Dashboards, Checked As Boolean) Handles mToolbox.ItemChecked
        If mbToolboxLoading Then Exit Sub
        mToolbox.Enabled = False

        mnu.PerformClick()

        Application.DoEvents()

        mToolbox.BringToFront()
        mToolbox.Enabled = True

        Application.DoEvents()
        mToolbox.BringToFront()

    End Sub

#End Region

    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled
        fStatus.Close()
    End Sub

#Region "Convert Templates"


    ''' <summary>
    ''' Subscribes to the shared template-conversion status event for this run; RunWorkerCompleted
    ''' removes the subscription, so each start and finish are paired. Conversion failures are
    ''' reported from the worker thread with a critical message box.
    ''' </summary>
    Private Sub bwConvertTemplates_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwConvertTemplates.DoWork
        Dim sMessage As String = ""

        AddHandler Functions.ConvertTemplateStatusChanged, AddressOf ConvertTemplatesStatusChanged

        If Not Functions.ConvertTemplatesToRTF(sMessage) Then
            MsgBox("An error occurred while converting templates to the new format required by Telmevia v4.0.  This is a serious error and should be reported to Telmevia Software Technical Support immediately (555-555-0100)." & IIf(sMessage <> "", "  The exact error message was:  " & sMessage, ""), MsgBoxStyle.Critical, "Template Conversion Error")
        End If
    End Sub

    ''' <summary>
    ''' UserState is the " (count of total)" suffix built in ConvertTemplatesStatusChanged.
    ''' </summary>
    Private Sub bwConvertTemplates_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwConvertTemplates.ProgressChanged
        fStatus.lblMessage.Text = "Converting Templates" & e.UserState.ToString & vbCrLf & vbCrLf & "Please wait..."
    End Sub

    Private Sub bwConvertTemplates_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwConvertTemplates.RunWorkerCompleted
        RemoveHandler Functions.ConvertTemplateStatusChanged, AddressOf ConvertTemplatesStatusChanged
        fStatus.Close()
    End Sub

#End Region

#Region "Load Form"
    ''' <summary>
    ''' Runs the startup checks off the UI thread; fStatus is closed when they finish.
    ''' </summary>
    Private Sub bwCheckStartUpRequirements_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwCheckStartUpRequirements.DoWork
        CheckStartupRequirements()
    End Sub

    Private Sub bwCheckStartUpRequirements_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwCheckStartUpRequirements.RunWorkerCompleted
        fStatus.Close()
    End Sub

#End Region

#Region "Styles"

    Private Sub frmMain_SystemColorsChanged(sender As Object, e As System.EventArgs) Handles Me.SystemColorsChanged

    End Sub

    Private Sub frmMain_StyleChanged(sender As Object, e As EventArgs) Handles Me.StyleChanged

    End Sub

#End Region

#End Region

#Region " Functions "


    ''' <summary>
    ''' Converts a conversion count into a percentage for the worker. For example, 3 of 8 gives 300
    ''' / 8 = 37.5, which CInt rounds to 38; the text " (3 of 8)" goes along as UserState.
    ''' </summary>
    Private Sub ConvertTemplatesStatusChanged(ByVal count As Integer, ByVal total As Integer)
        bwConvertTemplates.ReportProgress(CInt((count * 100) / total), " (" & count & " of " & total & ")")
    End Sub

#End Region

End Class
End Namespace
