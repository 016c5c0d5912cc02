' Builds a tool that applies phone and email option changes across a chosen set of active clients
' by running the [SetPhoneEmailOptions] stored procedure once per client and option. The
' constructor fills the client and phone-type check lists. The process button turns the checked
' clients, the phone types, the ownership radio choice and the option check boxes into a list of
' EXEC statements in mArSQLs. A BackgroundWorker hands that list to Globals.DT.ExecuteMultiple
' while the form is disabled, then reports the outcome from the shared mFailed and mErMsg fields.
' The remaining handlers keep paired check boxes mutually exclusive and tie the "not primary"
' phone option to the coupons phone type.
Imports AlmeVo
Imports CaliberData
Imports SharedObjects

Public Class frmPhoneEmailTool
	Dim mbLoading As Boolean = False
	Private mArSQLs As ArrayList
	''' <summary>
	''' Written by bw_DoWork and read by bw_RunWorkerCompleted; mErMsg carries the text
	''' ExecuteMultiple returned on failure.
	''' </summary>
	Private mFailed As Boolean = False
    Private mErMsg As String = ""
	Private bw As System.ComponentModel.BackgroundWorker
	Private mForm As Form

    Sub New()
        'Load the form resources
		MyBase.New
		InitializeComponent()

		Me.Icon = SharedObjects.Globals.Favicon
		mForm = Me
		' Runs after InitializeComponent because it adds items to the check lists that creates.
		LoadData()

    End Sub

    ''' <summary>
    ''' Fills both check lists with ComboObj items, so the process step can read each checked item's
    ''' ID. If [LoadPhoneTypes] fails, its message is shown and the phone-type list stays empty.
    ''' </summary>
    Private Sub LoadData()
        For Each cl As Common_Objects.Client In Globals.gCore.Clients
            ' Inactive clients are never listed, so they can never be targeted by a reset.
            If cl.IsActive Then
                Dim cob As New ComboObj(cl.ClientID, cl.Name)
                clbClients.Items.Add(cob)
            End If
        Next

		Dim msg As String = ""
		Dim data As New DataSet
		If Not Globals.DT.SelectFill("EXEC [LoadPhoneTypes]", "PT", data, msg) Then
			MsgBox(msg, MsgBoxStyle.Information, gBrandName)
		Else
			With data.Tables("PT")
				For Each row As DataRow In .Rows
					Dim cob As New ComboObj(iNull(row("PhoneTypeID"), 0, True), sNull(row("PhoneType"), 0, True))
					clbPhoneTypes.Items.Add(cob)
				Next
			End With
		End If

	End Sub

    ''' <summary>
    ''' This box works as a button. Any change snaps it back to checked, and its Click handler does
    ''' the actual checking of every client.
    ''' </summary>
    Private Sub chkCheckAllClients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAllClients.CheckedChanged
        chkCheckAllClients.Checked = True
	End Sub

    ''' <summary>
    ''' The uncheck-all box is held unchecked the same way. Its Click handler clears every client.
    ''' </summary>
    Private Sub chkUncheckAllClients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllClients.CheckedChanged
        chkUncheckAllClients.Checked = False
	End Sub

    Private Sub chkChkAllMatrix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChkAllMatrix.CheckedChanged
        chkChkAllMatrix.Checked = True
    End Sub

    Private Sub chkUncheckMatrix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckMatrix.CheckedChanged
        chkUncheckMatrix.Checked = False
    End Sub

    Private Sub chkCheckAllClients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAllClients.Click
        For i As Int32 = 0 To clbClients.Items.Count - 1
            clbClients.SetItemChecked(i, True)
        Next
    End Sub
    Private Sub chkUncheckAllClients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAllClients.Click
        For i As Int32 = 0 To clbClients.Items.Count - 1
            clbClients.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub chkChkAllMatrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChkAllMatrix.Click
		For i As Int32 = 0 To clbPhoneTypes.Items.Count - 1
			clbPhoneTypes.SetItemChecked(i, True)
		Next
	End Sub

    Private Sub chkUncheckMatrix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckMatrix.Click
		For i As Int32 = 0 To clbPhoneTypes.Items.Count - 1
			clbPhoneTypes.SetItemChecked(i, False)
		Next
	End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Assigning a non-None DialogResult closes the form when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnProcess_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProcess.Click
        Try
            ' None keeps a modally shown form open while the background work runs.
            Me.DialogResult = DialogResult.None
            Dim arClients As New ArrayList
            Dim arReps As New ArrayList
            Dim sSQL As String = ""

            'Get Clients to do the reset on
            For Each cob As SharedObjects.ComboObj In clbClients.CheckedItems
                arClients.Add(cob.ID)
            Next
            'Exit process if no clients selected
            If arClients.Count = 0 Then
                MsgBox("You have not selected any clients to run this reset process for.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            'Get Owners Selection
            Dim iOwnership As Integer = 0
            If rdoAllContacts.Checked = True Then
                iOwnership = 0
            ElseIf rdoNonOwnersOnly.Checked = True Then
                iOwnership = 2
            ElseIf rdoOwnersOnly.Checked = True Then
                iOwnership = 1
            End If

            ' A new list is made on each run, so statements from an earlier run are never re-sent.
            mArSQLs = New ArrayList

            'Get Phone Setting
            If chkPhoneSetPrimary.Checked = True Or chkPhoneNotPrimary.Checked = True Then
                Dim iPhoneSet As Integer = 0
                ' If both phone boxes were somehow checked, this order makes "not primary" (1) win
                ' over "set primary" (0). The CheckedChanged handlers below normally prevent that
                ' state.
                If chkPhoneNotPrimary.Checked = True Then
                    iPhoneSet = 1
                ElseIf chkPhoneSetPrimary.Checked = True Then
                    iPhoneSet = 0
                End If

                'Get Phone Types
                For Each cob As SharedObjects.ComboObj In clbPhoneTypes.CheckedItems
                    'NOTE: The second ID is for the PhoneType or EmailType
                    For Each sid As Integer In arClients
                        ' Phone statements pass 0 as the second argument, the setting code as the
                        ' third and the phone type ID as the fourth. With 3 clients and 2 checked
                        ' phone types, this adds 3 × 2 = 6 statements. If no phone type is
                        ' checked, it adds none.
                        sSQL = "EXEC [SetPhoneEmailOptions] " & iNull(sid, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(iPhoneSet, 1, True) & ", " & iNull(cob.ID, 1, True) & ", " & iNull(iOwnership, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                        mArSQLs.Add(sSQL)
                    Next
                Next
            End If

            'Get Email Setting
            If chkEmailClearMailMatrix.Checked = True Or chkEmailClearPrimary.Checked = True Or chkEmailSetMM.Checked = True Or chkEmailSetPrimary.Checked = True Then
                'Email Addresses From MM
                If chkEmailClearMailMatrix.Checked = True Or chkEmailSetMM.Checked = True Then
                    Dim iEmailSet As Integer = 0
                    If chkEmailSetMM.Checked = True Then
                        ' Email codes are 4 to set from the mail matrix and 5 to clear it. Each
                        ' statement passes 1 as the second argument and 0 as the type.
                        iEmailSet = 4
                    ElseIf chkEmailClearMailMatrix.Checked = True Then
                        iEmailSet = 5
                    End If

                    For Each sid As Integer In arClients
                        ' One statement is added per client. So 3 clients with both an MM option
                        ' and a primary option checked add 3 + 3 = 6 email statements.
                        sSQL = "EXEC [SetPhoneEmailOptions] " & iNull(sid, 1, True) & ", " & iNull(1, 1, True) & ", " & iNull(iEmailSet, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(iOwnership, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                        mArSQLs.Add(sSQL)
                    Next
                End If
                'Email Types
                If chkEmailSetPrimary.Checked = True Or chkEmailClearPrimary.Checked = True Then
                    Dim iEmailSet As Integer = 0
                    If chkEmailClearPrimary.Checked = True Then
                        ' Codes 3 (clear primary) and 2 (set primary) share the same argument
                        ' layout as the MM statements above.
                        iEmailSet = 3
                    ElseIf chkEmailSetPrimary.Checked = True Then
                        iEmailSet = 2
                    End If

                    For Each sid As Integer In arClients
                        sSQL = "EXEC [SetPhoneEmailOptions] " & iNull(sid, 1, True) & ", " & iNull(1, 1, True) & ", " & iNull(iEmailSet, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(iOwnership, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                        mArSQLs.Add(sSQL)
                    Next
                End If
            End If

            ' A new worker is made on each click. Its handlers are attached before RunWorkerAsync
            ' so DoWork and completion both run.
            bw = New System.ComponentModel.BackgroundWorker
            AddHandler bw.DoWork, AddressOf bw_DoWork
            AddHandler bw.RunWorkerCompleted, AddressOf bw_RunWorkerCompleted
            bw.RunWorkerAsync()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Public Delegate Sub EnableForm(ByVal enable As Boolean)
    ''' <summary>
    ''' Called from the worker thread. It marshals to the UI thread with Invoke, which blocks until
    ''' Enabled is set, because controls may only be touched on the thread that created them.
    ''' </summary>
    Private Sub EnableForm_ThreadSafe(ByVal enable As Boolean)
        If Me.InvokeRequired Then
            Dim d As New EnableForm(AddressOf EnableForm_ThreadSafe)
            Me.Invoke(d, New Object() {enable})
            Return
        Else
            Me.Enabled = enable
        End If
    End Sub

    Public Delegate Sub GetForm(ByRef frm As Form)
    Private Sub GetForm_ThreadSafe(ByRef frm As Form)
        If Me.InvokeRequired Then
            Dim d As New GetForm(AddressOf GetForm_ThreadSafe)
            Me.Invoke(d, frm)
            frm = Me
            Return
        Else
            frm = Me
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. The form is disabled first so the option controls cannot
    ''' change while mArSQLs is being executed.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        EnableForm_ThreadSafe(False)

        ' The flags are reset on each run, so a previous failure does not leak into this result.
        mFailed = False
        mErMsg = ""
        If Not Globals.DT.ExecuteMultiple(mArSQLs, mErMsg) Then
            mFailed = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the flags set by bw_DoWork and re-enables the form before reporting. The handlers are
    ''' detached only on success.
    ''' </summary>
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        EnableForm_ThreadSafe(True)
        If mFailed Then
            MsgBox("Process failed: " & mErMsg, MsgBoxStyle.Information, gBrandName)
        Else
            MsgBox("This process has completed successfully.", MsgBoxStyle.Information, gBrandName)
			RemoveHandler bw.DoWork, AddressOf bw_DoWork
			RemoveHandler bw.RunWorkerCompleted, AddressOf bw_RunWorkerCompleted
        End If
    End Sub

    Private Sub frmMMResetTool_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the new state is stored. GetItemChecked therefore still returns the
    ''' old states, and e.NewValue holds the incoming one.
    ''' </summary>
    Private Sub clbMatrixTypes_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbPhoneTypes.ItemCheck
		Try
            ' Starts enabled, then disables if any other item named "coupons" (trimmed,
            ' case-insensitive) is already checked. Excluding e.Index leaves the changing item to
            ' the second loop.
            chkPhoneNotPrimary.Enabled = True
            For Each cob As ComboObj In clbPhoneTypes.Items
                If cob.Text.Trim.ToLower = "coupons" AndAlso clbPhoneTypes.GetItemChecked(clbPhoneTypes.Items.IndexOf(cob)) AndAlso clbPhoneTypes.Items.IndexOf(cob) <> e.Index Then
                    chkPhoneNotPrimary.Enabled = False
                End If
            Next
            For Each cob As ComboObj In clbPhoneTypes.Items
                If cob.Text.Trim.ToLower = "coupons" AndAlso e.Index = clbPhoneTypes.Items.IndexOf(cob) Then
                    ' A nonzero NewValue means the coupons item is becoming checked or
                    ' indeterminate. That clears and locks "not primary", while unchecking coupons
                    ' re-enables it.
                    If e.NewValue <> 0 Then
                        chkPhoneNotPrimary.Checked = False : chkPhoneNotPrimary.Enabled = False
                    Else
                        chkPhoneNotPrimary.Enabled = True
                    End If
                End If
            Next
        Catch ex As Exception
		End Try
	End Sub

    Private Sub chkPhoneSetPrimary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPhoneSetPrimary.CheckedChanged
        ' Keeps the two phone options mutually exclusive. Checking one clears the other, whose own
        ' handler then does nothing because this box is already checked.
        If chkPhoneSetPrimary.Checked AndAlso chkPhoneNotPrimary.Checked Then
            chkPhoneNotPrimary.Checked = False
        End If
    End Sub
    Private Sub chkPhoneNotPrimary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPhoneNotPrimary.CheckedChanged
        If chkPhoneNotPrimary.Checked AndAlso chkPhoneSetPrimary.Checked Then
            chkPhoneSetPrimary.Checked = False
        End If
    End Sub

    Private Sub chkEmailSetPrimary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailSetPrimary.CheckedChanged
        ' Set and clear primary for email cannot both be chosen, so only one email code is ever
        ' sent.
        If chkEmailSetPrimary.Checked AndAlso chkEmailClearPrimary.Checked Then
            chkEmailClearPrimary.Checked = False
        End If
    End Sub
    Private Sub chkEmailClearPrimary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailClearPrimary.CheckedChanged
        If chkEmailClearPrimary.Checked AndAlso chkEmailSetPrimary.Checked Then
            chkEmailSetPrimary.Checked = False
        End If
    End Sub
    Private Sub chkEmailSetMM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailSetMM.CheckedChanged
        ' The set and clear mail matrix options exclude each other in the same way, so only one of
        ' codes 4 and 5 is built.
        If chkEmailSetMM.Checked AndAlso chkEmailClearMailMatrix.Checked Then
            chkEmailClearMailMatrix.Checked = False
        End If
    End Sub
    Private Sub chkEmailClearMailMatrix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmailClearMailMatrix.CheckedChanged
        If chkEmailClearMailMatrix.Checked AndAlso chkEmailSetMM.Checked Then
            chkEmailSetMM.Checked = False
        End If
    End Sub
End Class
