' Handles events for the main form. A background worker builds a lockbox validation file from
' mValidation* fields that are set before it starts, and its completion handler reports the result
' and can open the written files. Other handlers reload the open viewers for the current
' selection, open forms and dialogs, clear local template copies, end winword processes, list
' upcoming update dates, and import or export dashboard layouts. One routine reads delinquency
' actions, drops repeated template/account pairs and sends the rest as print jobs in batches of
' 30. Several handlers wrap their work in the timing logger: Enter first, Fault and rethrow on
' error, and Log with the elapsed milliseconds in Finally.
Imports Caliber
Imports System.IO
Imports System.Reflection
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports Common_Objects
Imports SharedObjects
Imports ThirdPartyPrinting

Namespace Global.Caliber
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Runs on the worker thread and reads all of its inputs from form fields rather than
    ''' e.Argument, so those fields must be set before the worker starts and left alone while it
    ''' runs; the outcome goes back through mValidationResult for the completion handler.
    ''' </summary>
    Private Sub bwValidation_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwValidation.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {sender, e}, False)
        Dim validation As LockboxValidation
        Dim metric As Stopwatch = Stopwatch.StartNew()
        Try
            validation = New LockboxValidation
            ' mValidationErMsg is the first argument and is what the completion handler shows on
            ' failure; the stored output type is cast to Enums.LockboxOutputTypes here.
            mValidationResult = validation.OutputValidation(mValidationErMsg, mValidationBank, mValidationfp, mValidationfpSTOP, mValidationbHideTAcctExtension, mValidationbIncludeCurrent, mValidationbIncludePrior, mValidationbIncludeAccount2, CType(mValidationOutputType, Enums.LockboxOutputTypes), mValidationbRunApplications, mValidationar, mValidationIncludeBothOwners, mValidationInclude9Digit, mValidationInclude10Digit, mValidationCustomFile)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' After the fault is logged the exception is rethrown, so the BackgroundWorker records
            ' it in the completion event's Error property; the completion handler below decides by
            ' mValidationResult only.
            Throw
        Finally
            ' Finally runs on success and on failure, so every call gets an elapsed-time entry.
            metric.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), metric.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes. It closes the status form first and then reports success or
    ''' failure using the fields the worker filled.
    ''' </summary>
    Private Sub bwValidation_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwValidation.RunWorkerCompleted
        fStatus.Close()
        If mValidationResult Then
            If MsgBox("The file was successfully written to the following location." & vbCrLf & mValidationfp & vbCrLf & "Would you like to view to file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, gBrandName) = MsgBoxResult.Yes Then
                ' Process.Start on a file path opens the file with the program the shell
                ' associates with its extension.
                System.Diagnostics.Process.Start(mValidationfp)
                ' The STOP file is optional. An empty path means no second file, and a non-empty
                ' path is opened only if the file actually exists.
                If mValidationfpSTOP <> "" Then
                    If File.Exists(mValidationfpSTOP) Then
                        System.Diagnostics.Process.Start(mValidationfpSTOP)
                    End If
                End If
            End If
        Else
            MsgBox(mValidationErMsg)
        End If
    End Sub

    ''' <summary>
    ''' Reloads each viewer window only when its form has been created in mAdmin and its menu item
    ''' is checked. Unchecked or never-opened viewers are left alone.
    ''' </summary>
    Public Sub LoadViewersForUnit()

        ' Each ID stays 0 when the matching gCore selection is Nothing, so the viewers get 0
        ' rather than a null reference.
        Dim DivisionID As Integer = 0
        Dim ClientID As Integer = 0
        Dim GroupID As Integer = 0
        Dim UnitID As Integer = 0

        If Not gCore.CurrentDivision Is Nothing Then
            DivisionID = gCore.CurrentDivision.DivisionID
        End If
        If Not gCore.CurrentClient Is Nothing Then
            ClientID = gCore.CurrentClient.ClientID
        End If
        If Not gCore.CurrentGroup Is Nothing Then
            GroupID = gCore.CurrentGroup.ID
        End If
        If Not gCore.CurrentUnit Is Nothing Then
            UnitID = gCore.CurrentUnit.UnitID
        End If

        If Not mAdmin.fDP Is Nothing Then
            ' Only the deposit-slip viewer receives IDs, and only the division and client ones.
            ' The other viewers reload with fixed arguments.
            If fMain.DepositSlipsToolStripMenuItem.Checked Then mAdmin.fDP.LoadViewerx(DivisionID, ClientID)
        End If

        If Not mAdmin.fV Is Nothing Then
            If fMain.ViolationsToolStripMenuItem.Checked Then mAdmin.fV.LoadViewer(True)
        End If

        If Not mAdmin.fMV Is Nothing Then
            If fMain.MaintenanceIssuesToolStripMenuItem.Checked Then mAdmin.fMV.LoadViewer(True)
        End If

        If Not mAdmin.fAV Is Nothing Then
            If fMain.mniArchitecturalViewer.Checked Then mAdmin.fAV.LoadViewer(True, Nothing)
        End If

        If Not mAdmin.fDV Is Nothing Then
            If fMain.mniDelinquencyToolbox.Checked Then mAdmin.fDV.LoadViewer(True, True, "")
        End If

        If Not mAdmin.fIV Is Nothing Then
            If fMain.InvoicesToolStripMenuItem.Checked Then mAdmin.fIV.ReloadInvoices(0, 0, False)
        End If

    End Sub

    ''' <summary>
    ''' Builds delinquency letter print jobs from one fixed batch of actions with ActionType 3. It
    ''' keeps one row per TemplateID and UnitAccountID pair, makes a PrintLetterJobItem for each
    ''' kept row, and hands batches of at most 30 to DelinquencyProcessing.
    ''' </summary>
    Private Sub AdsfToolStripMenuItem_Click(sender As Object, e As EventArgs)


        Dim qry As String = ""

        ' Because of the inner join on l.DelinquencyID, actions without a link row drop out.
        ' Distinct removes only identical rows, so one template and account can still appear with
        ' different DelinquencyID, ClientID or GroupID values, which the loop below removes.
        qry = "select Distinct ua.UnitAccountID, da.TemplateID, ua.ClientID, ua.GroupID, d.DelinquencyID" & _
            " from DelinquencyActions da" & _
            " LEFT JOIN LinkActionToDelinquency l ON l.DelinquencyActionID = da.DelinquencyActionID " & _
            " INNER JOIN Delinquencies d on d.DelinquencyID = l.DelinquencyID " & _
            " inner join UnitAccounts ua on ua.UnitAccountID = d.UnitAccountID " & _
            " where da.batchid = 420 and ActionType=3 order by TemplateID"
        Dim ds As New DataSet
        Dim errmsg As String = ""
        ' The rows land in a table named "PJ" inside ds, and the code below finds the table by
        ' that name.
        DT.SelectFill(qry, "PJ", ds, errmsg)

        Dim drDel As New ArrayList
        Dim row As DataRow
        ' The Used column exists only in memory and starts null. It marks rows that have been
        ' visited or claimed as duplicates.
        ds.Tables("PJ").Columns.Add("Used", GetType(String))
        ' Trace: rows A, B and C share TemplateID 5 and UnitAccountID 9. At A, Used is null, so
        ' the Select returns A, B and C; B and C are queued and marked, and A is marked after. At
        ' B and C, Used is already "X", so nothing happens, and only A survives.
        For Each row In ds.Tables("PJ").Rows
            If IsDBNull(row("Used")) Then
                ' iNull turns null IDs into 0, so rows with missing IDs group together as 0. The
                ' Used IS NULL term keeps already-claimed rows out of the match.
                Dim rows2() As DataRow = ds.Tables("PJ").Select("TemplateID = " & iNull(row("TemplateID"), 0, True) & " AND UnitAccountID = " & iNull(row("UnitAccountID"), 0, True) & " AND Used IS NULL")

                For Each row2 As DataRow In rows2
                    ' This evaluates as (row2 Is row) = False, so the current row never queues
                    ' itself for deletion.
                    If row2 Is row = False Then
                        If Not drDel.Contains(row2) Then
                            drDel.Add(row2)
                        End If
                        row2("Used") = "X"
                    End If
                Next

            End If
            row("Used") = "X"
        Next

        ' Deletion waits until the scan is finished. Filled rows are only marked Deleted here, and
        ' AcceptChanges then removes them from Rows so the job loop below skips them.
        For Each row In drDel
            row.Delete()
        Next

        ds.Tables("PJ").AcceptChanges()

        ' ar holds the batches, and arm always points at the last one, which is where new items
        ' go.
        Dim ar As New ArrayList
        ar = New ArrayList
        ar.Add(New Generic.List(Of Common_Objects.PrintLetterJobItem))
        ' The ArrayList element is assigned to the typed list variable without a cast, which
        ' relies on VB's implicit conversion.
        Dim arm As Generic.List(Of Common_Objects.PrintLetterJobItem) = ar(ar.Count - 1)

        ' JobID counts up from 1 across all batches and is not restarted for each batch.
        Dim jobid As Integer = 1
        For Each rowx As DataRow In ds.Tables("PJ").Rows

            Dim m As New Common_Objects.PrintLetterJobItem
            m.AsOfDate = #7/19/2013#
            m.ClientID = iNull(rowx("ClientID"), 0, True)
            m.EndDate = #7/19/2013#
            m.GroupID = iNull(rowx("GroupID"), 0, True)
            m.ID = iNull(rowx("DelinquencyID"), 0, True)
            m.JobID = jobid
            m.JobItemType = Enums.ObjectTypes.Delinquency
            m.OverrideMailMatrix = False
            m.SendToAllAddressess = False
            m.StartDate = #7/19/2013#
            m.TAcctID = 1
            m.TemplateID = iNull(rowx("TemplateID"), 0, True)
            jobid += 1

            arm.Add(m)

            ' A new empty batch is added once the current one reaches 30. So 61 rows give batches
            ' of 30, 30 and 1; 60 rows give 30, 30 and an empty batch; 0 rows give one empty
            ' batch.
            If arm.Count >= 30 Then
                ar.Add(New Generic.List(Of Common_Objects.PrintLetterJobItem))
                arm = ar(ar.Count - 1)
            End If

        Next

        Dim op As New DelinquencyProcessing(gUsr)

        op.SetPrintJobItems(ar)

        Dim result As New List(Of Common_Objects.SendLetterResult)

        ' Send results collect in result. On failure, errmsg, which also held any SelectFill
        ' message, is shown.
        If op.PrintDelinquencyPrintJobs(result, errmsg, True) = False Then
            MsgBox(errmsg, MsgBoxStyle.Exclamation, gBrandName)
        End If



    End Sub

    Private Sub frmMain_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        HideAdvancedSearchResultsWindow()
    End Sub

    ''' <summary>
    ''' Deletes every file directly inside the Templates folder under gUserSettingsPath, which must
    ''' end with a separator for the concatenation to point inside it. If the folder is missing,
    ''' nothing happens and no message appears.
    ''' </summary>
    Private Sub ClearLocalFilesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClearLocalFilesToolStripMenuItem.ItemClick
        If Directory.Exists(gUserSettingsPath & "Templates") Then
            Dim files() As String = Directory.GetFiles(gUserSettingsPath & "Templates")
            For i As Integer = 0 To files.Length - 1
                Try
                    ' A file that cannot be deleted, for example one that is in use, is skipped
                    ' silently so the rest still go. The confirmation appears even if some
                    ' deletions failed.
                    File.Delete(files(i))
                Catch ex As Exception

                End Try
            Next
            MsgBox("Local template copies have been cleared", MsgBoxStyle.Information, "Local Template Copies Cleared")
        End If
    End Sub

    Private Sub CleanUpOrphanedTasksToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CleanUpOrphanedTasksToolStripMenuItem.ItemClick
        If MsgBox("Please make sure you've closed all instances of Microsoft Word (save changes as needed).  Then click 'OK' to proceed.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Clean-up Tasks") = MsgBoxResult.Ok Then
            ' GetProcessesByName takes the name without ".exe" and returns an empty array when
            ' none are running. Kill ends each one forcibly, so unsaved documents are lost, which
            ' is why the prompt comes first.
            Dim plist As Process() = Process.GetProcessesByName("winword")
            Dim err As Boolean = False
            Dim errMsg As String = ""
            For i As Integer = 0 To plist.Length - 1
                Try
                    plist(i).Kill()
                Catch ex As Exception
                    err = True
                    ' Only the last failure's message is kept for the report below.
                    errMsg = ex.Message
                End Try
            Next
            If err = True Then
                MsgBox("One or more WINWORD.EXE processes could not be ended." & IIf(errMsg <> "", "  The specific reason for this is:  " & errMsg, "") & vbCrLf & vbCrLf & "If this continues, you may need to manually end WINWORD.EXE tasks via " & "Task Manager or reboot your computer.", MsgBoxStyle.Exclamation, "Clean Up Error")
            End If
        End If
    End Sub

    Private Sub DepositEntryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DepositEntryToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim metric As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fDE As New frmDepositEntry()
            ' Show opens the deposit entry form without blocking, so the timing logged covers only
            ' creating and showing it.
            fDE.Show()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            metric.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), metric.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    Private Sub tsbOutputQueuedCoupons_Click(sender As System.Object, e As System.EventArgs) Handles tsbOutputQueuedCoupons.ItemClick
    End Sub

    Private Sub mniViewPendingQueuedCoupons_Click(sender As System.Object, e As System.EventArgs) Handles mniViewPendingQueuedCoupons.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Coupon Queue", New Object() {sender, e}, False)
        Dim metric As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frm As New FrmPendingCouponQueue
            ' ShowDialog blocks, so the logged time includes the whole time the queue dialog stays
            ' open.
            frm.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            metric.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), metric.ElapsedMilliseconds, "AR.Coupon Queue")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the next six update dates. An update falls on the Friday between the 20th and 26th of
    ''' every third month, counted from a fixed reference date. Any seven-day span holds exactly one
    ''' Friday, so each quarter yields at most one date.
    ''' </summary>
    Private Sub TelmeviaUpdateScheduleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CaliberUpdateScheduleToolStripMenuItem.ItemClick
        Dim tmpOutput As String = ""
        Dim numberOfDates As Integer = 0
        Dim intervalForDate As DateInterval = DateInterval.Quarter
        Dim startIntervalOffsetVal As Integer = 1
        Dim datesToRetrieve As Integer = 6
        Dim skipDates() As Date = {}
        Dim intervalBetween = 0
        Dim dateTest As DateTime = #11/21/2016#

        Do
            Dim dateMth As Integer
            Dim dateYr As Integer
            ' DateAdd by Quarter moves three months per step. Only the month and year are used, so
            ' the reference date's day does not matter.
            dateMth = DateAdd(intervalForDate, intervalBetween, dateTest).Month
            dateYr = DateAdd(intervalForDate, intervalBetween, dateTest).Year
            For day As Integer = 20 To 26
                Dim testdt As Date = New Date(dateYr, dateMth, day)
                ' Example: if a quarter's Friday is the 22nd and today is the 23rd, that quarter
                ' yields nothing and the next quarter is tried.
                If testdt.DayOfWeek = System.DayOfWeek.Friday Then
                    If testdt < Today Then
                        Exit For 'Since we'll have covered the Friday on a day later in the month that is already past.
                    End If
                    If skipDates.Contains(testdt) Then
                        ' A date listed in skipDates is shown as "(no update)" and raises the
                        ' target by one, so six real update dates are still listed.
                        datesToRetrieve += 1
                        tmpOutput &= "    •  " & Format(testdt, "MM/dd/yyyy") & " (no update)" & vbCrLf
                    Else
                        tmpOutput &= "    •  " & Format(testdt, "MM/dd/yyyy") & vbCrLf
                    End If
                    numberOfDates += 1
                    Exit For
                End If
            Next
            intervalBetween += startIntervalOffsetVal
        Loop While numberOfDates <> datesToRetrieve

        MsgBox("The following is a list of the next 6 scheduled updates:" & vbCrLf & vbCrLf & tmpOutput & vbCrLf & "YOU MUST LOG OUT AND THEN BACK IN TO TELMEVIA IN ORDER TO RECEIVE THESE UPDATES" & vbCrLf & vbCrLf & "NOTE:  Interim updates may be published for bug-fixing purposes at Telmevia Software's discretion.", MsgBoxStyle.Information, "Telmevia Update Schedule")
    End Sub

    ''' <summary>
    ''' Find-or-create by ParamValue2. It returns the first match in arItems, or else adds a new
    ''' item with that value so later calls with the same value return the same object. Every
    ''' element must be an AutoRecScheduleItemObject, or the For Each cast throws.
    ''' </summary>
    Private Function GetARIItem(ByRef arItems As ArrayList, ParamValue2 As Integer) As AutoRecScheduleItemObject

        For Each ari As AutoRecScheduleItemObject In arItems
            If ari.ParamValue2 = ParamValue2 Then
                Return ari
            End If
        Next

        Dim arix As AutoRecScheduleItemObject = New AutoRecScheduleItemObject
        arix.ParamValue2 = ParamValue2
        arItems.Add(arix)

        Return arix

    End Function

#Region "DL FILE TESTING"

    ''' <summary>
    ''' Raises TestToolStripMenuItem1's click synchronously and returns True whatever that handler
    ''' does.
    ''' </summary>
    Private Function DLFileTestingx() As Boolean

        Dim ar As New ArrayList
        Dim SaveToFile As Boolean = False
        Dim filepath As String = ""
        Dim filepathSTOP As String = ""
        Dim RunApplications As Integer = 0
        Dim RawFilePath As String = ""
        Dim StopFilePath As String = ""

        TestToolStripMenuItem1.PerformClick()

        Return True

    End Function

#End Region

    Private Sub AddToLog(msg As String, lent As Enums.LogEntryTypes, Optional ByVal clientName As String = "")
    End Sub

    Private Sub frmMain_MinimumSizeChanged(sender As Object, e As EventArgs) Handles Me.MinimumSizeChanged
    End Sub

#Region "Formatting"

    Private Sub ViewInvoicesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewInvoicesToolStripMenuItem.ItemClick
        ' The report's date range comes from the options dialog and is used only if the dialog
        ' closes with OK.
        Dim f As New frmReportOptions(True, False, False, False, False, False, False)

        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim r As New Reports.MaintenanceCompanyInvoiceReport(cp, "Maintenance Company Invoices", f.FromDate, f.ToDate)
            Dim err As String = ""
            ' RunReport fills err on failure, and that message is shown instead of the viewer.
            If Not r.RunReport(err) Then
                MsgBox(err, MsgBoxStyle.Information, gBrandName)
            Else
                ReportGenUtility.Functions.ShowReportViewer(r, False)
            End If
        End If
    End Sub

#End Region

#Region "Other"

    Private Sub mniAlternateStatuses_Click(sender As System.Object, e As System.EventArgs) Handles mniAlternateStatuses.ItemClick
        Dim f As New frmAlternateStatuses
        f.ShowDialog()
    End Sub

#End Region

#Region "Themes"

#End Region

#Region "Group Lockboxes"

#Region "ThirdPartyPrinting"

    Private Sub ThirdPartyPrinterSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ThirdPartyPrinterSettingsToolStripMenuItem.ItemClick
        Dim f As New frmThirdPartyPrinterSettings
        f.Show()
    End Sub

    Private Sub PrintJobsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintJobsToolStripMenuItem.ItemClick
        Dim f As New frmPrintJobs
        f.Show()
    End Sub

    Private Sub mniMaintStatuses_Click(sender As System.Object, e As System.EventArgs) Handles mniMaintStatuses.ItemClick
        Dim f As New FrmManageMaintStatuses
        f.ShowDialog()
    End Sub

    Private Sub GroupLockboxSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GroupLockboxSettingsToolStripMenuItem.ItemClick
        ' Does nothing until the group admin control exists. The menu item's Checked state decides
        ' whether the group lockbox toolbox is shown or hidden.
        If Not uAdmin.uGroup Is Nothing Then
            uAdmin.uGroup.ToggleToolbox1("Group Lockbox Settings", GroupLockboxSettingsToolStripMenuItem.Checked)
        End If
    End Sub

#End Region

#End Region

#Region "Import & Export"

    Private Sub ExportDashboardLayoutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportDashboardLayoutToolStripMenuItem.ItemClick
        Dim sd As New SaveFileDialog
        sd.Filter = "Dashboard layout files (.cdbl)|*.cdbl"
        ' DefaultExt adds ".cdbl" when the user types a file name without an extension.
        sd.DefaultExt = "cdbl"
        sd.Title = "Save Dashboard Layout Export File"
        If sd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim dl As New DashboardLayout
            dl.Export(sd.FileName)
        End If
    End Sub

    Private Sub ImportDashboardLayoutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportDashboardLayoutToolStripMenuItem.ItemClick
        If MsgBox("Importing a dashboard layout will overwrite your existing dashboard layout settings." & vbCrLf & vbCrLf & "Are you sure you want to import a dashboard layout?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Dashboard Layout Import") = MsgBoxResult.Yes Then
            Dim od As New OpenFileDialog
            od.Filter = "Dashboard layout files (.cdbl)|*.cdbl"
            od.DefaultExt = "cdbl"
            od.Title = "Select Dashboard Layout Import File"
            If od.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim dl As New DashboardLayout
                ' And does not short-circuit, so Import runs even when no user is logged in. The
                ' login menu item is clicked only when the import succeeds and a user is logged
                ' in.
                If dl.Import(od.FileName) And gUserLoggedIn Then
                    LoginToolStripMenuItem.PerformClick()
                End If
            End If
        End If
    End Sub

#End Region
#Region "Theme Changing"

    Private Sub Windows8ThemeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Each theme handler passes a fixed theme name string and False to ChangeTheme.
        ChangeTheme("Windows8", False)
    End Sub

    Private Sub VS2012DarkThemeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ChangeTheme("VisualStudio2012Dark", False)
    End Sub

    Private Sub VS2012LightThemeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ChangeTheme("VisualStudio2012Light", False)
    End Sub

    Private Sub Office2013DarkThemeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ChangeTheme("Office2013Dark", False)
    End Sub

    Private Sub Office2013LightThemeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ChangeTheme("Office2013Light", False)
    End Sub

#End Region

    Private Sub StatementLayoutsToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles StatementLayoutsToolStripMenuItem.ItemClick
        Dim f As New FrmStatementLayout
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs each time the menu opens, so the import item follows the current management setting.
    ''' The Contains checks keep it from being inserted twice or removed when absent. When it is
    ''' inserted, it goes at index 1, the second position.
    ''' </summary>
    Private Sub mniDelinquency_DropDownOpening(sender As Object, e As EventArgs) Handles mniDelinquency.DropDownOpening
        'Remove the iColligo menu item if disabled.
        If gMgmtCO.UseiColligoIntegration = False And mniDelinquency.DropDownItems.Contains(ImportIColligoChargesToolStripMenuItem) Then
            mniDelinquency.DropDownItems.Remove(ImportIColligoChargesToolStripMenuItem)
        ElseIf gMgmtCO.UseiColligoIntegration = True And mniDelinquency.DropDownItems.Contains(ImportIColligoChargesToolStripMenuItem) = False Then
            mniDelinquency.DropDownItems.Insert(1, ImportIColligoChargesToolStripMenuItem)
        End If
    End Sub

    Private Sub ImportIColligoChargesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportIColligoChargesToolStripMenuItem.ItemClick
    End Sub

End Class
End Namespace
