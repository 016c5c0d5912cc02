' A dialog that creates or updates one accounting request against a unit account and, for reversal
' requests, posts the reversal itself. A caller constructs the form, optionally passing an AR
' transaction, then must call LoadForm before showing it, since the buttons and the fields read
' mCurRequest. A new request is submitted as Open and raises a "new request" alert. An existing
' request can change status, and a move from Open or InProgress to Completed or Rejected raises a
' "resolved" alert back to the originator. The AR transaction in mART is shared by submit and
' post-reversal, and is loaded from the database only when it was not supplied.
Partial Public Class frmUnitAccountingRequest

#Region " Windows Code "
#Region " Cariables"
    ''' <summary>
    ''' The request being shown and edited; LoadForm sets it, and every button handler reads or
    ''' saves it.
    ''' </summary>
    Private mCurRequest As AccountingRequest
    ''' <summary>
    ''' Set by LoadForm; when true, only Submit is offered and the status combo stays disabled.
    ''' </summary>
    Private mbNew As Boolean = False
    Private mIsReadOnly As Boolean
    Private mCanTakeAction As Boolean
    ''' <summary>
    ''' The AR transaction behind the request, either passed to the second constructor or filled
    ''' lazily by LoadARTransaction; it stays Nothing when no row is found.
    ''' </summary>
    Private mART As Common_Objects.ARTransaction
    ''' <summary>
    ''' Starts as True and is one of the conditions that decide whether LoadForm shows
    ''' btnPostReversal.
    ''' </summary>
    Private mAccountingPermissions As Boolean = True

#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' The order of items matters: LoadForm selects index 0 for a brand-new request, so
        ' Correction is the default type. DropDownList limits both combos to these entries.
        cboRequestTypes.Items.Clear()
        cboRequestTypes.DropDownStyle = ComboBoxStyle.DropDownList
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Correction, "Correction"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.NewEntry, "New Entry"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Refund, "Refund"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Reversal, "Reversal"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Review, "Review"))

        cmbStatus.Items.Clear()
        cmbStatus.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStatus.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountRequestStatuses.Open, "Open"))
        cmbStatus.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountRequestStatuses.RequestCompleted, "Completed"))
        cmbStatus.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountRequestStatuses.RequestRejected, "Rejected"))


    End Sub
    ''' <summary>
    ''' Same setup as the parameterless constructor, but it also keeps the given transaction so that
    ''' submit and LoadARTransaction skip the database lookup.
    ''' </summary>
    Public Sub New(ByVal oArt As Common_Objects.ARTransaction)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        cboRequestTypes.Items.Clear()
        cboRequestTypes.DropDownStyle = ComboBoxStyle.DropDownList
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Correction, "Correction"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.NewEntry, "New Entry"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Refund, "Refund"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Reversal, "Reversal"))
        cboRequestTypes.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountingRequestTypes.Review, "Review"))

        cmbStatus.Items.Clear()
        cmbStatus.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStatus.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountRequestStatuses.Open, "Open"))
        cmbStatus.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountRequestStatuses.RequestCompleted, "Completed"))
        cmbStatus.Items.Add(New SharedObjects.ComboObj(AlmeVo.Enums.AccountRequestStatuses.RequestRejected, "Rejected"))
        mART = oArt
    End Sub
#End Region

#Region " Load Forms "
    ''' <summary>
    ''' Must run before the form is shown. It sets button visibility from bIsNew and the request's
    ''' status, then copies the request into the controls. When ar is Nothing, a fresh
    ''' AccountingRequest goes only into mCurRequest and the caller's variable is left as it was.
    ''' </summary>
    Public Sub LoadForm(ByRef ar As AccountingRequest, ByVal bEditable As Boolean, ByVal bIsNew As Boolean, ByVal bTakeAction As Boolean)

        Me.mbNew = bIsNew
        mCurRequest = ar
        Me.mIsReadOnly = Not (bEditable)
        Me.mCanTakeAction = bTakeAction

        If Not Me.mbNew Then
            btnSubmit.Visible = False
            btnUpdate.Visible = True
            btnViewTransactionAccount.Visible = True
            ' The post-reversal button appears only for Reversal requests that are neither
            ' Completed nor Rejected. A Reversal request in Open or InProgress shows it.
            If mCurRequest.RequestType = AlmeVo.Enums.AccountingRequestTypes.Reversal AndAlso mAccountingPermissions AndAlso Not mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted And Not mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.RequestRejected Then
                btnPostReversal.Visible = True
            End If
            ' A Completed or Rejected request is final here: status, note and Update are locked,
            ' so SendResponseAlert's transition check cannot fire a second time from this form.
            If mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted Or mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.RequestRejected Then
                cmbStatus.Enabled = False
                btnUpdate.Visible = False
                txtNote.ReadOnly = True
            End If
        Else
            btnSubmit.Visible = True
            btnUpdate.Visible = False
            btnViewTransactionAccount.Visible = False
            btnPostReversal.Visible = False
            ' The status combo is disabled because submit always forces Open, whatever the combo
            ' would say.
            cmbStatus.Enabled = False
        End If

        ' A missing request is handled after the button setup, so the new-request layout is kept.
        ' It gets the first type and the current time, and the copy steps below are skipped.
        If mCurRequest Is Nothing Then
            mCurRequest = New AccountingRequest
            cboRequestTypes.SelectedIndex = 0
            dtpDate.Value = Now
            Exit Sub
        End If

        ' Each combo is matched by ID. If no item matches, the selection is left as it was.
        For Each currentItem As SharedObjects.ComboObj In cboRequestTypes.Items
            If currentItem.ID = mCurRequest.RequestType Then
                cboRequestTypes.SelectedItem = currentItem
                Exit For
            End If
        Next
        For Each currentItem As SharedObjects.ComboObj In cmbStatus.Items
            If currentItem.ID = mCurRequest.Status Then
                cmbStatus.SelectedItem = currentItem
                Exit For
            End If
        Next

        ' A request date at or before the value that dNull returns for Nothing is treated as unset
        ' and is replaced with the current time.
        If mCurRequest.RequestDate <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True) Then
            dtpDate.Value = Now
        Else
            dtpDate.Value = mCurRequest.RequestDate
        End If

        llClient.Text = mCurRequest.ClientName
        llUnit.Text = mCurRequest.UnitAddress
        llUnitAccount.Text = mCurRequest.UnitAccountNumber
        llPrimaryOwner.Text = mCurRequest.PrimaryOwner
        txtNote.Text = mCurRequest.RequestText
        dgMain.Rows.Clear()
        ' New Entry requests have no existing entry, so no grid row is built. For other types, the
        ' stored DGR values are preferred, and the AR transaction fields are the fallback.
        If mCurRequest.RequestType <> AlmeVo.Enums.AccountingRequestTypes.NewEntry Then
            If Not mCurRequest.DGR Is Nothing Then
                Dim dgr As New DataGridViewRow
                ' The row takes DGR elements 0, 1, 2 and 4 directly, and element 5 passed through
                ' FormatCurrency with a "$" symbol; element 3 is not shown.
                dgr.CreateCells(dgMain, mCurRequest.DGR(0), mCurRequest.DGR(1), mCurRequest.DGR(2), mCurRequest.DGR(4), Functions.FormatCurrency(mCurRequest.DGR(5), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                dgr.Tag = mCurRequest.DGR
                dgMain.Rows.Add(dgr)
            ElseIf mCurRequest.HasARTransaction Then
                Dim dgr As New DataGridViewRow
                dgr.CreateCells(dgMain, mCurRequest.ARTransPostingDate, mCurRequest.ARTransPostingCode, mCurRequest.ARTransDescription, mCurRequest.ARTransRefNumber, mCurRequest.ARTransAmount)
                dgr.Tag = mCurRequest.DGR
                dgMain.Rows.Add(dgr)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills mART from the LoadARTransactionDetail procedure, but only when a request exists and
    ''' mART is still empty. It returns False with erMsg set when the query fails or throws. It
    ''' returns True with mART still Nothing when no row comes back, so callers must test mART
    ''' themselves.
    ''' </summary>
    Private Function LoadARTransaction(ByRef erMsg As String) As Boolean
        Try
            If Not mCurRequest Is Nothing AndAlso mART Is Nothing Then
                Dim oDS As New DataSet
                Dim sSQL As String = "EXEC LoadARTransactionDetail " & AlmeVo.xNullFunctions.iNull(mCurRequest.ARTransactionID, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "DET", oDS, erMsg) Then Return False
                ' Only the first row is used; the loop exits after building one ARTransaction.
                For Each dr As DataRow In oDS.Tables("DET").Rows
                    mART = New Common_Objects.ARTransaction(dr, 1)
                    Exit For
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region

    Private Sub frmUnitAccountingRequest_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Clears the grid selection each time the form is activated, so the single row is not
        ' shown as selected.
        Me.dgMain.ClearSelection()

    End Sub

    ''' <summary>
    ''' Save runs before the alert is built so that AccountingRequestID exists for the alert's SourceID. If the save
    ''' fails, nothing else happens.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' The controls are copied into the request, and Status is forced to Open whatever the
        ' combo shows. The cast on the next lines needs a selected type, which LoadForm supplies
        ' for new requests.
        mCurRequest.RequestDate = dtpDate.Value
        mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.Open
        mCurRequest.RequestText = txtNote.Text
        mCurRequest.RequestType = CType(cboRequestTypes.SelectedItem, SharedObjects.ComboObj).ID()

        Dim erStr As String = ""
        'no transaction to align it to, see if we have one
        If mCurRequest.HasARTransaction AndAlso mART Is Nothing AndAlso Not LoadARTransaction(erStr) Then
            MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        If Not mCurRequest.Save(erStr) Then
            MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        Dim bReversal As Boolean = False
        Dim eType As AlmeVo.Enums.AccountingRequestTypes
        Dim al As New Alerts.Alert
        al.AlertDate = Date.Now
        Dim s As String = "A "
        ' Only Correction, Refund and Reversal set eType and bReversal; New Entry and Review raise
        ' an alert but never create the response link further down.
        Select Case mCurRequest.RequestType
            Case AlmeVo.Enums.AccountingRequestTypes.Correction
                al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewCorrectionRequest
                s &= " correction request "
                eType = AlmeVo.Enums.AccountingRequestTypes.Correction
                bReversal = True
            Case AlmeVo.Enums.AccountingRequestTypes.NewEntry
                al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewNewEntryRequest
                s &= " new entry request "
            Case AlmeVo.Enums.AccountingRequestTypes.Refund
                al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewRefundApprovalNeeded
                s &= " refund request "
                eType = AlmeVo.Enums.AccountingRequestTypes.Refund
                bReversal = True
            Case AlmeVo.Enums.AccountingRequestTypes.Reversal
                al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewReversalRequest
                s &= " reversal request "
                eType = AlmeVo.Enums.AccountingRequestTypes.Reversal
                bReversal = True
            Case AlmeVo.Enums.AccountingRequestTypes.Review
                al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewReviewRequest
                s &= " review request "
        End Select

        ' The same three parameters (ClientID, GroupID, UnitAccountID) are attached here and in
        ' SendResponseAlert.
        If al.AlertParameters Is Nothing Then al.AlertParameters = New ArrayList
        Dim alp As New Alerts.AlertExecuteParameter("ClientID", mCurRequest.ClientID)
        al.AlertParameters.Add(alp)

        alp = New Alerts.AlertExecuteParameter("GroupID", mCurRequest.GroupID)
        al.AlertParameters.Add(alp)

        alp = New Alerts.AlertExecuteParameter("UnitAccountID", mCurRequest.UnitAccountID)
        al.AlertParameters.Add(alp)

        ' The amount is attached only when a transaction is available; otherwise the alert keeps
        ' its default amount.
        If Not mART Is Nothing Then al.Amount = mART.Amount
        s &= " has been submitted for client " & mCurRequest.ClientName & " unit account " & mCurRequest.UnitAccountNumber & "."
        al.AlertText = s
        al.SourceID = mCurRequest.AccountingRequestID
        al.SourceType = AlmeVo.Enums.AlertSourceTypes.AccountRequest
        Globals.AlertEngine.ProcessAlert(al, False)

        ' Example: a Refund request with ARTransactionID 57 calls CreateResponseLink(57, current
        ' user's RefID, Refund). A Review request, or any request with ID 0, skips it.
        If mCurRequest.ARTransactionID > 0 Then
            If bReversal = True Then
                CreateResponseLink(mCurRequest.ARTransactionID, SharedObjects.Globals.gUsr.RefID, eType)
            End If
        End If

        ' Setting DialogResult on a modal form hides it, so no explicit Close is needed here.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Passes the transaction, the employee and the request type as three integer input parameters
    ''' to CreateRefundReversalNotificationLink. Failures only show a message box, because the
    ''' request and alert are already saved and the caller does not look at any result.
    ''' </summary>
    Private Sub CreateResponseLink(ByVal iARTransactionID As Integer, ByVal iEmployeeID As Integer, ByVal eType As AlmeVo.Enums.AccountingRequestTypes)
        Try
            Dim erStr As String = ""
            Dim sp As New ArrayList
            sp.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iARTransactionID, "@ARTransactionID", ParameterDirection.Input, 0))
            sp.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iEmployeeID, "@EmployeeID", ParameterDirection.Input, 0))
            sp.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(eType, 0, True), "@Type", ParameterDirection.Input, 0))
            Dim psParams As OleDb.OleDbParameter() = sp.ToArray(GetType(OleDb.OleDbParameter))
            If Not Globals.DT.ExecuteSP("[CreateRefundReversalNotificationLink]", psParams, erStr) Then
                MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdate.Click

        ' The old status is captured before the request is overwritten, so SendResponseAlert can
        ' see the transition. If no status is selected, the status stays unchanged.
        Dim currentstat = mCurRequest.Status
        Dim newstat = currentstat
        If cmbStatus.SelectedItem IsNot Nothing Then newstat = CType(cmbStatus.SelectedItem, SharedObjects.ComboObj).ID()

        mCurRequest.RequestDate = dtpDate.Value
        mCurRequest.Status = newstat
        mCurRequest.RequestText = txtNote.Text
        mCurRequest.RequestType = CType(cboRequestTypes.SelectedItem, SharedObjects.ComboObj).ID()


        Dim erStr As String = ""
        ' The alert follows only a successful save; on failure the form stays open with the user's
        ' edits.
        If Not mCurRequest.Save(erStr) Then
            MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        SendResponseAlert(currentstat, newstat)

        DialogResult = DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' Sends a resolved alert only when the status moves from Open or InProgress to Completed or
    ''' Rejected. For example, Open to Completed sends "accepted" text, while Completed to Rejected,
    ''' or Open to Open, sends nothing.
    ''' </summary>
    Private Sub SendResponseAlert(ByVal curStat As AlmeVo.Enums.AccountRequestStatuses, ByVal newStat As AlmeVo.Enums.AccountRequestStatuses)
        If (newStat = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted Or newStat = AlmeVo.Enums.AccountRequestStatuses.RequestRejected) And (curStat = AlmeVo.Enums.AccountRequestStatuses.Open Or curStat = AlmeVo.Enums.AccountRequestStatuses.InProgress) Then
            Dim al As New Alerts.Alert
            al.AlertDate = Date.Now
            ' This is a placeholder; each Case below replaces it, so it stays only for a request
            ' type that no Case matches.
            al.AlertEventType = AlmeVo.Enums.AlertEventTypes.RequestResolved
            Dim s As String = ""

            Select Case mCurRequest.RequestType
                Case AlmeVo.Enums.AccountingRequestTypes.Correction
                    al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewCorrectionRequest_Resolved
                    s &= "The correction request "
                Case AlmeVo.Enums.AccountingRequestTypes.NewEntry
                    al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewNewEntryRequest_Resolved
                    s &= "The new entry request "
                Case AlmeVo.Enums.AccountingRequestTypes.Refund
                    al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewRefundRequest_Resolved
                    s &= "The refund request "
                Case AlmeVo.Enums.AccountingRequestTypes.Reversal
                    al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewReversalRequest_Resolved
                    s &= "The reversal request "
                Case AlmeVo.Enums.AccountingRequestTypes.Review
                    al.AlertEventType = AlmeVo.Enums.AlertEventTypes.NewReviewRequest_Resolved
                    s &= "The review request "
            End Select

            If al.AlertParameters Is Nothing Then al.AlertParameters = New ArrayList
            Dim alp As New Alerts.AlertExecuteParameter("ClientID", mCurRequest.ClientID)
            al.AlertParameters.Add(alp)
            alp = New Alerts.AlertExecuteParameter("GroupID", mCurRequest.GroupID)
            al.AlertParameters.Add(alp)

            alp = New Alerts.AlertExecuteParameter("UnitAccountID", mCurRequest.UnitAccountID)
            al.AlertParameters.Add(alp)
            ' IIf chooses the wording: Completed gives "accepted", and every other status that
            ' gets this far (only Rejected) gives "rejected".
            s &= " has been " & IIf(newStat = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted, " accepted ", " rejected ") & " for client " & mCurRequest.ClientName & " unit account " & mCurRequest.UnitAccountNumber & "."
            al.AlertText = s
            al.RequestType = mCurRequest.RequestType
            al.SourceID = mCurRequest.AccountingRequestID
            al.ARTransactionID = mCurRequest.ARTransactionID
            al.SourceType = AlmeVo.Enums.AlertSourceTypes.AccountRequestResponse
            ' RespondID carries the request's OriginatorID, and SourceType AccountRequestResponse
            ' separates this alert from the submission alert.
            al.RespondID = mCurRequest.OriginatorID
            Globals.AlertEngine.ProcessAlert(al, False)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub llClient_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llClient.LinkClicked
        Dim sr As New frmSearchResults
        sr.OpenClientDashboard(mCurRequest.ClientID)
    End Sub
    ''' <summary>
    ''' The unit, unit-account and primary-owner links all open the same account dashboard from
    ''' GroupID and UnitID; only the client link uses ClientID.
    ''' </summary>
    Private Sub llUnit_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llUnit.LinkClicked
        Dim sr As New frmSearchResults
        sr.OpenAccountDashboard(mCurRequest.GroupID, mCurRequest.UnitID)
    End Sub
    Private Sub llUnitAccount_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llUnitAccount.LinkClicked
        Dim sr As New frmSearchResults
        sr.OpenAccountDashboard(mCurRequest.GroupID, mCurRequest.UnitID)
    End Sub
    Private Sub llPrimaryOwner_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llPrimaryOwner.LinkClicked
        Dim sr As New frmSearchResults
        sr.OpenAccountDashboard(mCurRequest.GroupID, mCurRequest.UnitID)
    End Sub

    Private Sub btnViewTransactionAccount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewTransactionAccount.Click
        Dim sr As New frmSearchResults
        sr.OpenTransactionAccount(mCurRequest)
    End Sub

    ''' <summary>
    ''' Posts the reversal for a Reversal request and marks the request Completed. curStat is taken
    ''' before any change so that the alert sees the Open-to-Completed move.
    ''' </summary>
    Private Sub btnPostReversal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPostReversal.Click
        Dim erStr As String = ""
        'load transaction
        Dim curStat = mCurRequest.Status
        Dim newstat = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted
        If Not LoadARTransaction(erStr) Then
            MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' A True result from LoadARTransaction still leaves mART empty when no row was found, so
        ' this separate check is needed.
        If mART Is Nothing Then
            MsgBox("The transaction could not be found.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' A transaction that is already reversed only has its request closed as Completed and
        ' saved. No resolved alert is sent on this path.
        If mART.Reversed = True Then
            MsgBox("This transaction has already been reversed.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

            mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted

            If Not mCurRequest.Save(erStr) Then
                MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            DialogResult = DialogResult.OK

            Me.Close()

            Exit Sub
        End If
        Using frm As New SharedObjects.frmSelDateAndReasonValidated(True, mART.PostingDate, mART.ClientID, mART.Amount, mART.Description, mART.PostingDate)

            If frm.ShowDialog = DialogResult.OK Then

                Dim sReversalReason = ""
                sReversalReason = frm.ReversalReason

                ' The check uses midnight of the posting day, so any time on that day is accepted.
                ' A 9:00 selection on the day of a 14:30 posting passes, and any earlier day is
                ' refused.
                If frm.SelectedDate < New Date(mART.PostingDate.Year, mART.PostingDate.Month, mART.PostingDate.Day, 0, 0, 0) Then
                    MsgBox("You cannot select a reversal date prior to the original posting date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    ' Posting goes ahead only when the AR period is open, or when
                    ' ClosedPeriodMsgBox returns True for the current user; otherwise it is
                    ' cancelled.
                    Exit Sub
                ElseIf Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mART.ClientID, AlmeVo.Enums.ClosingTypes.ARClosing, frm.SelectedDate) AndAlso Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                    MsgBox("Transaction was canceled.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Else
                    Dim bCreditInterest As Boolean = False
                    ' Interest is credited only when the transaction has had interest applied and
                    ' the user answers Yes.
                    If mART.InterestHasBeenApplied Then
                        If MsgBox("Interest fees have been charged to this Transaction, do you wish to credit those fees?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                            bCreditInterest = True
                        End If
                    End If
                    ' ShowReversal is copied from the dialog before ReverseEntry runs, so the
                    ' posted reversal takes the user's choice.
                    mART.ShowReversal = frm.ShowReversal
                    If mART.ReverseEntry(Globals.DT, frm.SelectedDate, bCreditInterest, sReversalReason, erStr, False, False) Then
                        'update request status
                        mCurRequest.Status = AlmeVo.Enums.AccountRequestStatuses.RequestCompleted
                        If Not mCurRequest.Save(erStr) Then
                            MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                        ' The resolved alert is sent only after the reversal has posted and the request is saved.
                        SendResponseAlert(curStat, newstat)
                        MsgBox("The transaction has been reversed.")
                        DialogResult = DialogResult.OK
                        Me.Close()
                    Else
                        ' When ReverseEntry fails, its error message is shown and the request
                        ' status is left unchanged.
                        MsgBox(erStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Paints the gradient background over the whole client area on every repaint.
    ''' DebuggerStepThrough keeps the debugger from stepping into this handler.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub frmUnitAccountingRequest_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmUnitAccountingRequest_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
#End Region


End Class
