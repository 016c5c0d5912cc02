' Shows a list of violations, lets the user pick some, and advances each picked violation to its
' next notification stage. On load, LoadForm starts bwLoadForm and then blocks in a modal status
' dialog. The worker builds the grid table mDT and one NPSettings per client/group pair from the
' incoming rows. The completion handler closes the dialog and binds mDT to the grid. Clicking
' Advance runs AdvanceSelected, which relies on mNPSettings from that load, and stores advanced
' violations for the caller through Finished.
Imports Common_Objects
Imports System.Collections.Generic
Imports AlmeVo

Public Class frmMassAdvanceViolations

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only stores the inputs here; the grid is built later, when the Load event runs LoadForm.
    ''' </summary>
    Public Sub New(ByVal lViolations As List(Of Violation), ByVal dt As DataTable)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = SharedObjects.Globals.Favicon

        mViolations = lViolations
        mIncomingTable = dt
    End Sub

#End Region

#Region " Members "

    ''' <summary>
    ''' Violation objects that incoming rows are matched to by ViolationID; rows with no match never
    ''' reach the grid.
    ''' </summary>
    Private mViolations As List(Of Violation) = Nothing
    Private mIncomingTable As DataTable = Nothing
    Private mErrors As ArrayList = Nothing
    ''' <summary>
    ''' One entry per distinct ClientID/GroupID pair, filled by bwLoadForm_DoWork and read by
    ''' AdvanceSelected.
    ''' </summary>
    Private mNPSettings As List(Of NPSettings) = Nothing
    ''' <summary>
    ''' Created on the first Advance click and kept across clicks, so it also prevents a violation
    ''' from being advanced twice.
    ''' </summary>
    Private mFinishedViolations As List(Of Violation) = Nothing
    Private fStatus As frmStatus = Nothing
    Private mDT As New DataTable

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns Nothing if Advance was never clicked.
    ''' </summary>
    Public ReadOnly Property Finished() As List(Of Violation)
        Get
            Return mFinishedViolations
        End Get
    End Property

    ''' <summary>
    ''' The caller reads this after the dialog closes to decide whether to reload its own view.
    ''' </summary>
    Public ReadOnly Property RefreshViewer() As Boolean
        Get
            Return chkRefresh.Checked
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Runs on the worker thread and touches only data, not controls; the grid is bound later in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub bwLoadForm_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadForm.DoWork
        mDT = New DataTable

        'columns
        Dim dcViolationID As New DataColumn("ViolationID")
        Dim dcClientID As New DataColumn("ClientID")
        Dim dcGroupID As New DataColumn("GroupID")
        Dim dcVNum As New DataColumn("colVNum")
        Dim dcStatus As New DataColumn("colStatus")
        Dim dcCurStage As New DataColumn("colCurStage")
        Dim dcNextStage As New DataColumn("colNextStage")

        mDT.Columns.Add(dcViolationID)
        mDT.Columns.Add(dcClientID)
        mDT.Columns.Add(dcGroupID)
        mDT.Columns.Add(dcVNum)
        mDT.Columns.Add(dcStatus)
        mDT.Columns.Add(dcCurStage)
        mDT.Columns.Add(dcNextStage)

        mNPSettings = New List(Of NPSettings)

        For Each dr As DataRow In mIncomingTable.Rows
            Dim v As Violation = mViolations.Find(Function(c) c.ViolationID = xNullFunctions.iNull(dr("ViolationID"), 0, True))
            If v IsNot Nothing Then
                Dim NextStage As String = ""
                ' Any exception while reading the next stage leaves NextStage empty. An empty
                ' value makes the row red and unselectable, and fails ValidateSelection.
                Try
                    NextStage = v.NextStage.TemplateName
                Catch ex As Exception
                End Try

                Dim drn As DataRow = mDT.NewRow
                drn.Item("ViolationID") = xNullFunctions.iNull(dr("ViolationID"), 0, True)
                drn.Item("ClientID") = xNullFunctions.iNull(dr("ClientID"), 0, True)
                drn.Item("GroupID") = xNullFunctions.iNull(dr("GroupID"), 0, True)
                drn.Item("colVNum") = xNullFunctions.sNull(dr("ViolationNumber"), 0, True)
                drn.Item("colStatus") = xNullFunctions.sNull(dr("StatusText"), 0, True)
                drn.Item("colCurStage") = xNullFunctions.sNull(dr("TemplateName"), 0, True)
                drn.Item("colNextStage") = NextStage
                mDT.Rows.Add(drn)

                Dim ClientID As Integer = xNullFunctions.iNull(dr("ClientID"), 0, True)
                Dim GroupID As Integer = xNullFunctions.iNull(dr("GroupID"), 0, True)
                ' Adds settings only for the first violation of each client/group pair, using that
                ' violation's KBItemID. For example, rows with pairs (1,5), (1,5) and (1,6)
                ' produce two NPSettings.
                If mNPSettings.Find(Function(c) c.ClientID = ClientID And c.GroupID = GroupID) Is Nothing Then
                    Dim ns As New NPSettings(ClientID, GroupID, v.KBItemID)
                    mNPSettings.Add(ns)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Raised on the UI thread; closing fStatus returns control to LoadForm past ShowDialog. The
    ''' table is bound even after an error, so any rows built before the failure still show.
    ''' </summary>
    Private Sub bwLoadForm_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadForm.RunWorkerCompleted
        fStatus.Close()
        If e.Error IsNot Nothing Then MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, Globals.gBrandName)
        gcMain.DataSource = mDT
    End Sub

    Private Function LoadForm(ByRef erMsg As String) As Boolean
        Try
            gcMain.DataSource = Nothing
            ' The worker starts before the modal dialog opens. Its completion event is handled on
            ' the UI thread only once ShowDialog pumps messages, so fStatus exists by the time it
            ' is closed.
            bwLoadForm.RunWorkerAsync()
            OpenStatus("Loading Violation details...")
            gcMain.SetProperties()
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Function ValidateSelection(ByRef erMsg As String) As Boolean
        Try
            ' Stops with a message when nothing is selected.
            If gvMain.SelectedRowsCount <= 0 Then
                erMsg = "You must select at least one Violation to proceed."
                Return False
            End If

            For i = 0 To gvMain.SelectedRowsCount - 1
                ' Negative handles are not data rows, so they are skipped.
                If gvMain.GetSelectedRows(i) >= 0 Then
                    ' A single selected row without a next stage rejects the whole selection.
                    If gvMain.GetDataRow(gvMain.GetSelectedRows(i))("colNextStage") = "" Then
                        erMsg = "Caliber was unable to load the next stage for one or more Violations (marked with red). Please verify the settings in your Notification Process."
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    Private Function AdvanceSelected(ByRef erMsg As String) As Boolean
        Try
            Dim groupCCIssue As Boolean = False
            Dim clientCCIssue As Boolean = False
            Dim pcIssue As Boolean = False
            Dim tAcct As Boolean = False
            Dim proceed As Boolean = True

            ' Validation runs before any violation is touched, so a bad selection advances
            ' nothing.
            If Not ValidateSelection(erMsg) Then Return False

            Dim lViolationIDs As New ArrayList
            If mFinishedViolations Is Nothing Then mFinishedViolations = New List(Of Violation)

            ' Builds the list of positive ViolationIDs from the selected data rows.
            For i = 0 To gvMain.SelectedRowsCount - 1
                If gvMain.GetSelectedRows(i) >= 0 Then
                    Dim drv As DataRow = gvMain.GetDataRow(gvMain.GetSelectedRows(i))
                    If xNullFunctions.iNull(drv("ViolationID"), 0, True) > 0 Then
                        lViolationIDs.Add(xNullFunctions.iNull(drv("ViolationID"), 0, True))
                    End If
                End If
            Next

            ' Each problem type sets its flag the first time it is found, so it is listed only
            ' once however many violations share it.
            Dim sMsg = "Problems detected while gathering settings: " & vbCrLf
            If mNPSettings IsNot Nothing Then
                For Each v In mViolations
                    If lViolationIDs.Contains(v.ViolationID) Then
                        Dim ns As NPSettings = mNPSettings.Find(Function(c) c.ClientID = v.ClientID And c.GroupID = v.GroupID)
                        If ns IsNot Nothing Then
                            If ns.ProblemCostCenters AndAlso ns.RequiresCostCenters Then
                                ' A client cost center of exactly -1 means the group cost center
                                ' must be positive; any other client value must itself be
                                ' positive. For example, client -1 with group 0 reports a group
                                ' issue, and client 0 reports a client issue.
                                If ns.ClientComplianceCostCenterID = -1 Then
                                    If ns.GroupComplianceCostCenterID <= 0 Then
                                        If Not groupCCIssue Then sMsg = sMsg & "There is a problem with the Group Compliance Cost Center." & vbCrLf
                                        groupCCIssue = True
                                    End If
                                Else
                                    If ns.ClientComplianceCostCenterID <= 0 Then
                                        If Not clientCCIssue Then sMsg = sMsg & "There is a problem with the Client Compliance Cost Center." & vbCrLf
                                        clientCCIssue = True
                                    End If
                                End If
                            End If
                            If ns.ProblemPostingCode Then
                                If Not pcIssue Then sMsg = sMsg & "There is a problem with the Client Posting Code." & vbCrLf
                                pcIssue = True
                            End If
                            If ns.ProblemTAcct Then
                                If Not tAcct Then sMsg = sMsg & "There is a problem with the Client Compliance Transaction Account." & vbCrLf
                                tAcct = True
                            End If
                        End If
                    End If
                Next
            End If

            ' Any issue asks the user to confirm; answering No leaves every violation unchanged
            ' and returns a cancellation message.
            If groupCCIssue Or clientCCIssue Or pcIssue Or tAcct Then
                sMsg = sMsg & vbCrLf & "If you choose to continue, it is possible fines will not be posted to all Violations due to setup issues. Do you wish to proceed?"
                If MessageBox.Show(sMsg, "Setup Errors Detected Setup Errors", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    proceed = False
                End If
            End If

            If proceed Then
                For Each v In mViolations
                    If lViolationIDs.Contains(v.ViolationID) Then
                        Dim ns As NPSettings = mNPSettings.Find(Function(c) c.ClientID = v.ClientID And c.GroupID = v.GroupID)
                        ' Skips violations advanced by an earlier click. If one advance throws
                        ' partway through, the ones already done stay recorded, and a retry
                        ' advances only the rest.
                        If proceed AndAlso Not mFinishedViolations.Contains(v) Then
                            ' Advances using today's date, the current time, and the posting code,
                            ' cost centers and transaction account from the matching client/group
                            ' settings.
                            v.AdvanceToNextStage(Date.Today, Date.Now, ns.ClientCompliancePostingCode, ns.ClientComplianceCostCenterID, ns.GroupComplianceCostCenterID, ns.ClientComplianceTransactionAccountID)
                            mFinishedViolations.Add(v)
                        End If
                    End If
                Next
            Else
                erMsg = "Process cancelled by user due to setup issues."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reuses the status form unless it is missing or disposed. ShowDialog blocks the caller until
    ''' the form is closed.
    ''' </summary>
    Private Sub OpenStatus(ByVal sMsg As String)
        If fStatus Is Nothing Then fStatus = New frmStatus(sMsg, True, False, False)
        If fStatus.IsDisposed Then fStatus = New frmStatus(sMsg, True, False, False)
        fStatus.ShowDialog()
    End Sub

    Private Sub EditStatus(ByVal sMsg As String)
        ' Requires fStatus to have been created by OpenStatus first.
        fStatus.SetMessage(sMsg)
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub frmMassAdvance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim erMsg As String = ""
        If Not LoadForm(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, Globals.gBrandName)
        End If
    End Sub

    ''' <summary>
    ''' Paints rows whose next stage is empty with a vertical Firebrick gradient.
    ''' </summary>
    Private Sub gvMain_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvMain.RowCellStyle
        Dim v As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.RowHandle >= 0 AndAlso v.GetRowCellDisplayText(e.RowHandle, v.Columns("colNextStage")) = "" Then
            e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
            ' If every colour channel of the text is below 125 (dark text), the red goes at the
            ' bottom end of the gradient and the original background stays at the top; otherwise
            ' the red goes at the top end.
            If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                e.Appearance.BackColor2 = Color.Firebrick
                e.Appearance.BackColor = e.Appearance.BackColor
            Else
                e.Appearance.BackColor2 = e.Appearance.BackColor
                e.Appearance.BackColor = Color.Firebrick
            End If
        End If

    End Sub

    Private Sub gvMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvMain.SelectionChanged
        Dim rowHandle As Integer = e.ControllerRow

        ' A row without a next stage has its selection undone as soon as it is selected, so the
        ' user cannot keep it selected.
        If rowHandle >= 0 AndAlso gvMain.IsRowSelected(rowHandle) AndAlso gvMain.GetRowCellDisplayText(rowHandle, gvMain.Columns("colNextStage")) = "" Then gvMain.InvertRowSelection(rowHandle)

    End Sub

    Private Sub btnAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvance.Click
        Dim erMsg As String = ""
        If Not AdvanceSelected(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, Globals.gBrandName)
        Else
            ' Setting DialogResult closes the modal form so the caller can read Finished. On
            ' failure the form stays open and the user can retry.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closes without setting DialogResult OK; any violations already advanced stay in
        ' Finished.
        Me.Close()
    End Sub

#End Region

End Class
