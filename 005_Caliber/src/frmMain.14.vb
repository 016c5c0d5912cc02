' Menu handlers for the main form. Most of them open a dialog or viewer, and the popup handlers
' show or hide menu items based on the Windows user name, the signed-in user's roles and database
' settings. The 1096 output handler collects the selected clients and a one-year period, runs a
' stored procedure once per client, and merges the rows into one table for a preview form. Running
' a report group is split across three handlers that share the m-prefixed fields. The menu click
' fills those fields through dialogs, starts a BackgroundWorker, and the DoWork and
' RunWorkerCompleted handlers then read them.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports CaliberData
Imports Common_Objects
Imports CommonObjects
Imports CommonClasses
Imports AlmeVo
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraNavBar
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports BelteLin
Imports DevExpress.XtraBars
Imports Newtonsoft.Json.Linq
Imports SharedObjects
Imports StaticObjects.Classes
Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens the 1096 layout configuration dialog modally; nothing is read back from it.
    ''' </summary>
    Private Sub Configure1096PrintSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Configure1096PrintSettingsToolStripMenuItem.ItemClick

        Dim f As New frmConfigure1096Layouts

        f.ShowDialog()

    End Sub

    Private Sub Output1096sToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Output1096sToolStripMenuItem.ItemClick

        ' Same timing pattern as the other logged handlers: Enter at the start, Fault and rethrow
        ' on any exception, and elapsed time logged in Finally. The Finally also runs on the Exit
        ' Sub paths, so a cancelled date dialog is still timed.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.1096 Output", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            Dim fSelect As New frmClientSelect("Select Clients to Generate 1096's for", True, TaxFormOutputTypes.Standard, 1, 3)

            If fSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Both values are read before the client list may be replaced for central
                ' disbursing below, so the treat-as-standard choice applies either way.
                Dim bTreatCDAsAP As Boolean = fSelect.TreatCDInvoicesAsStandard
                Dim arClient As ArrayList = fSelect.SelectedClientObjects
                Dim ds1096 As New DataSet
                Dim sEr As String = ""
                Dim d1096EndDate As Date
                Dim fSelectDate As New frmSelectDate("Select Year End Date For 1096")

                '----------------------------------------------------------------------------
                'by default, select the previous calendar/fiscal year
                '----------------------------------------------------------------------------
                If Date.Today > New Date(Date.Today.Year, 4, 1) Then
                    ' After April 1 the default is December 31 of the current year. In May of year
                    ' Y, Jan 1 of Y+1 minus one day gives Dec 31 of Y. On or before April 1 it is
                    ' Dec 31 of Y-1.
                    d1096EndDate = (New Date(Date.Today.AddYears(1).Year, 1, 1)).AddDays(-1)
                Else
                    d1096EndDate = (New Date(Date.Today.Year, 1, 1)).AddDays(-1)
                End If
                fSelectDate.SelectedDate = d1096EndDate
                ' Cancelling the date dialog abandons the run without querying anything.
                If fSelectDate.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                d1096EndDate = fSelectDate.SelectedDate

                '----------------------------------------------------------------------------
                'If this is for central disbursing, create an invoice for Central
                'Disbursing
                '----------------------------------------------------------------------------
                If fSelect.RunForCentralDisbursing Then
                    ' Central disbursing discards the individual client selection and runs once
                    ' with client ID -1. The same replaced list is later handed to the preview
                    ' form.
                    arClient.Clear()
                    arClient.Add(New ComboObj(-1, "Central Disbursing"))
                End If

                '------------------------------------------------------------------------------------
                'This will make it 1-1-2019 to 12-31-2019
                '------------------------------------------------------------------------------------
                Cursor = Cursors.WaitCursor
                ' Lets the wait cursor paint before the per-client stored procedure calls block
                ' the UI thread.
                Application.DoEvents()
                Dim d1096StartDate As Date

                For Each cb As ComboObj In arClient
                    Dim arParams As New ArrayList()

                    ' The start is one year before the end plus one day. For an end of Dec 31 of Y
                    ' this gives Jan 1 of Y. The period is the same for every client even though
                    ' it is recomputed inside the loop.
                    d1096StartDate = d1096EndDate.AddYears(-1)
                    d1096StartDate = d1096StartDate.AddDays(1)

                    ' Times are widened to 00:00:00 and 23:59:59 so that rows stamped at any time
                    ' on the first or last day fall inside the range.
                    Dim endDateT As Date = New DateTime(d1096EndDate.Year, d1096EndDate.Month, d1096EndDate.Day, 23, 59, 59)
                    Dim startDateT As Date = New DateTime(d1096StartDate.Year, d1096StartDate.Month, d1096StartDate.Day, 0, 0, 0)

                    arParams.Add(BuildParam(OleDbType.Integer, cb.ID, "@ClientID", ParameterDirection.Input, 0))
                    arParams.Add(BuildParam(OleDbType.Boolean, bTreatCDAsAP, "@TreatCDInvoicesAsStandard", ParameterDirection.Input, 0))
                    arParams.Add(BuildParam(OleDbType.Date, startDateT, "@PeriodStartDate", ParameterDirection.Input, 0))
                    arParams.Add(BuildParam(OleDbType.Date, endDateT, "@PeriodEndDate", ParameterDirection.Input, 0))
                    ' ToArray with an element type yields a typed OleDbParameter array, which the
                    ' cast then exposes to ExecuteSPFill.
                    Dim cPrms() As System.Data.OleDb.OleDbParameter = CType(arParams.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())

                    Dim Ds As New DataSet

                    ' A failing client shows its error and is skipped. Results from other clients
                    ' are still merged and previewed.
                    If DT.ExecuteSPFill("[GetVendor1096Data]", cPrms, "1096", Ds, sEr) = False Then
                        MsgBox(sEr, MsgBoxStyle.Exclamation, gBrandName)
                        Continue For
                    End If

                    ' The first successful client's table is copied in as the "1096" table, and
                    ' later clients are merged into it. If every call fails, the dataset reaches
                    ' the preview with no "1096" table.
                    If ds1096.Tables.Contains("1096") Then
                        ds1096.Tables("1096").Merge(Ds.Tables("1096").Copy)
                    Else
                        ds1096.Tables.Add(Ds.Tables("1096").Copy)
                    End If
                Next

                Cursor = Cursors.Default
                Application.DoEvents()

                Dim fPreview1096 As New frmClient1096Preview2(arClient, ds1096, d1096EndDate)
                fPreview1096.ShowDialog()

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.1096 Output")
        End Try

    End Sub

    Private Sub LaborMaterialsServicesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LaborMaterialsServicesToolStripMenuItem.ItemClick

        Dim f As New frmMaintenanceCompany

        f.ShowDialog()

    End Sub

    Private Sub RecurringInvoicesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecurringInvoicesToolStripMenuItem.ItemClick

        ' DT.UseNewAPProcess chooses between the memorized-invoice form and the older
        ' recurring-invoice form.
        If DT.UseNewAPProcess Then
            Dim f As New frmMemorizedInvoices()

            f.ShowDialog()
        Else
            Dim f As New frmRecurringInvoices()

            f.ShowDialog()
        End If
    End Sub

    Private Sub VendorCreditsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VendorCreditsToolStripMenuItem.ItemClick
        Dim f As New AP___Invoice_Entry.frmVendorCredits

        f.ShowDialog()
    End Sub

    Private Sub RecurringMaintenanceItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecurringMaintenanceItemsToolStripMenuItem.ItemClick

        Dim f As New frmRecurringWorkOrders()
        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs each time the Tools menu is about to open, so visibility reflects the current user and
    ''' settings at that moment.
    ''' </summary>
    Private Sub ToolsToolStripMenuItem_DropDownOpening(sender As Object, e As CancelEventArgs) Handles ToolsMenuPopup.BeforePopup
        ' The comparison uses the lowercased Windows user name, so authUsers and devUsers are
        ' expected to hold lowercase entries.
        EnterNewVersionToolStripMenuItem.Visible = authUsers.Contains(My.User.Name.ToLower)
        IssueClientActivateCodeToolStripMenuItem.Visible = authUsers.Contains(My.User.Name.ToLower)

        TestToolStripMenuItem1.Visible = devUsers.Contains(My.User.Name.ToLower)

        ' With no signed-in user, account-number generation is hidden and the mail matrix reset is
        ' disabled. When a user is signed in, that reset item's Enabled state is not changed here.
        If SharedObjects.gUsr IsNot Nothing Then
            GenerateAccountNumbersToolStripMenuItem.Visible = SharedObjects.gUsr.CheckRoleProperty("Administrator")
        Else
            GenerateAccountNumbersToolStripMenuItem.Visible = False
            MailMatrixResetToolToolStripMenuItem.Enabled = False
        End If

        ' Only one hard-coded Windows account sees the reconstitute-printed-docs item.
        If My.User.Name.ToLower = "corp\admin.user" Then
            ReconstituteSetOfPrintedDocsToolStripMenuItem.Visible = True
        Else
            ReconstituteSetOfPrintedDocsToolStripMenuItem.Visible = False
        End If

        Dim bEnableExtractor As String = ""
        Dim sEr As String = ""
        ' The extractor item is shown only when the setting reads "1" and the signed-in user has
        ' the Administrator role. If the setting cannot be read, the item keeps whatever
        ' visibility it already had.
        If DT.GetSettingValue("EnableDocsAndNotesExtractor", bEnableExtractor, sEr) Then
            If bEnableExtractor = "1" Then
                If SharedObjects.gUsr Is Nothing Then
                    NotesAndDocsExtractorToolStripMenuItem.Visibility = BarItemVisibility.Never
                Else
                    If SharedObjects.gUsr.CheckRoleProperty("Administrator") Then
                        NotesAndDocsExtractorToolStripMenuItem.Visibility = BarItemVisibility.Always
                    Else
                        NotesAndDocsExtractorToolStripMenuItem.Visibility = BarItemVisibility.Never
                    End If
                End If
            Else
                NotesAndDocsExtractorToolStripMenuItem.Visibility = BarItemVisibility.Never
            End If
        End If

    End Sub

    Private Sub ViewVersionChangesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewVersionChangesToolStripMenuItem.ItemClick

        Dim f As New frmVersions

        f.Show()

    End Sub

    Private Sub GlobalEmailSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GlobalEmailSettingsToolStripMenuItem.ItemClick

        ' Companies on the beta email path get the library's settings form and return early. All
        ' other companies fall through to the older form, whose load or display errors are shown
        ' as a message instead of propagating.
        If EmailLibrary.Email.IsEmailBeta(cp) Then
            Dim fES As New EmailFormsLibrary.Forms.frmEmailSettings(Me.cp, True, False, EmailLibrary.Email.EmailSettingTypes.Company)
            fES.ShowDialog()
            Return
        End If

        Try
            Dim fES As New frmEmailSettings(True)
            fES.LoadForm()
            fES.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub WorkLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WorkLogToolStripMenuItem.ItemClick
        Dim f As New frmWorkLogOptions

        f.ShowDialog()
    End Sub

    Private Sub RecurringJournalEntriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecurringJournalEntriesToolStripMenuItem.ItemClick

        Dim fRgl As New frmRecurringGLEntries()
        fRgl.ShowDialog()

    End Sub

    Private Sub ImportNowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportNowToolStripMenuItem.ItemClick
        Dim f As New frmImportInvoices()

        f.ShowDialog()
    End Sub

    Private Sub GenerateSampleToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub XMLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles XMLToolStripMenuItem.ItemClick
        ' gPrimaryAppPath is concatenated directly, so it must end with a path separator. Nothing
        ' happens if the file is absent.
        Dim sPath As String = gPrimaryAppPath & "Documents\CaliberInvoice.xml"

        If File.Exists(sPath) Then
            ' The path is wrapped in double quotes (Chr(34)) so explorer receives it as one
            ' argument even when it contains spaces.
            Shell("explorer.exe " & Chr(34) & sPath & Chr(34), vbNormalFocus)
        End If
    End Sub

    Private Sub XSDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles XSDToolStripMenuItem.ItemClick
        Dim sPath As String = gPrimaryAppPath & "Documents\CaliberInvoiceSchema.xsd"

        If File.Exists(sPath) Then
            Shell("explorer.exe " & Chr(34) & sPath & Chr(34), vbNormalFocus)
        End If
    End Sub

    Private Sub DepositSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DepositSettingsToolStripMenuItem.ItemClick
        Dim f As New frmDepositSettings

        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' One handler serves both menu items and copies the clicked item's Checked state to the other,
    ''' so the two stay in sync before the Deposits Viewer toolbox is toggled.
    ''' </summary>
    Private Sub DepositsViewerToolStripMenuItem_Click(sender As Object, e As ItemClickEventArgs) Handles DepositsViewerToolStripMenuItem.ItemClick, DepositSlipsToolStripMenuItem.ItemClick


        If e.Item Is DepositsViewerToolStripMenuItem Then
            DepositSlipsToolStripMenuItem.Checked = DepositsViewerToolStripMenuItem.Checked
        ElseIf e.Item Is DepositSlipsToolStripMenuItem Then
            DepositsViewerToolStripMenuItem.Checked = DepositSlipsToolStripMenuItem.Checked
        End If
        uAdmin.ToggleToolbox1("Deposits Viewer", DepositsViewerToolStripMenuItem.Checked)
    End Sub

    Private Sub AccountingMainToolStripMenuItem_DropDownOpening(sender As Object, e As CancelEventArgs) Handles AccountingMenuPopup.BeforePopup

        ' The batch journal-entry item starts hidden each time the Accounting menu opens and is
        ' shown only if the BatchJEEntry setting is non-zero.
        tsbJournalEntriesBatch.Visible = False
        DepositSlipsToolStripMenuItem.Visible = gDepositSettings.UseDepositSlips

        If gMgmtCO.EnableCentralDisbursing Then
            tsbCentralDisbursing.Visible = True
        Else
            tsbCentralDisbursing.Visible = False
        End If

        Dim sSQL As String = ""
        sSQL = "EXEC GetSettingValue 'BatchJEEntry'"
        Dim iValue As Integer = 0
        ' Any error from the scalar query is discarded. iValue then stays 0 and the item stays
        ' hidden.
        DT.SelectScalarInteger(sSQL, iValue, "")

        If iValue <> 0 Then
            tsbJournalEntriesBatch.Visible = True
        Else
            tsbJournalEntriesBatch.Visible = False
        End If
    End Sub

    Private Sub OtherDepositsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OtherDepositsToolStripMenuItem.ItemClick


        Dim fOtherDeposits As New frmOtherDeposits()

        fOtherDeposits.ShowDialog()

    End Sub

    ''' <summary>
    ''' Wired to DownChanged rather than a click, so the toolbox follows the item's new Checked
    ''' state. Nothing happens while no client view exists.
    ''' </summary>
    Private Sub InsuranceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsuranceToolStripMenuItem.DownChanged
        If uAdmin.uClient IsNot Nothing Then
            uAdmin.uClient.ToggleToolbox("Insurance", InsuranceToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub GenerateCaliberWebUsernamesPasswordsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        MsgBox("You no longer have to generate Caliber Portal usernames and passwords. Homeowners and board members can now create their own login accounts from the Caliber Portal login screen. The field codes [Username] and [Password] are no longer valid for Miscellaneous Letter templates." & vbNewLine & vbNewLine & "For more information regarding this new capability, please go to:" & vbNewLine & "http://docs.example/documents/caliberweblogin.htm",
            MsgBoxStyle.Information, "Generate Caliber Portal Logins")
    End Sub

    Private Sub ConfigureMasterReportListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureMasterReportListToolStripMenuItem.ItemClick

        Dim f As New frmClientReportsConfigurator(0, False)
        f.ShowDialog()

    End Sub

    Private Sub DocumentsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DocumentsToolStripMenuItem1.ItemClick
        ' Toggles only when an account view exists; otherwise the menu check changes with no
        ' effect.
        If uAdmin.uAcct IsNot Nothing Then
            uAdmin.uAcct.ToggleToolbox1("Documents", Me.DocumentsToolStripMenuItem1.Checked)
        End If
    End Sub

    Private Sub GroupContactsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GroupContactsToolStripMenuItem.ItemClick
        If uAdmin.uAcct IsNot Nothing Then
            uAdmin.uAcct.ToggleToolbox1("Group Contacts", Me.GroupContactsToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub ConfigureDelinquencyStageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureDelinquencyStageToolStripMenuItem.ItemClick

        Dim f As New Delinquency.frmConfigDelinquencyStageOrder

        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Reachable only by users in devUsers, because the menu popup hides this item from everyone
    ''' else. It runs the banking integration once with fixed arguments.
    ''' </summary>
    Private Sub TestToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem1.ItemClick

        MsgBox("Testing it now" & "XX")

        Dim arBI As New AutomatedBankingIntegration(DT.ConnectionString, DT.URL, DT.ConnectionType, "")

        Dim iBankID As Integer = 8
        Dim bWriteToQB As Boolean = True
        Dim clientIDs As String = ""
        Dim bGetRTEnvelopeData As Boolean = False
        Dim bGetRTEAPData As Boolean = False
        Dim bDoManyToManyMatching As Boolean = True

        Dim bDoManualMatching As Boolean = True
        Dim dtDateRTMatchItems As Date = #11/5/2018#
        Dim iUserRefID As Integer = gUsr.RefID

        Dim sEr As String = ""

        Dim letterFolderPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\"

        arBI.RunAutomatedBankingIntegration(iBankID, bWriteToQB, True, clientIDs, False, False, True, bDoManualMatching, dtDateRTMatchItems, iUserRefID, sEr, False, letterFolderPath, "", "")
    End Sub

    Private Sub BillingEntryToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BillingEntryToolstripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            ' Passes whether the main window is maximized, plus its height, width, top and left,
            ' to the billing form.
            Dim fb As New frmBilling(IIf(Me.WindowState = FormWindowState.Maximized, True, False), Me.Height, Me.Width, Me.Top, Me.Left)

            fb.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Billing Entry")
        End Try

    End Sub

    Private Sub IssueClientActivateCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IssueClientActivateCodeToolStripMenuItem.ItemClick

        Dim f As New frmGenClientActivateCode

        f.ShowDialog()

    End Sub

    Private Sub PDFReportViewerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PDFReportViewerToolStripMenuItem.ItemClick

        Dim reportPath As String = ""
        ' Without a current client the viewer is opened with an empty report path.
        If gCore.CurrentClient IsNot Nothing Then
            reportPath = Functions.GetPDFReportViewerPath(gCore.CurrentClient.Name)
        End If

        Dim fPDFReportViewer As New PDFViewer.frmPDFReportViewer(reportPath, DT, gUsr, "")
        fPDFReportViewer.Show()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads the m-prefixed fields that the menu handler fills before
    ''' RunWorkerAsync. The outcome is written to mRGResult and mReportGroupErMsg for the completion
    ''' handler.
    ''' </summary>
    Private Sub bwReportRunner_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwReportRunner.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            Dim b As Boolean
            ' e.Argument carries the show-table-of-contents flag passed to RunWorkerAsync,
            ' converted through bNull.
            b = bNull(e.Argument, 0, True)

            mRGResult = mReportGroupManager.RunReportGroup(mRGArClients, mDSReportGroup, mReportGroupID, mCoverSheetTemplateID, mReportGroupName, mdStartDate, mdENDDate, mReportGroupInputDirectory, b, mReportGroupErMsg)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' A rethrown exception is captured by the BackgroundWorker and appears as e.Error in
            ' RunWorkerCompleted rather than crashing the app.
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try

    End Sub

    Private Sub bwReportRunner_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwReportRunner.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs back on the UI thread after DoWork finishes, whether it succeeded or threw.
    ''' </summary>
    Private Sub bwReportRunner_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwReportRunner.RunWorkerCompleted

        ' Closes the status form first, if one is open, so it does not stay on screen over the
        ' results or error message.
        If fStatus IsNot Nothing Then fStatus.Close()

        'REPORT RUNNER NO LONGER USES THE COMMAND LOG FOR EMAIL RESULTS
        'IT USES THE NEW RREmailResults OBJECT. SEE ReportGroupMgmt.vb

        If e.Error Is Nothing AndAlso mRGResult Then
            ' Any exception on the success path is swallowed and replaced by a "completed
            ' successfully" message.
            Try

                Try
                    ' If reading EmailResults throws, mRREmailResults keeps whatever it held
                    ' before this call.
                    mRREmailResults = mReportGroupManager.EmailResults
                Catch ex As Exception

                End Try


                ' Opens the viewer on the folder the user chose as the report group's output
                ' directory.
                Dim fpdf As New PDFViewer.frmPDFReportViewer(mReportGroupInputDirectory, DT, gUsr, "")
                fpdf.Show()

                'Show email report if applicable
                Try

                    ' The question is asked only when there is at least one email result.
                    If (Not mRREmailResults Is Nothing AndAlso mRREmailResults.Count > 0) AndAlso MsgBox("Would you like to see the report runner email report?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Caliber") = vbYes Then

                        ' Builds a three-column string table with one row per email result. The
                        ' boolean result is rendered as "success" or "failure".
                        Dim tbl As New DataTable
                        tbl.Columns.Add(New DataColumn("Recipient", GetType(System.String)))
                        tbl.Columns.Add(New DataColumn("Report Name", GetType(System.String)))
                        tbl.Columns.Add(New DataColumn("Result", GetType(System.String)))
                        For Each r As RREmailResult In mRREmailResults
                            Dim nR As DataRow = tbl.NewRow
                            nR(0) = r.recipient
                            nR(1) = r.report
                            If r.result Then
                                nR(2) = "success"
                            Else
                                nR(2) = "failure"
                            End If
                            ' Rows.Add with the value array creates a new row in tbl from nR's
                            ' values.
                            tbl.Rows.Add(nR.ItemArray)
                        Next
                        ' Wraps the table in a report using the current connection and signed-in
                        ' user, renders it as HTML, and shows it as a page in a report viewer.
                        Dim rep As New Reports.DataTableReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.gUsr), tbl, "Email Report", DateTime.Today.ToShortDateString)
                        rep.RunHTMLReport("")
                        Dim a As New ReportGenUtility.frmSuperReportViewer("Caliber")
                        a.AddPage(rep, False)
                        a.Show()

                        Application.DoEvents()
                    End If
                Catch ex As Exception

                End Try
            Catch ex As Exception
                MsgBox("Report process has completed successfully.", MsgBoxStyle.Information, gBrandName)
            End Try

        Else
            ' On failure, the error text set by RunReportGroup or
            ' LoadReportGroupReportsAllClients, or the worker's exception message, is shown.
            If e.Error IsNot Nothing Then mReportGroupErMsg = e.Error.Message
            ' Shows the worker's exception message, or failing that the error text left in
            ' mReportGroupErMsg.
            MsgBox(mReportGroupErMsg, MsgBoxStyle.Information, gBrandName)
        End If
    End Sub

    Private Sub RunReportGroupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunReportGroupToolStripMenuItem.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            ' The worker and the m-prefixed fields are shared per form, so a second run is refused
            ' while one is still busy.
            If bwReportRunner IsNot Nothing AndAlso bwReportRunner.IsBusy Then
                MsgBox("A report group is already running.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' A fresh manager is created for each run, and the worker later calls RunReportGroup
            ' and EmailResults on this same instance.
            mReportGroupManager = New ReportGroupMgmt
            Dim arClient As New ArrayList
            Dim sSQL As String = ""

            ' A selected tree node whose second value contains "D:" limits the default client list
            ' to the current division; otherwise all clients are offered. The dialog always
            ' receives the full list as its second argument.
            If mAdmin.fTV.SelectedNode.GetValue(1).ToString.Contains("D:") Then
                arClient = gCore.CurrentDivision.Clients
            Else
                arClient = gCore.Clients.GetAllClients
            End If


            Dim fRG As New Reports.frmRunReportGroup(arClient, gCore.Clients.GetAllClients(), False)

            ' Each cancel point before RunWorkerAsync leaves the worker unstarted. Fields already
            ' assigned keep their new values.
            If fRG.ShowDialog() = DialogResult.Cancel Then Exit Sub

            Dim bShowTOC As Boolean = fRG.ShowTOC
            mRGArClients = fRG.Clients
            mReportGroupID = fRG.ReportGroupID
            mReportGroupName = fRG.ReportGroupName
            mCoverSheetTemplateID = fRG.CoverSheetTemplateID

            mDSReportGroup = New DataSet

            sSQL = "EXEC [LoadReportGroupReportsAllClients]"


            ' Loads the report group definitions for all clients into the "CRG" table of
            ' mDSReportGroup before any dates are asked for. A failure stops here with the
            ' returned error text.
            If DT.SelectFill(sSQL, "CRG", mDSReportGroup, mReportGroupErMsg) = False Then
                MsgBox(mReportGroupErMsg, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            Dim fDates As New frmReportOptions(True, False, False, False, False, False, False)

            fDates.StartPosition = FormStartPosition.CenterScreen

            If fDates.ShowDialog() = DialogResult.Cancel Then Exit Sub

            mdStartDate = fDates.FromDate
            mdENDDate = fDates.ToDate
            mbUseCondensedCurrencyFormatting = fDates.UseCondensedCurrencyFormatting
            ' The folder dialog starts at the manager's last PDF path. The chosen folder is saved
            ' back through SetPDFPath and also stored as the output directory the viewer opens
            ' afterwards.
            Dim sPrevPath As String = mReportGroupManager.GetPDFPath

            Dim fd As New FolderBrowserDialog
            fd.SelectedPath = sPrevPath
            If fd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

            mReportGroupInputDirectory = fd.SelectedPath
            mReportGroupManager.SetPDFPath(mReportGroupInputDirectory)

            ' A new BackgroundWorker is assigned before each run. Because the handlers are
            ' attached through Handles on this field, DoWork and RunWorkerCompleted are hooked to
            ' the new instance.
            bwReportRunner = New System.ComponentModel.BackgroundWorker
            ' bShowTOC travels to DoWork as e.Argument; every other input reaches the worker
            ' through fields.
            bwReportRunner.RunWorkerAsync(bShowTOC)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try

    End Sub

End Class
