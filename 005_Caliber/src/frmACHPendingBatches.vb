' Lists pending ACH batches in a grid and lets the user clear, post, report on or invert them,
' with a constructor flag switching every action between payment batches and ordinary ACH batches.
' LoadList fills the grid from a stored procedure and tags each grid row with its source DataRow,
' and every action reads the batch ID back from the selected row's Tag. Posting first stores the
' selected row, batch ID, batch items, post date and a new posting batch ID in fields, because the
' background worker reads those fields rather than taking arguments. Posting then goes one of
' three ways: to an HTTP background job service, to the background worker behind a modal status
' form, or straight to ACHPostingProcess on the UI thread. Clearing and posting both let the user
' split chosen clients out into a new ACHBatch before the original batch is processed.
Imports AlmeVo.xString
Imports CaliberData.FileIO
Imports CaliberData.KeyIO
Imports ThemeTools.Functions
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports SharedObjects.Globals
Imports CaliberData
Imports BelteLin.ACHPostingProcess
Imports ReportGenUtility.Functions
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Text
Imports BelteLin

Public Class frmACHPendingBatches

#Region "Variables"

    ''' <summary>
    ''' Holds the most recent result of LoadList; it is replaced on every reload, so grid rows keep
    ''' their own DataRow in Tag.
    ''' </summary>
    Private mDS As System.Data.DataSet
    ''' <summary>
    ''' Chosen once in the constructor; it selects the stored procedures, the report class, the
    ''' hidden grid columns and which clear or post branch runs.
    ''' </summary>
    Private mPaymentBatch As Boolean = False
    ''' <summary>
    ''' The status dialog for enhanced posting; OnPostACHStatus only forwards progress while it
    ''' exists, and RunWorkerCompleted hides it.
    ''' </summary>
    Private mfStatusComplex As Common_Objects.frmStatusComplex = Nothing
    ''' <summary>
    ''' The following four fields and mSelPostDate are set in llPostACHProcess_LinkClicked before
    ''' bwPostACHWorker starts, and DoWork reads them in that state.
    ''' </summary>
    Private mACHBatchID As Integer
    Private mdr As System.Data.DataRow
    Private mdsBatch As System.Data.DataSet
    ''' <summary>
    ''' Filled by GetNextBatchID as the posting batch ID handed to PostACH, separate from the ACH
    ''' batch being posted.
    ''' </summary>
    Private miBatchID As Integer
    Private mSelPostDate As Date
#End Region

