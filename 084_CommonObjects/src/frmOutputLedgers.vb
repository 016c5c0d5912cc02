' Collects the options for a client ledger report in a modal dialog; the caller reads the
' read-only properties once the dialog returns OK. The constructor fills the name and code combos
' with the user's assigned clients. Picking a client in either combo selects the matching item in
' the other, then reloads that client's unit accounts into the From/To combos and
' mARUnitAccountSelections, and its transaction accounts into clbTaccts. Check boxes and radio
' buttons enable or disable their dependent controls. Every handler and helper times itself with a
' Stopwatch, reports to MethodTimeLogger, and logs any exception before rethrowing it.
#Region " Imports "

Imports ControlsLib
Imports AlmeVo
Imports LoggingService

#End Region

''' <summary>
''' Form for the selection of Client Ledger Parameters
''' </summary>
Public Class frmOutputLedgers

#Region " Incoming Data "

    ''' <summary>
    ''' Holds the "Clients" table from the constructor and the "UnitAccounts" table, which is
    ''' replaced on each client change; transaction accounts use their own local DataSet instead.
    ''' </summary>
    Private mDS As DataSet
    Private bLoading As Boolean = False
    ''' <summary>
    ''' One ComboObj for each unit account of the selected client; the same instances are shown in
    ''' the From/To combos. LoadUnitAccounts rebuilds this list on each client change, and the
    ''' selection dialog replaces it when closed with OK.
    ''' </summary>
    Private mARUnitAccountSelections As New ArrayList

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        Dim sErrorMessage As String = ""
        Dim sSQL As String = ""
        mDS = New DataSet

        ' The current user's RefID, passed through iNull, is appended to the EXEC text, so the
        ' stored procedure returns only the clients assigned to that user.
        sSQL = "EXEC [LoadAllAssignedClients] " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
        ' If the load fails, the message is shown and both client combos stay empty; the form
        ' still opens.
        If Not Globals.DT.SelectFill(sSQL, "Clients", mDS, sErrorMessage) Then
            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            bLoading = True
            For Each r As DataRow In mDS.Tables("Clients").Rows
                ' Each row yields two separate ComboObj that share ClientID, one for each combo.
                ' The two SelectedIndexChanged handlers rely on this shared ID to find the
                ' matching entry in the other combo.
                Dim CO As SharedObjects.ComboObj = New SharedObjects.ComboObj(xNullFunctions.iNull(r("ClientID"), 0, True), xNullFunctions.sNull(r("ClientName"), 0, True))
                cmbClientName.Items.Add(CO)
                CO = New SharedObjects.ComboObj(xNullFunctions.iNull(r("ClientID"), 0, True), xNullFunctions.sNull(r("ClientCode"), 0, True))
                cmbClientCode.Items.Add(CO)
            Next
        End If

        ' The date pickers start disabled and are enabled only by rdoAllHistory_CheckedChanged
        ' when the range option becomes checked.
        dtpFrom.Enabled = False
        dtpTo.Enabled = False
        bLoading = False
    End Sub

    'Public Props
    Public ReadOnly Property ClientID As Integer
        Get
            ' Returns 0 when no client is selected, so callers can tell there is no selection.
            If cmbClientName.SelectedItem IsNot Nothing Then
                Return CType(cmbClientName.SelectedItem, SharedObjects.ComboObj).ID
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property HasActivity As Boolean
        Get
            Return chkHasActivity.Checked
        End Get
    End Property

    Public ReadOnly Property ClientName As String
        Get
            If cmbClientName.SelectedItem IsNot Nothing Then
                Return CType(cmbClientName.SelectedItem, SharedObjects.ComboObj).Text
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property IncludeCurrent As Boolean
        Get
            Return chkCurrent.Checked
        End Get
    End Property

    Public ReadOnly Property IncludePrior As Boolean
        Get
            Return chkPrior.Checked
        End Get
    End Property

    Public ReadOnly Property BeginDateRange() As Date
        Get
            ' With all history chosen, fixed outer bounds are returned and the pickers are
            ' ignored.
            If rdoAllHistory.Checked Then
                Return New Date(1900, 1, 1)
            Else
                ' Rebuilds the date with a zero time, so the range starts at midnight of the
                ' chosen From day whatever time the picker carries.
                Return New Date(dtpFrom.Value.Year, dtpFrom.Value.Month, dtpFrom.Value.Day, 0, 0, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property EndDateRange() As Date
        Get
            If rdoAllHistory.Checked Then
                Return New Date(2100, 1, 1)
            Else
                ' Sets the time to 23:59:59 so that entries made during the chosen To day fall
                ' inside the range.
                Return New Date(dtpTo.Value.Year, dtpTo.Value.Month, dtpTo.Value.Day, 23, 59, 59)
            End If
        End Get
    End Property

    Public ReadOnly Property BeginAccountNumber As String
        Get
            If cmbAccountFrom.SelectedItem IsNot Nothing Then
                ' Strips the "*" that LoadUnitAccounts appends to non-current accounts, so "1001*"
                ' comes back as "1001". Returns an empty string when no account is selected.
                Return CType(cmbAccountFrom.SelectedItem, SharedObjects.ComboObj).Text.TrimEnd("*"c)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property EndingAccountNumber As String
        Get
            If cmbAccountTo.SelectedItem IsNot Nothing Then
                ' Same trimming as BeginAccountNumber. Together the two properties give the
                ' From/To range, which applies when chkSpecify is unchecked.
                Return CType(cmbAccountTo.SelectedItem, SharedObjects.ComboObj).Text.TrimEnd("*"c)
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedTAccts As ArrayList
        Get
            Dim myAL As New ArrayList
            ' Collects the IDs of the checked transaction accounts in list order. The result is
            ' empty when nothing is checked or no client has been loaded.
            For Each c As SharedObjects.ComboObj In clbTaccts.CheckedItems
                myAL.Add(c.ID)
            Next
            Return myAL
        End Get
    End Property

    Public ReadOnly Property SelectedUnitAccounts As ArrayList
        Get
            ' Nothing means "use the From/To range". An empty list means the user specified
            ' accounts but none were flagged, so callers must handle the two cases differently.
            If Not chkSpecify.Checked Then
                Return Nothing
            Else
                Dim myAL As New ArrayList
                For Each c As SharedObjects.ComboObj In mARUnitAccountSelections
                    ' Only entries whose Tag reads as True through bNull are returned. The text is
                    ' returned as displayed, so a non-current account keeps its trailing "*" here.
                    If xNullFunctions.bNull(c.Tag, 0, True) Then
                        myAL.Add(c.Text)
                    End If
                Next
                Return myAL
            End If
        End Get
    End Property

    Public ReadOnly Property AllPrior As Boolean
        Get
            Return rdoPriorAll.Checked
        End Get
    End Property

    Public ReadOnly Property AllCurrent As Boolean
        Get
            ' Reads the radio button even while chkCurrent is unchecked and the radio is disabled,
            ' so callers should test IncludeCurrent first.
            Return rdoAllOwners.Checked
        End Get
    End Property

    Public ReadOnly Property CombineTAccts As Boolean
        Get
            Return chkCombine.Checked
        End Get
    End Property

    Public ReadOnly Property IncludePosting As Boolean
        Get
            Return chkIncludePostingCode.Checked
        End Get
    End Property

#End Region

#Region " Event Handlers "

    Private Sub frmOutputLedgers_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' Repaints the gradient over the full client area on each paint. This also covers the
            ' extra height added in the Load handler.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub frmOutputLedgers_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' The skin name is compared as an exact, case-sensitive string; any other skin keeps
            ' the designer layout.
            If Me.LookAndFeel.ActiveSkinName = "melribexskin" Then
                ' Under the melribexskin skin the transaction account list grows by a quarter of
                ' its height. Every control below it moves down by the same amount and the form
                ' grows to match. For example, a height of 89 gives 111.25 - 89 = 22.25, which is
                ' stored in an Integer as 22. A new control placed below clbTaccts must be added
                ' to this list or it will overlap. The bottom buttons are anchored Bottom|Right,
                ' so they follow the taller form by themselves.
                Dim diff As Integer = clbTaccts.Height * 1.25R - clbTaccts.Height
                With clbTaccts
                    .Height = .Height + diff
                End With
                With Panel1
                    .Top = .Top + diff
                End With
                With Panel2
                    .Top = .Top + diff
                End With
                With chkHasActivity
                    .Top = .Top + diff
                End With
                With rdoAllHistory
                    .Top = .Top + diff
                End With
                With rdoHistoryRange
                    .Top = .Top + diff
                End With
                With Label2
                    .Top = .Top + diff
                End With
                With dtpFrom
                    .Top = .Top + diff
                End With
                With Label1
                    .Top = .Top + diff
                End With
                With dtpTo
                    .Top = .Top + diff
                End With
                With chkCombine
                    .Top = .Top + diff
                End With
                With chkIncludePostingCode
                    .Top = .Top + diff
                End With
                With Me
                    .Height = .Height + diff
                End With
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub chkCurrent_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkCurrent.CheckedChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' The two current-owner choices are usable only while current owners are included.
            ' AllCurrent still reports the radio state when they are disabled.
            If chkCurrent.Checked Then
                rdoCurrentBalances.Enabled = True
                rdoAllOwners.Enabled = True
            Else
                rdoCurrentBalances.Enabled = False
                rdoAllOwners.Enabled = False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub chkPrior_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPrior.CheckedChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' Mirrors chkCurrent_CheckedChanged for the prior-owner radio pair. AllPrior reads
            ' rdoPriorAll whatever its enabled state.
            If chkPrior.Checked Then
                rdoPriorAll.Enabled = True
                rdoPriorBalances.Enabled = True
            Else
                rdoPriorAll.Enabled = False
                rdoPriorBalances.Enabled = False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    ''' <summary>
    ''' Both radios are wired here, so one switch raises the event twice, once for the radio being
    ''' cleared and once for the one being set. Both calls reach the same final state, because the
    ''' checks read the current state, not the sender.
    ''' </summary>
    Private Sub rdoAllHistory_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdoAllHistory.CheckedChanged, rdoHistoryRange.CheckedChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            If rdoAllHistory.Checked Then
                dtpFrom.Enabled = False
                dtpTo.Enabled = False
            ElseIf rdoHistoryRange.Checked Then
                dtpFrom.Enabled = True
                dtpTo.Enabled = True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub btnFinish_Click(sender As Object, e As System.EventArgs) Handles btnFinish.Click
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' Setting DialogResult closes the modal form. Property values are read by the caller
            ' after ShowDialog returns, so the controls must remain alive until then.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' Closing with Cancel tells the caller to ignore the properties.
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub cmbClientCode_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbClientCode.SelectedIndexChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' SelectedItem is Nothing after the name handler sets this combo's index to -1. Only
            ' the account combos are cleared; clbTaccts and mARUnitAccountSelections keep the
            ' previous client's entries.
            If cmbClientCode.SelectedItem Is Nothing Then
                cmbClientName.SelectedIndex = -1
                cmbAccountFrom.Items.Clear()
                cmbAccountTo.Items.Clear()
            Else
                For Each c As SharedObjects.ComboObj In cmbClientName.Items
                    ' Assigning SelectedItem raises cmbClientName_SelectedIndexChanged when the
                    ' name differs. That handler loads the transaction accounts and then sets this
                    ' combo to the item already selected, which raises no further event.
                    If c.ID = xNullFunctions.iNull(CType(cmbClientCode.SelectedItem, SharedObjects.ComboObj).ID, 0, True) Then cmbClientName.SelectedItem = c
                Next

                ' Also runs through the name handler when the name changed, so unit accounts can
                ' load twice for one pick from this combo.
                LoadUnitAccounts()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub cmbClientName_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbClientName.SelectedIndexChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            If cmbClientName.SelectedItem Is Nothing Then
                ' Clearing the code combo here raises cmbClientCode_SelectedIndexChanged, which
                ' takes its own Nothing branch.
                cmbClientCode.SelectedIndex = -1
                cmbAccountFrom.Items.Clear()
                cmbAccountTo.Items.Clear()
            Else
                For Each c As SharedObjects.ComboObj In cmbClientCode.Items
                    ' Matches by ClientID, because the two combos hold different ComboObj
                    ' instances for the same client.
                    If c.ID = xNullFunctions.iNull(CType(cmbClientName.SelectedItem, SharedObjects.ComboObj).ID, 0, True) Then cmbClientCode.SelectedItem = c
                Next

                LoadUnitAccounts()
                ' Transaction accounts load only from this handler; a pick in the code combo
                ' reaches this line through the event chain.
                LoadTransactionAccounts()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub Label8_Click(sender As Object, e As System.EventArgs) Handles Label8.Click
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub chkCombine_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCombine.CheckedChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' Combining checks every transaction account and locks the list, so SelectedTAccts
            ' then returns every loaded ID. Unchecking unlocks the list but leaves every item
            ' checked.
            If chkCombine.Checked Then
                For iCC As Integer = 0 To clbTaccts.Items.Count - 1
                    clbTaccts.SetItemChecked(iCC, True)
                Next
                clbTaccts.Enabled = False
            Else
                clbTaccts.Enabled = True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub chkSpecify_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSpecify.CheckedChanged
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            ' Switches between the two ways of choosing unit accounts: the From/To combos or the
            ' explicit list edited through btnSelectAccounts.
            btnSelectAccounts.Enabled = chkSpecify.Checked
            cmbAccountFrom.Enabled = Not chkSpecify.Checked
            cmbAccountTo.Enabled = Not chkSpecify.Checked
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub btnSelectAccounts_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectAccounts.Click
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", New Object() {sender, e}, False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            Dim frmTest As SharedObjects.frmSelectUnitAccount

            ' A client is required, because mARUnitAccountSelections is empty until
            ' LoadUnitAccounts has run for one.
            If cmbClientName.SelectedItem Is Nothing Then
                MsgBox("You must first select a client in order to make unit account selections.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Else
                ' The current selection list is passed in. It is replaced only when the dialog
                ' returns OK; Cancel keeps the earlier selections.
                frmTest = New SharedObjects.frmSelectUnitAccount(mARUnitAccountSelections)
                If frmTest.ShowDialog = Windows.Forms.DialogResult.OK Then
                    mARUnitAccountSelections = frmTest.SelectedUnitAccounts
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

#End Region

#Region " Private Helper Functions "

    Private Sub LoadUnitAccounts()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""
            Dim sErrorMessage As String = ""
            Dim CO As SharedObjects.ComboObj

            ' Requires cmbClientName.SelectedItem to be set. If the code handler finds no name
            ' entry with the same ClientID, this cast fails, and the exception is logged and
            ' rethrown.
            sSQL = "EXEC [LoadAllUnitAccountsShort] " & xNullFunctions.iNull(CType(cmbClientName.SelectedItem, SharedObjects.ComboObj).ID, 0, True)
            sErrorMessage = ""

            'Add Selections to report param dropdowns
            mARUnitAccountSelections = New ArrayList
            ' A client change discards earlier unit account selections and the From/To choices.
            cmbAccountFrom.Items.Clear()
            cmbAccountTo.Items.Clear()

            ' The previous client's table is dropped so SelectFill can create "UnitAccounts" again
            ' under the same name in the shared mDS.
            If mDS.Tables.Contains("UnitAccounts") Then mDS.Tables.Remove("UnitAccounts")
            If Not Globals.DT.SelectFill(sSQL, "UnitAccounts", mDS, sErrorMessage) Then
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                For Each r As DataRow In mDS.Tables("UnitAccounts").Rows
                    ' The display text is the account number, plus "*" when IsCurrent is false;
                    ' "1001" stays "1001" when current and becomes "1001*" otherwise. The same
                    ' ComboObj instance goes into all three collections.
                    CO = New SharedObjects.ComboObj(xNullFunctions.iNull(r("UnitAccountID"), 0, True), xNullFunctions.sNull(r("AccountNumber"), 0, True) & IIf(xNullFunctions.bNull(r("IsCurrent"), 0, True) = True, "", "*"), True)

                    cmbAccountFrom.Items.Add(CO)
                    cmbAccountTo.Items.Add(CO)
                    mARUnitAccountSelections.Add(CO)

                Next

                ' Defaults the range to the first and last accounts, in the order the procedure
                ' returns them, so every account is covered. With no rows both combos stay empty
                ' and the range properties return "".
                If cmbAccountFrom.Items.Count > 0 Then
                    cmbAccountFrom.SelectedIndex = 0
                    cmbAccountTo.SelectedIndex = cmbAccountTo.Items.Count - 1
                End If

            End If


        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

    Private Sub LoadTransactionAccounts()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Output Owner Ledgers", False)
        Dim t As New Stopwatch
        t = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""
            Dim sErrorMessage As String = ""
            Dim CO As SharedObjects.ComboObj

            sSQL = "EXEC [LoadClientTransactionAccounts] " & xNullFunctions.iNull(CType(cmbClientName.SelectedItem, SharedObjects.ComboObj).ID, 0, True)
            sErrorMessage = ""

            ' The list is cleared before the query, so a failed load leaves it empty rather than
            ' showing the previous client's accounts.
            clbTaccts.Items.Clear()

            Dim tDS As New DataSet
            Dim drs As DataRow()

            ' Uses a local DataSet, so the table from the previous call never has to be removed.
            If Not Globals.DT.SelectFill(sSQL, "TAccts", tDS, sErrorMessage) Then
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                ' The empty filter keeps every row; default accounts sort first, then the rest by
                ' name.
                drs = tDS.Tables("TAccts").Select("", "IsDefault DESC, TAcctName ASC")
                Dim Dr As DataRow
                For Each Dr In drs
                    ' A default account gets " (Default Account)" after its name. SelectedTAccts
                    ' reads only IDs, so the suffix never reaches the caller.
                    CO = New SharedObjects.ComboObj(xNullFunctions.iNull(Dr("TAcctID"), 0, True), xNullFunctions.sNull(Dr("TacctName"), 0, True) & IIf(xNullFunctions.bNull(Dr("IsDefault"), 0, True), " (Default Account)", ""))
                    ' Every account is added already checked, so by default the report covers all
                    ' of the client's transaction accounts.
                    clbTaccts.Items.Add(CO, True)
                Next

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "AR.Output Owner Ledgers")
        End Try
    End Sub

#End Region

End Class
