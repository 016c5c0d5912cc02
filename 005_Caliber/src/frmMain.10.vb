' Part of the main form that posts an imported lockbox file and handles a group of menu commands.
' PostLockbox records the source file and uploads its bytes. It then runs the import through an
' ARAutomation instance and, on success, passes that same instance to SaveReport, which stores the
' generated report as a PDF. PostTo_LockboxDidNotProcessTable saves single rows that were set
' aside, and IsCalPayData checks rows against clients linked to payment provider 6. The remaining
' handlers open dialogs or show and hide toolbox panels on the views held by mAdmin. All database
' work goes through the shared DT object and stamps the global user's RefID.
Imports System.IO
Imports CaliberData.Data
Imports AlmeVo
Imports SharedObjects
Imports CaliberPrinting.CheckPrinter
Imports CaliberPrinting
Imports System.ComponentModel
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.XtraBars

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Copies one lockbox row, the reason it was skipped and the current user into the
    ''' SaveLockboxDidNotProcess procedure. The inner Try catches every failure, including a missing
    ''' column in dr, and only logs it, so a failed save never stops the caller's loop.
    ''' </summary>
    Private Sub PostTo_LockboxDidNotProcessTable(ByVal dr As DataRow, ByVal reason As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Import Lockbox File", New Object() {dr, reason}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try

            Try
                Dim params As New ArrayList
                Dim erMsg As String = ""
                ' Column names must match the source table exactly, including the spaced names
                ' such as "Posting Code ID". Text values are sized to 50 or 200 characters as
                ' declared here.
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(dr("AccountNumber")), "@AccountNumber", ParameterDirection.Input, 50))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, xNullFunctions.decNull(dr("CreditAmount")), "@CreditAmount"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(dr("PostingDate")), "@PostingDate"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(dr("Description")), "@Description"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(dr("RefNumber")), "@RefNumber", ParameterDirection.Input, 50))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(dr("GroupID")), "@GroupID"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(dr("ClientID")), "@ClientID"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(dr("Client")), "@Client", ParameterDirection.Input, 200))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(dr("Posting Code ID")), "@PostingCodeID", ParameterDirection.Input, 50))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(dr("TAcctID")), "@TAcctID"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(dr("Unit Account Number")), "@UnitAccountNumber", ParameterDirection.Input, 50))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, xNullFunctions.sNull(dr("DisplayName")), "@DisplayName", ParameterDirection.Input, 200))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(dr("ExtraData")), "@ExtraData"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(dr("Unique_ID")), "@UniqueID"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(reason), "@Reason"))
                params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID"))

                ' ExecuteSP reports failure through its return value and erMsg, not by throwing.
                ' The message is wrapped in an exception only so the logger can record it.
                If Not DT.ExecuteSP("SaveLockboxDidNotProcess", params.ToArray(GetType(OleDb.OleDbParameter)), erMsg) Then
                    LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, New Exception(erMsg))
                End If


            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End Try

        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e)
            Throw
        Finally
            ' The Finally block runs on every exit, including the rethrow, so the elapsed time is
            ' logged even when the method fails.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the global settings row (ClientID 0) lists provider option 6 and at
    ''' least one row of dtable belongs to a client linked to provider 6. ClientIDs is appended to,
    ''' not cleared, and it is filled even when the result is False. Any exception yields False.
    ''' </summary>
    Private Function IsCalPayData(ByVal dtable As DataTable, ByRef ClientIDs As List(Of Integer)) As Boolean
        Dim PaymentProciders As String = ""
        Dim erMsg As String = ""
        Dim useCalPay As Boolean = False
        Dim sql As String = ""

        Try

            sql = "SELECT PaymentProviderOptions FROM CaliberWebSettings WHERE ClientID = 0"
            ' The success flag is not checked here. A failed lookup leaves PaymentProciders empty,
            ' which turns the provider check off.
            DT.SelectScalarString(sql, PaymentProciders, erMsg)
            If PaymentProciders <> "" Then
                ' Example: "3, 6 ,12" splits into "3", " 6 " and "12". After trimming, "6" matches
                ' as a whole element, while a value like "16" would not.
                Dim options() As String = PaymentProciders.Split(",")

                ' Trim the values:
                For i As Integer = 0 To options.Length - 1
                    options(i) = options(i).Trim()
                Next i
                If options.Contains("6") Then
                    useCalPay = True
                End If
            End If

            If useCalPay Then

                Dim ds As New DataSet
                ' ClientID > 0 leaves out the global row, so only real client links are collected.
                sql = "SELECT ClientID FROM LinkClientToPaymentProvider WHERE ProviderID = 6 AND ClientID > 0"
                DT.SelectFill(sql, "C", ds, erMsg)
                For Each dr As DataRow In ds.Tables("C").Rows
                    ClientIDs.Add(xNullFunctions.iNull(dr("ClientID")))
                Next
                If ClientIDs.Count > 0 Then
                    ' Stops at the first row whose ClientID is in the linked list. Rows with a
                    ' null ClientID are passed through iNull before the lookup.
                    For Each repdr As DataRow In dtable.Rows
                        If ClientIDs.Contains(xNullFunctions.iNull(repdr("ClientID"))) Then
                            Return True
                        End If
                    Next
                End If
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Runs the full posting flow for one lockbox file. It records the file, uploads its bytes,
    ''' runs the import, saves the report and offers to show it. It returns False only when the
    ''' import run fails; a failed report save still returns True. Exceptions are logged and
    ''' rethrown.
    ''' </summary>
    Private Function PostLockbox(ByRef imp As DataImport.Import, ByRef dtConvertedData As DataTable, ByVal sDesc As String, ByVal bAutoRunApplications As Boolean, ByVal bankID As Integer, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Import Lockbox File.Post", New Object() {imp, dtConvertedData, sDesc, bAutoRunApplications, bankID, erMsg}, True)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim autoArp As New BelteLin.ARAutomation(gUsr)
            Dim NumRecs As Integer = 0
            Dim LockboxFileID As Integer = 0
            Dim NewBatchID As Integer = 0
            Dim sProc As String = ""

            ' The file path and user ID are concatenated into an EXEC statement whose scalar
            ' result is the new LockboxFiles ID.
            sProc = "EXEC WriteUsedLockboxFile " & xNullFunctions.sNull(imp.ImportFileLocation, 1) & "," & xNullFunctions.iNull(gUsr.RefID, 1)
            ' If recording the file fails, the error is shown but the import still runs, with
            ' LockboxFileID left at 0 and no file upload.
            If Not DT.SelectScalarInteger(sProc, LockboxFileID, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            ElseIf LockboxFileID > 0 And File.Exists(imp.ImportFileLocation) Then

                ' The raw file bytes go into LockboxFiles.FileBLOB on the row just created. This
                ' step is skipped when the ID is not positive or the file is gone.
                DT.UploadObject(File.ReadAllBytes(imp.ImportFileLocation), "LockboxFiles", "ID", "FileBLOB", LockboxFileID, erMsg)

            End If
            ' The automation receives this form's connection details so it works against the same
            ' database. The count it leaves in NumRecs feeds the report and the completion
            ' message.
            If Not autoArp.RunLockboxImportProc(imp.ImportProc.ImportDefinitionName, dtConvertedData, NumRecs, sDesc, DT.ConnectionString, DT.URL, DT.ConnectionType, bAutoRunApplications, LockboxFileID, AlmeVo.Enums.LockboxSources.BankFile, NewBatchID, 0, erMsg) Then
                MsgBox("The process has failed for the following reason:" & vbCrLf & erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Return False
            Else
                'save the report
                If Not SaveReport(autoArp, bankID, NumRecs, LockboxFileID, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Information, gBrandName)
                End If

                ' Example: NumRecs = 1 gives "1 transaction was recorded", and NumRecs = 5 gives
                ' "5 transactions were recorded".
                If MsgBox("The operation has completed successfully." & vbCrLf & _
                          "A total of " & CStr(NumRecs) & IIf(NumRecs = 1, " transaction was ", _
                                                                           " transactions were ") & _
                                                                           "recorded. " & vbCrLf & _
                                                                           "Would you like to review the result report?", _
                                                                           MsgBoxStyle.YesNo + MsgBoxStyle.Question, gBrandName) = MsgBoxResult.Yes Then
                    ' Shows the same Report object that SaveReport just converted and stored.
                    ReportGenUtility.Functions.ShowReportViewer(autoArp.Report)

                End If
                Return True
            End If


        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Import Lockbox File.Post")
        End Try
    End Function

    ''' <summary>
    ''' When the automation produced a report, SaveReport converts it to a PDF file and creates a
    ''' LockboxReports row through SaveLockboxReport. It then uploads the PDF bytes into that row's
    ''' DocBLOB. With no report it returns True and stores nothing. Any error inside returns False
    ''' with the message in erMsg.
    ''' </summary>
    Private Function SaveReport(ByVal ara As BelteLin.ARAutomation, ByVal bankID As Integer, ByVal itemCount As Integer, ByVal LockboxFileID As Integer, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Import Lockbox File", New Object() {ara, bankID, itemCount, LockboxFileID, erMsg}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try

            Try
                Dim Report As ReportBase
                Report = ara.Report
                If Not Report Is Nothing Then
                    Dim massGen As New ReportGenUtility.MassReportGenerator
                    Dim reportName As String = ""
                    ' ConvertReportToPDF fills reportName with the path of the PDF it wrote. That
                    ' path is read back further down.
                    If Not massGen.ConvertReportToPDF(reportName, Report, erMsg) Then
                        Return False
                    End If

                    ' Put report into the table
                    Dim ReportID As Integer = 0
                    ' @NewID must stay the last parameter, because the new report ID is read from
                    ' the final array slot after the call. PostingDate is today's date, not the
                    ' date of the imported transactions.
                    Dim params() As OleDb.OleDbParameter = _
                    (New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Date, Today, "@PostingDate"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, bankID, "@BankID"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, itemCount, "@TransCount"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, LockboxFileID, "@LockboxFileID"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}).ToArray(GetType(System.Data.OleDb.OleDbParameter))
                    If Not DT.ExecuteSP("[SaveLockboxReport]", params, erMsg) Then
                        erMsg = "Unable to upload lockbox report: " & erMsg
                        Return False
                    End If
                    ReportID = params(params.Length - 1).Value


                    ' The buffer is sized to the file length and filled in one Read call. An empty
                    ' file gives an empty array (0 To -1).
                    Dim sReader As New FileStream(reportName, FileMode.Open, FileAccess.Read)
                    Dim byteBuffer(0 To (sReader.Length - 1)) As Byte
                    sReader.Read(byteBuffer, 0, sReader.Length)

                    sReader.Flush()
                    ' The stream is closed before the upload, so the PDF file is no longer held
                    ' open while the database call runs.
                    sReader.Close()
                    sReader = Nothing

                    If Not DT.UploadObject(byteBuffer, "LockboxReports", "ReportID", _
                        "DocBLOB", ReportID, erMsg) Then
                        erMsg = "Unable to upload lockbox report: " & erMsg
                        Return False
                    End If

                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False

            End Try

            Return True

        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Function

    ''' <summary>
    ''' LoadForm(False) must run before ShowDialog so the bank list is populated when the modal
    ''' dialog opens.
    ''' </summary>
    Private Sub MasterBankListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterBankListToolStripMenuItem.ItemClick
        Dim frmBank As New frmBankManagement(False)
        frmBank.LoadForm(False)
        frmBank.ShowDialog()
    End Sub


    Private Sub VendorsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VendorsToolStripMenuItem1.ItemClick
        ' The toolbox handlers below share one pattern. Each passes its menu item's current
        ' Checked state to a named panel on one admin view, and does nothing while that view is
        ' Nothing.
        If mAdmin.uHome IsNot Nothing Then
            mAdmin.uHome.ToggleToolbox1("Vendors", VendorsToolStripMenuItem1.Checked)
        End If
    End Sub
    Private Sub ChartsClientToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartsClientToolStripMenuItem.ItemClick
        If mAdmin.uClient IsNot Nothing Then
            ' The client view is toggled through ToggleToolbox, while the other views use
            ' ToggleToolbox1.
            mAdmin.uClient.ToggleToolbox("Charts", ChartsClientToolStripMenuItem.Checked)
        End If
    End Sub
    Private Sub ChartsGroupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartsGroupToolStripMenuItem.ItemClick
        If mAdmin.uGroup IsNot Nothing Then
            mAdmin.uGroup.ToggleToolbox1("Charts", ChartsGroupToolStripMenuItem.Checked)
        End If
    End Sub
    Private Sub ChartsDivisionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartsDivisionToolStripMenuItem.ItemClick
        If mAdmin.uDiv IsNot Nothing Then
            mAdmin.uDiv.ToggleToolbox1("Charts", ChartsDivisionToolStripMenuItem.Checked)
        End If
    End Sub
    Private Sub ChartsAccountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartsAccountToolStripMenuItem.ItemClick
        If mAdmin.uAcct IsNot Nothing Then
            mAdmin.uAcct.ToggleToolbox1("Charts", ChartsAccountToolStripMenuItem.Checked)
        End If
    End Sub
    Private Sub ChartsHomeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartsHomeToolStripMenuItem.ItemClick
        If mAdmin.uHome IsNot Nothing Then
            mAdmin.uHome.ToggleToolbox1("Charts", ChartsHomeToolStripMenuItem.Checked)
        End If
    End Sub


    Private Sub gVendorProc_Exited(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gVendorProc.Exited
        Dim vList = gVendorProcCallingForm
    End Sub

    Private Sub gInvoiceProc_Exited(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gInvoiceProc.Exited
        ' When the invoice process exits and was launched from a vendor list, that list is
        ' reloaded. Any other calling form is left as it is.
        If Not gInvoiceProcCallingForm Is Nothing Then
            If TypeOf gInvoiceProcCallingForm Is frmVendors Then
                CType(gInvoiceProcCallingForm, frmVendors).Reload()
            End If
        End If
    End Sub
    Private Sub CheckLayoutsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CheckLayoutsToolStripMenuItem.ItemClick
        Dim fCheckLayout As New frmCheckLayout
        fCheckLayout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Wired to DownChanged rather than ItemClick, so it reacts to the check item's state change.
    ''' </summary>
    Private Sub InterestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterestToolStripMenuItem.DownChanged
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Interest Processes", InterestToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub fInvEntry_CreateNewVendor(ByVal VendorName As String, ByVal ClientID As Integer)
        ' Opens vendor management for vendor ID 0 as a modal dialog and keeps the instance in the
        ' fVendMgmt field.
        fVendMgmt = New AP___Vendor_Management.frmDXMain(0, gUsr, gMgmtCO.TrackVendorInsurance)
        fVendMgmt.ShowDialog()
    End Sub

    Private Sub fInvEntry_ViewVendor(ByVal VendorID As Integer)
        ' Opens the given vendor modelessly; the form is referenced only by this local variable.
        Dim fVend As New AP___Vendor_Management.frmDXMain(VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
        fVend.Show()
    End Sub

    ''' <summary>
    ''' Keeps the two invoice menu items in step. Whichever item raised the event copies its state
    ''' onto the other, and that assignment raises DownChanged again for the other item. On that
    ''' nested call the states already match, so nothing is assigned and the loop stops. Both the
    ''' nested and the outer call then run the toggle below with the same value.
    ''' </summary>
    Private Sub InvoicesToolStripMenuItem_DownChanged(sender As Object, e As ItemClickEventArgs) Handles InvoicesToolStripMenuItem.DownChanged, InvoiceViewerToolStripMenuItem.DownChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try


            If e.Item Is InvoiceViewerToolStripMenuItem Then
                If InvoicesToolStripMenuItem.Checked <> InvoiceViewerToolStripMenuItem.Checked Then
                    InvoicesToolStripMenuItem.Checked = InvoiceViewerToolStripMenuItem.Checked
                End If
            Else
                If InvoiceViewerToolStripMenuItem.Checked <> InvoicesToolStripMenuItem.Checked Then
                    InvoiceViewerToolStripMenuItem.Checked = InvoicesToolStripMenuItem.Checked

                End If
            End If
            ' The checked state is also saved globally so the Invoice Viewer panel's intended
            ' visibility is remembered when it is hidden.
            gInvoiceCheckedButHidden = InvoicesToolStripMenuItem.Checked
            mAdmin.ToggleToolbox1("Invoice Viewer", InvoicesToolStripMenuItem.Checked)

        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    Private Sub InvoicesToolStripMenuItem_Click(sender As Object, e As ItemClickEventArgs) Handles InvoicesToolStripMenuItem.ItemClick, InvoiceViewerToolStripMenuItem.ItemClick

    End Sub

    Private Sub ViewPendingACHTransactionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewPendingACHTransactionsToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "ACH.View Un-Posted ACH Transactions", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The inner Try shows errors to the user and swallows them, so the outer rethrow path
            ' is reached only by failures outside it.
            Try
                Dim fBatches As New frmACHPendingBatches(gUsr, False)
                fBatches.ShowDialog()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "ACH.View Un-Posted ACH Transactions")
        End Try
    End Sub

    Private Sub BillingEntryPreviewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BillingEntryPreviewToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Preview", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' The preview is given the main form's current height, width and maximized state.
            Dim fBillPrev As New frmBillingPreviewDX(MyBase.Height, MyBase.Width, MyBase.WindowState = FormWindowState.Maximized)
            fBillPrev.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle pattern as the Interest handler, driven by DownChanged, for the Contacts panel
    ''' on the client view.
    ''' </summary>
    Private Sub ContactsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactsToolStripMenuItem.DownChanged
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Contacts", ContactsToolStripMenuItem.Checked)
        End If
    End Sub
End Class