#Region "Constructors"

    Public Sub New(u As SharedObjects.Usr, bPaymentBatch As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mPaymentBatch = bPaymentBatch

        gUsr = u

        ' The invert button is shown only when the Windows account name matches this one exact
        ' value; every other user has it hidden.
        If My.User.Name = "EXAMPLE\jane.doe" Then
            btnInvert.Visible = True
        Else
            btnInvert.Visible = False
        End If

        'Allow for cross-threaded calls to this collection.
        CheckForIllegalCrossThreadCalls = False
    End Sub

#End Region

#Region "Subs"

    ''' <summary>
    ''' Returns False after showing the error when the fill fails or an exception occurs, leaving
    ''' the grid as it was if the fill failed before rows were cleared.
    ''' </summary>
    Private Function LoadList() As Boolean

        Try
            Dim SQL As String = ""
            Dim sMsg As String = ""

            mDS = New DataSet
            ' The payment-batch procedure yields no unposted columns, so the two matching grid
            ' columns are hidden to keep cell positions aligned with LoadParams.
            If mPaymentBatch = True Then
                SQL = "EXEC LoadPendingACHPaymentBatches"
                colUnpostedAmount.Visible = False
                colUnpostedTransaction.Visible = False
            Else
                SQL = "EXEC LoadPendingACHBatches"
            End If

            If Not DT.SelectFill(SQL, "ACH", mDS, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            'Clear all rows
            dgACHBatches.Rows.Clear()

            'Load data into grid
            Dim drs As DataRow() = mDS.Tables("ACH").Select
            ' Each grid row stores its DataRow in Tag so the clear, post and report handlers can
            ' read ACHBatchID and the bank details from the selection.
            For Each drs1 As DataRow In drs
                Dim dgr As New DataGridViewRow
                dgr.CreateCells(dgACHBatches, LoadParams(drs1))
                dgr.Tag = drs1
                dgACHBatches.Rows.Add(dgr)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Values are added in grid column order: bank, batch date, reverse file date, file time, total
    ''' amount, total count, then the unposted amount and count only when the procedure returned uta
    ''' and utc; CreateCells fills cells in that order.
    ''' </summary>
    Private Function LoadParams(dr As DataRow) As Object()
        'Loads the values of the current ACH batch row as an array of objects

        Dim al As New ArrayList
        al.Add(AlmeVo.xNullFunctions.sNull(dr.Item("BankName"), 0, True))
        al.Add(AlmeVo.xNullFunctions.dNull(dr.Item("ACHBatchDate"), 0, True))
        al.Add(AlmeVo.xNullFunctions.sNull(dr.Item("ACHReverseFileDate"), 0, True))
        al.Add(AlmeVo.xNullFunctions.sNull(dr.Item("ACHFileTime"), 0, True))
        al.Add(Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(dr.Item("ta"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        al.Add(AlmeVo.xNullFunctions.iNull(dr.Item("tc"), 0, True))
        ' The unposted pair is optional because only the ordinary batch procedure is expected to
        ' return it, matching the columns hidden for payment batches.
        If dr.Table.Columns.Contains("uta") Then
            al.Add(Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(dr.Item("uta"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        End If
        If dr.Table.Columns.Contains("utc") Then
            al.Add(AlmeVo.xNullFunctions.iNull(dr.Item("utc"), 0, True))
        End If

        Return al.ToArray

    End Function

    Private Sub frmACHPendingBatches_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadList()
    End Sub

    Private Sub mniPostACH_Click(sender As Object, e As EventArgs) Handles mniPostACH.Click
    End Sub

    Private Sub mniClearACH_Click(sender As Object, e As EventArgs) Handles mniClearACH.Click
    End Sub

    ''' <summary>
    ''' Raised by ACHPostingProcess from the worker thread; the earlier
    ''' CheckForIllegalCrossThreadCalls setting lets SetProgress touch the status form from there.
    ''' </summary>
    Private Sub OnPostACHStatus(ByVal status As String, ByVal percent As Integer)
        If Not IsNothing(mfStatusComplex) Then
            mfStatusComplex.SetProgress(status, percent)
        End If
    End Sub

    ''' <summary>
    ''' Payment batches are only flagged deleted, while ordinary batches may be split by client, are
    ''' cleared by the ClearACHBatch procedure and raise an alert.
    ''' </summary>
    Private Sub llClearACHProcess_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llClearACHProcess.LinkClicked
        Dim SQL As String = ""
        If mPaymentBatch Then
            If dgACHBatches.SelectedRows.Count > 0 Then
                If MsgBox("Clearing this process will clear all pending bank transactions in the previously generated NACHA file.  Are you sure that you wish to clear this ACH process?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    ' Selection mode is assumed to give whole rows, and the first selected row is
                    ' the one acted on.
                    Dim iBatchID As Integer = CInt(CType(dgACHBatches.SelectedRows(0).Tag, DataRow).Item("ACHBatchID"))
                    ' Payment batches are soft deleted, the batch first and then its items. The
                    ' items stay when the batch update fails, and the grid row is removed only
                    ' when the items update succeeds.
                    SQL = "UPDATE PaymentACHBatch SET IsDeleted = 1 WHERE ACHBatchID = " & AlmeVo.xNullFunctions.iNull(iBatchID, 1, True)
                    Dim sMsg = ""
                    If Not DT.ExecuteSQL(SQL, sMsg, Nothing) Then
                        MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    SQL = "UPDATE PaymentACHBatchItems SET IsDeleted = 1 WHERE ACHBatchID = " & AlmeVo.xNullFunctions.iNull(iBatchID, 1, True)
                    If Not DT.ExecuteSQL(SQL, sMsg, Nothing) Then
                        MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        dgACHBatches.Rows.Remove(dgACHBatches.SelectedRows(0))
                    End If
                End If
            Else
                MsgBox("You haven't selected a pending ACH batch to clear.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
        Else
            If dgACHBatches.SelectedRows.Count > 0 Then
                If MsgBox("Clearing this process will clear all pending bank transactions in the previously generated NACHA file.  Are you sure that you wish to clear this ACH process?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then

                    'Remove ACH Batch and items

                    Dim sMsg As String = ""
                    ' dr1 is kept after the clear because its bank name and batch date are used in
                    ' the alert text.
                    Dim dr1 As DataRow = dgACHBatches.SelectedRows(0).Tag
                    Dim iBatchID As Integer = dr1.Item("ACHBatchID")

                    Dim ds As New DataSet
                    SQL = "EXEC LoadACHBatchItems " & iNull(iBatchID, 1, True)
                    If Not DT.SelectFill(SQL, "BatchItems", ds, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    Dim alc As New ArrayList
                    Dim cb As Common_Objects.ACHClientBatch = Nothing
                    ' Items are sorted by ClientID so equal clients are adjacent and one
                    ' ACHClientBatch per client is built by comparing with the previous item; for
                    ' ClientIDs 5, 5, 7 with amounts 10, 20, 30 this yields client 5 totalling 30
                    ' and client 7 totalling 30.
                    For Each dr1_itm As DataRow In ds.Tables("BatchItems").Select("", "ClientID")
                        If cb Is Nothing Then
                            cb = New Common_Objects.ACHClientBatch
                            cb.ClientID = CInt(AlmeVo.xNullFunctions.iNull(dr1_itm.Item("ClientID"), 0, True))
                            cb.ClientName = AlmeVo.xNullFunctions.sNull(dr1_itm.Item("ClientName"), 0, True)
                            alc.Add(cb)
                        ElseIf cb.ClientID <> AlmeVo.xNullFunctions.iNull(dr1_itm.Item("ClientID"), 0, True) Then
                            cb = New Common_Objects.ACHClientBatch
                            cb.ClientID = CInt(AlmeVo.xNullFunctions.iNull(dr1_itm.Item("ClientID"), 0, True))
                            cb.ClientName = AlmeVo.xNullFunctions.sNull(dr1_itm.Item("ClientName"), 0, True)
                            alc.Add(cb)
                        End If

                        cb.TotalAmount += AlmeVo.xNullFunctions.decNull(dr1_itm.Item("Amount"), 0, True, Nothing)

                    Next

                    ' The client picker is only offered when the batch spans more than one client;
                    ' with a single client the whole batch is cleared directly.
                    If alc.Count > 1 Then
                        Dim fCurrentBatch As New frmACHBatchDetails(alc, False)
                        If fCurrentBatch.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If

                        Dim remIDS As ArrayList = fCurrentBatch.RemovedIDS

                        ' Items of removed clients go to dtb and the rest to dta; for removed ID 7
                        ' in the example, client 7's items are moved to a new batch and only
                        ' client 5's items stay with the batch being cleared.
                        If remIDS.Count > 0 Then
                            Dim dta As DataTable = ds.Tables("BatchItems").Clone
                            Dim dtb As DataTable = ds.Tables("BatchItems").Clone

                            For Each batchr As DataRow In ds.Tables("BatchItems").Rows
                                If remIDS.Contains(AlmeVo.xNullFunctions.iNull(batchr.Item("ClientID"), 0, True)) Then
                                    dtb.Rows.Add(batchr.ItemArray)
                                Else
                                    dta.Rows.Add(batchr.ItemArray)
                                End If
                            Next

                            dta.TableName = "BatchItems"
                            ds.Tables.Remove("BatchItems")

                            ' The filtered table replaces BatchItems under the same name, so later
                            ' code sees only the clients that were kept.
                            ds.Tables.Add(dta)
                            'build the sql statement that will create the batch and any batch items
                            SQL = "SELECT AchBatchName, ACHBatchDate, ACHReverseFileDate, ACHFileTime, BankID FROM ACHBatch WHERE ACHBatchID = " & iNull(iBatchID, 1, True)
                            Dim ds2 As New DataSet
                            If Not DT.SelectFill(SQL, "ACHDetail", ds2, sMsg) Then
                                MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If

                            Dim aPrimKey As Integer = 0

                            ' The new batch copies the original's name, dates, file time and bank,
                            ' and the loop stops after the first row's insert; with no matching
                            ' row aPrimKey stays 0 and the payment updates below use 0.
                            For Each acbr As DataRow In ds2.Tables("ACHDetail").Rows
                                SQL = "INSERT INTO ACHBatch (ACHBatchName, ACHBatchDate, ACHReverseFileDate, ACHFileTime, BankID, CreatedBy) VALUES (" & _
                                sNull(acbr.Item("ACHBatchName"), 1, True) & "," & dNull(acbr.Item("ACHBatchDate"), 1, True) & "," & sNull(acbr.Item("ACHReverseFileDate"), 1, True) & "," & _
                                sNull(acbr.Item("ACHFileTime"), 1, True) & "," & iNull(acbr.Item("BankID"), 1, True) & "," & iNull(gUsr.RefID, 1, True) & ")"

                                If Not DT.InsertUnique(SQL, sMsg, aPrimKey) Then
                                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                Else
                                    Exit For
                                End If
                            Next

                            ' Each moved item's ACHBatchPaymentID is repointed to the new batch;
                            ' ExecuteMultiple runs only when at least one statement was built.
                            Dim alBatchPayments As New ArrayList
                            For Each pmtR As DataRow In dtb.Rows
                                SQL = "UPDATE ACHBatchPayments SET ACHBatchID = " & iNull(aPrimKey, 1, True) & " WHERE ACHBatchPaymentID = " & iNull(pmtR.Item("ACHBatchPaymentID"), 1, True)
                                alBatchPayments.Add(SQL)
                            Next

                            If alBatchPayments.Count > 0 AndAlso Not DT.ExecuteMultiple(alBatchPayments, sMsg) Then
                                MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If

                        End If

                    End If

                    'Clear 
                    Dim al(1) As OleDb.OleDbParameter
                    ' ClearACHBatch is called with the original batch ID and the current user's
                    ' RefID, after any removed clients have been moved off that batch.
                    Dim p As OleDb.OleDbParameter = New OleDb.OleDbParameter
                    p.DbType = DbType.Int32
                    p.ParameterName = "@BatchID"
                    p.Value = iBatchID
                    al(0) = p
                    p = New OleDb.OleDbParameter
                    p.DbType = DbType.Int32
                    p.ParameterName = "@UserID"
                    p.Value = gUsr.RefID
                    al(1) = p

                    If Not DT.ExecuteSP("ClearACHBatch", al, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' we need to send an alert here 
                    Dim tmpAlert As New Alerts.Alert
                    tmpAlert.AlertDate = Date.Now
                    tmpAlert.AlertText = "An ACH file for " & AlmeVo.xNullFunctions.sNull(dr1.Item("BankName"), 0, True) & " from " & AlmeVo.xNullFunctions.dNull(dr1.Item("ACHBatchDate"), 0, True) & " has been cleared, no ACH transactions will be posted for this batch."
                    tmpAlert.AlertEventType = AlmeVo.Enums.AlertEventTypes.ACHBankNotice
                    AlertEngine.ProcessAlert(tmpAlert, False)

                End If

                ' The list is reloaded even when the user answered No, but not when an earlier
                ' step exited on an error or the client picker was cancelled.
                LoadList()

            Else
                MsgBox("You haven't selected a pending ACH batch to clear.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally, always reporting OK to
        ' the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub llACHReport_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llACHReport.LinkClicked
        If dgACHBatches.SelectedRows.Count > 0 Then
            Dim dr1 As DataRow = dgACHBatches.SelectedRows(0).Tag
            Dim sMsg As String = ""
            Dim iACHID As Integer = dr1.Item("ACHBatchID")

            Dim report As CommonClasses.ReportBase
            ' Payment batches use the outgoing pending payment report; ordinary batches use the
            ' pending payment report, whose last argument comes from the user's Manage Unit ACH
            ' Definitions role check.
            If mPaymentBatch = True Then
                report = New Reports.OutgoingACHPendingPaymentReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), iACHID, "ACH Pending Payments Report", False)
            Else
                report = New Reports.ACHPendingPaymentReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), iACHID, "ACH Pending Payments Report", gUsr.CheckRoleProperty("Manage Unit ACH Definitions", True))
            End If

            Me.Cursor = Cursors.WaitCursor
            Windows.Forms.Cursor.Show()
            ' The wait cursor is restored on both the failure and success paths before any message
            ' box or viewer appears.
            If Not report.RunReport(sMsg) Then
                Me.Cursor = Cursors.Default
                Windows.Forms.Cursor.Show()
                MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
            Windows.Forms.Cursor.Show()
            ReportGenUtility.Functions.ShowReportViewer(report, False)
            Application.DoEvents()

            SRV.BringToFront()

        Else
            MsgBox("You must select a batch to view a report for before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub frmACHPendingBatches_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' The chosen file is handed to ACHInverter.InvertfileCD; a False result shows its message, and
    ''' any exception is caught and shown.
    ''' </summary>
    Private Sub btnInvert_Click(sender As Object, e As EventArgs) Handles btnInvert.Click
        Try
            Dim sFilename As String = ""
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sFilename = ofd.FileName
                Dim ai As New ACHInverter
                Dim sMsg As String = ""
                If Not ai.InvertfileCD(sFilename, sMsg) Then
                    MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub llPostACHProcess_Click(sender As Object, e As EventArgs) Handles llPostACHProcess.Click
    End Sub

    Private Async Sub llPostACHProcess_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llPostACHProcess.LinkClicked
        Try
            ' Case-insensitive compare, so true in any letter case enables the background worker
            ' path; any other value uses the direct PostACH call.
            Dim bEnhancedPostingEnabled As Boolean = (String.Compare(AlmeVo.xNullFunctions.sNull(Common_Objects.CommonFunctions.GetSetting("ACHPendingBatches.UseEnhancedPosting"), 0, True), "true", True) = 0)
            ' Every Exit Sub below still passes through the outer Finally, which re-enables the
            ' form.
            Me.Enabled = False
            'Copied the Posting Logic from frmARPostList.

            Dim SQL As String = ""

            ' Payment batches are posted by marking the batch and then its items Committed; with
            ' no row selected this branch does nothing and shows no message.
            If mPaymentBatch Then
                If dgACHBatches.SelectedRows.Count > 0 Then
                    Dim iBatchID As Integer = CInt(CType(dgACHBatches.SelectedRows(0).Tag, DataRow).Item("ACHBatchID"))
                    SQL = "UPDATE PaymentACHBatch SET Committed = 1 WHERE ACHBatchID = " & AlmeVo.xNullFunctions.iNull(iBatchID, 1, True)
                    Dim sMsg As String = ""
                    If Not DT.ExecuteSQL(SQL, sMsg, Nothing) Then
                        MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    SQL = "UPDATE PaymentACHBatchItems SET Committed = 1 WHERE ACHBatchID = " & AlmeVo.xNullFunctions.iNull(iBatchID, 1, True)
                    sMsg = ""
                    If Not DT.ExecuteSQL(SQL, sMsg, Nothing) Then
                        MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Else
                        ' The grid row is removed only when the items update succeeds; a failed
                        ' batch update exits before the items are touched.
                        dgACHBatches.Rows.Remove(dgACHBatches.SelectedRows(0))
                    End If
                End If
            Else
                Try
                    Dim aPrintedBatches As New ArrayList
                    If dgACHBatches.SelectedRows.Count > 0 Then
                        Dim fDate As New SharedObjects.frmSelectDate
                        ' The post date is picked before anything else is changed, so cancelling
                        ' the date dialog leaves the batch untouched.
                        If fDate.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            mSelPostDate = fDate.SelectedDate
                        Else
                            Exit Sub
                        End If
                        'Get ACHBatchID and get items from ACHBatchItems
                        mdr = dgACHBatches.SelectedRows(0).Tag
                        Dim sMsg As String = ""
                        ' A new posting batch ID of type 4 is reserved into miBatchID before the
                        ' items are loaded; failure stops the post.
                        If Not BelteLin.Globals.GetNextBatchID(4, "ACH Batch Post", Now, "", DT, miBatchID, sMsg) Then MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub

                        mACHBatchID = mdr.Item("ACHBatchID")
                        Dim alACHItems As New ArrayList
                        mdsBatch = New DataSet
                        SQL = "EXEC LoadACHBatchItems " & iNull(mACHBatchID, 1, True)
                        If Not DT.SelectFill(SQL, "BatchItems", mdsBatch, sMsg) Then
                            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        Dim alClientBatches As New ArrayList

                        Dim cb As Common_Objects.ACHClientBatch = Nothing
                        ' Same client grouping as in the clear handler, used to decide whether the
                        ' client picker is shown.
                        For Each dr1_itm As DataRow In mdsBatch.Tables("BatchItems").Select("", "ClientID")
                            If cb Is Nothing Then
                                'start a new client batch
                                cb = New Common_Objects.ACHClientBatch
                                cb.ClientID = CInt(AlmeVo.xNullFunctions.iNull(dr1_itm.Item("ClientID"), 0, True))
                                cb.ClientName = AlmeVo.xNullFunctions.sNull(dr1_itm.Item("ClientName"), 0, True)
                                alClientBatches.Add(cb)
                            ElseIf cb.ClientID <> AlmeVo.xNullFunctions.iNull(dr1_itm.Item("ClientID"), 0, True) Then
                                'start a new client batch
                                cb = New Common_Objects.ACHClientBatch
                                cb.ClientID = CInt(AlmeVo.xNullFunctions.iNull(dr1_itm.Item("ClientID"), 0, True))
                                cb.ClientName = AlmeVo.xNullFunctions.sNull(dr1_itm.Item("ClientName"), 0, True)
                                alClientBatches.Add(cb)
                            End If

                            'add the amount
                            cb.TotalAmount += AlmeVo.xNullFunctions.decNull(dr1_itm.Item("Amount"), 0, True, Nothing)
                        Next

                        Dim pmcId As String = String.Empty
                        Dim userId As String = String.Empty
                        Dim settings As DataSet = New DataSet
                        ' The settings rows are scanned for the Url and ApiKey entries, with pmcId
                        ' taking the Url value and userId the ApiKey value; the fill result is not
                        ' checked.
                        SQL = "EXEC LoadSettings 'SuiteManagerStartTaskedJob%'"
                        DT.SelectFill(SQL, "Settings", settings, sMsg)

                        For Each settingRow As DataRow In settings.Tables("Settings").Rows
                            Dim settingName = AlmeVo.xNullFunctions.sNull(settingRow("SettingName"), 0, True)

                            If (settingName = "SuiteManagerStartTaskedJobUrl") Then
                                pmcId = AlmeVo.xNullFunctions.sNull(settingRow("SettingValue"), 0, True)
                            ElseIf (settingName = "SuiteManagerStartTaskedJobApiKey") Then
                                userId = AlmeVo.xNullFunctions.sNull(settingRow("SettingValue"), 0, True)
                            End If
                        Next

                        ' This choice decides between sending a background job request and posting
                        ' locally below, and it is also passed to the client picker.
                        Dim useBackgroundTaskService As Boolean = Not pmcId Is String.Empty

                        ' As in clearing, the picker appears only for more than one client, and
                        ' cancelling it stops the post with nothing changed.
                        If alClientBatches.Count > 1 Then
                            Dim fCurrentBatch As New frmACHBatchDetails(alClientBatches, useBackgroundTaskService)
                            If fCurrentBatch.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                                Exit Sub
                            End If

                            'remove missing entities
                            Dim remIDS As ArrayList = fCurrentBatch.RemovedIDS

                            'adjust new ACHBatchID for commited items
                            If remIDS.Count > 0 Then
                                'build BatchItems dts
                                Dim dt As DataTable = mdsBatch.Tables("BatchItems").Clone
                                Dim dtb As DataTable = mdsBatch.Tables("BatchItems").Clone

                                ' Kept clients stay in mdsBatch for posting, while removed
                                ' clients' items are moved to a new ACHBatch copied from the
                                ' original and are not posted now.
                                For Each batchr As DataRow In mdsBatch.Tables("BatchItems").Rows
                                    If remIDS.Contains(AlmeVo.xNullFunctions.iNull(batchr.Item("ClientID"), 0, True)) Then
                                        dtb.Rows.Add(batchr.ItemArray)
                                    Else
                                        dt.Rows.Add(batchr.ItemArray)
                                    End If
                                Next

                                dt.TableName = "BatchItems"
                                mdsBatch.Tables.Remove("BatchItems")

                                mdsBatch.Tables.Add(dt)
                                'build the sql statement that will create the batch and any batch items
                                SQL = "SELECT AchBatchName, ACHBatchDate, ACHReverseFileDate, ACHFileTime, BankID FROM ACHBatch WHERE ACHBatchID = " & iNull(mACHBatchID, 1, True)
                                Dim ds As New DataSet
                                If Not Globals.DT.SelectFill(SQL, "ACHDetail", ds, sMsg) Then
                                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If

                                Dim aPrimKey As Integer = 0

                                For Each acbr As DataRow In ds.Tables("ACHDetail").Rows
                                    SQL = "INSERT INTO ACHBatch (ACHBatchName, ACHBatchDate, ACHReverseFileDate, ACHFileTime, BankID, CreatedBy) VALUES (" & _
                                    sNull(acbr.Item("ACHBatchName"), 1, True) & "," & dNull(acbr.Item("ACHBatchDate"), 1, True) & "," & sNull(acbr.Item("ACHReverseFileDate"), 1, True) & "," & _
                                    sNull(acbr.Item("ACHFileTime"), 1, True) & "," & iNull(acbr.Item("BankID"), 1, True) & "," & iNull(gUsr.RefID, 1, True) & ")"

                                    If Not Globals.DT.InsertUnique(SQL, sMsg, aPrimKey) Then
                                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        Exit Sub
                                    Else
                                        Exit For
                                    End If
                                Next

                                Dim alBatchPayments As New ArrayList
                                For Each pmtR As DataRow In dtb.Rows
                                    SQL = "UPDATE ACHBatchPayments SET ACHBatchID = " & iNull(aPrimKey, 1, True) & " WHERE ACHBatchPaymentID = " & iNull(pmtR.Item("ACHBatchPaymentID"), 1, True)
                                    alBatchPayments.Add(SQL)
                                Next

                                If alBatchPayments.Count > 0 AndAlso Not Globals.DT.ExecuteMultiple(alBatchPayments, sMsg) Then
                                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If

                            End If

                        End If

                        ' The job request carries the original batch ID and the selected post
                        ' date, together with the customer ID and user RefID, and is serialized as
                        ' JSON by PostTaskedJobRequest.
                        If useBackgroundTaskService Then
                            Dim postACHRequest As TaskedJobRequest = New TaskedJobRequest
                            postACHRequest.taskedJobTypeId = 12
                            postACHRequest.description = "ACH Payment Posting"
                            postACHRequest.suiteProductOriginId = 1
                            postACHRequest.jobData = New ACHPaymentJobData
                            postACHRequest.jobData.batchId = mACHBatchID
                            postACHRequest.jobData.postDate = mSelPostDate
                            postACHRequest.caliberIds = New CaliberIdentifiers
                            postACHRequest.caliberIds.pmcId = gMgmtCO.CustomerID
                            postACHRequest.caliberIds.userId = gUsr.RefID

                            MsgBox("Sending the ACH Batch to Manager's background task ACH process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                            Dim result As String
                            ' Sending message to background task service to process ACH posting
                            ' batch could involve multiple servicing sites, so we set the cursor to show working while it happens
                            Try
                                Me.Enabled = False
                                Cursor.Current = Cursors.WaitCursor
                                ' The request runs on a thread pool task while the UI thread waits
                                ' on it; the form is disabled with a wait cursor meanwhile and
                                ' restored in Finally even if the wait throws.
                                Dim postTask As Task(Of String) = Task.Run(Of String)(Function()
                                                                                           Return PostTaskedJobRequest(postACHRequest, pmcId, userId)
                                                                                       End Function)
                                postTask.Wait()
                                result = postTask.Result
                            Finally
                                Cursor.Current = Cursors.Default
                                Me.Enabled = True
                                System.Windows.Forms.Application.DoEvents()
                            End Try

                            ' the post request either returns immediately or encounters an error before the queue
                            If String.IsNullOrEmpty(result) Then
                                MsgBox("The ACH Batch has been sent to Manager's background task ACH process. " +
                                       "You will receive an ACH File Posted alert if you are subscribed to that alert.",
                                       MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Else
                                MsgBox(result, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            End If

                            ' The row is removed and the handler exits whichever message was
                            ' shown, without reloading the list or running local posting.
                            dgACHBatches.Rows.Remove(dgACHBatches.SelectedRows(0))
                            Exit Sub
                        End If

                        'run the existing non-background posting processing
                        If bEnhancedPostingEnabled Then
                            mfStatusComplex = New Common_Objects.frmStatusComplex("ACH posting process", True, False, False)
                            ' The worker starts before ShowDialog so posting runs while the modal
                            ' status form shows progress; RunWorkerCompleted reloads the list and
                            ' hides it, which ends ShowDialog.
                            bwPostACHWorker.RunWorkerAsync()
                            mfStatusComplex.ShowDialog()
                        Else
                            ' The direct path runs PostACH on the UI thread with the same field
                            ' values the worker would use.
                            If Not (New BelteLin.ACHPostingProcess).PostACH(DT.ConnectionString, DT.URL, DT.ConnectionType, mACHBatchID, mdsBatch, mSelPostDate, mdr, miBatchID, sMsg) Then
                                MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If

                            Dim iExCount As Integer = 0
                            ' In this branch mPaymentBatch is False, so @BatchType is always 0
                            ' here.
                            Dim alParams As OleDb.OleDbParameter() = (New ArrayList From {
                                                                  AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mACHBatchID, "@ACHBatchID", ParameterDirection.Input, 0),
                                                                  AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, IIf(mPaymentBatch = True, 1, 0), "@BatchType", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter))

                            ' CheckACHBatchPost returns a count of items left unposted; the call's
                            ' own result is not checked, so a failure leaves iExCount at 0 and no
                            ' warning is shown.
                            DT.ExecuteSPScalarInteger("[CheckACHBatchPost]", alParams, iExCount, sMsg)

                            If iExCount > 0 Then MsgBox("Some items failed to post properly, the ACH batch can be reposted to attempt to post missing items again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                            LoadList()
                        End If

                    Else
                        MsgBox("You haven't selected a pending ACH batch to post.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End Try
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads the fields set by the post handler, so those must not
    ''' change while the status form is open.
    ''' </summary>
    Private Sub bwPostACHWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPostACHWorker.DoWork
        Dim ap As New BelteLin.ACHPostingProcess
        ' Status events are routed to OnPostACHStatus so the status form's progress follows
        ' PostACH.
        AddHandler ap.PostACHStatus, AddressOf OnPostACHStatus
        Dim sMsg As String
        If Not ap.PostACH(DT.ConnectionString, DT.URL, DT.ConnectionType, mACHBatchID, mdsBatch, mSelPostDate, mdr, miBatchID, sMsg) Then
            MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim iExCount As Integer = 0
        ' The worker is only started from the ordinary batch branch, so @BatchType is 0 here as
        ' well.
        Dim alParams As OleDb.OleDbParameter() = (New ArrayList From {
                                                  AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mACHBatchID, "@ACHBatchID", ParameterDirection.Input, 0),
                                                  AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, IIf(mPaymentBatch = True, 1, 0), "@BatchType", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter))
        DT.ExecuteSPScalarInteger("[CheckACHBatchPost]", alParams, iExCount, sMsg)

        If iExCount > 0 Then MsgBox("Some items failed to post properly, the ACH batch can be reposted to attempt to post missing items again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes, including when DoWork exits early after a PostACH failure, so
    ''' the list is always reloaded and the status form hidden.
    ''' </summary>
    Private Sub bwPostACHWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPostACHWorker.RunWorkerCompleted
        LoadList()
        mfStatusComplex.Hide()
    End Sub

#End Region

    ''' <summary>
    ''' Posts the request as JSON to baseUrl with token in the x-API-key header, blocking on the
    ''' results, and reports only through its return value: empty for a success status, a status and
    ''' reason message for a failure status, and the exception message for any thrown error.
    ''' </summary>
    Private Async Function PostTaskedJobRequest(request As TaskedJobRequest, baseUrl As String, token As String) As Task(Of String)
        Try
            ' post a request
            Using client As HttpClient = New HttpClient()
                ' add authentication
                client.DefaultRequestHeaders.Add("x-API-key", token)

                ' serialize the request object to JSON and store in request
                Dim jsonRequest As String = JsonConvert.SerializeObject(request)
                Dim content = New StringContent(jsonRequest, Encoding.UTF8, "application/json")

                ' post the request and wait for a response
                Dim response As HttpResponseMessage = client.PostAsync(baseUrl, content).Result
                ' The response body is read on success but not used, so any success status counts
                ' as accepted.
                If response.IsSuccessStatusCode Then
                    ' read the response body
                    Dim json = response.Content.ReadAsStringAsync().Result
                    ' no response expected, but you could set return content here
                    Return String.Empty
                Else
                    Return $"Request failed with status code: {response.StatusCode}. Reason: {response.ReasonPhrase}"
                End If
            End Using
        Catch ex As Exception
            Return $"Error posting tasked job request: {ex.Message}"
        End Try
    End Function
End Class
