' Runs a dialog that creates a new alert or edits an existing one and saves it through
' AlertEvent.Save. On load, an existing alert's flat parameter list is parsed back into client,
' payee, group and owner-account lists before the alert type combo is filled. Choosing a type then
' shows one panel and refreshes that panel's text from those lists. The lists are shared between
' panels, and they change through the selection dialogs and the "all" check boxes. On save, the
' selected type decides which parameters are written back, as name/value pairs in a fixed order
' that the load parser relies on.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports SharedObjects
Imports ControlsLib

Partial Public Class frmCreateAlert
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Class Level Variables"
    ''' <summary>
    ''' Dataset passed in by the caller. Its "Clients" table feeds the balance-threshold client
    ''' combo, and an "Accounts" table is dropped and reloaded here each time that client changes.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Stays Nothing when the form is opened to create an alert. The edit constructor supplies it,
    ''' and btnSave_Click creates one if it is still Nothing, so later code can test it to tell
    ''' create from edit.
    ''' </summary>
    Private mAlert As AlertEvent = Nothing
    Private mDT As CaliberData.Data
#End Region

#Region "Filter Parameters for A/P"
    ''' <summary>
    ''' Shared by the A/P, A/R and client-only panels. When an "all clients" box is ticked it holds
    ''' a single ComboObj with ID -1 and text "All Clients" in place of the real selections.
    ''' </summary>
    Private mClients As List(Of ComboObj) = Nothing
    ''' <summary>
    ''' Each payee's Tag carries its AlertParameterTypes value, which is written back as the
    ''' "PayeeType" parameter on save.
    ''' </summary>
    Private mPayees As List(Of ComboObj) = Nothing
    Private mGroups As List(Of ComboObj) = Nothing
    ''' <summary>
    ''' Only meaningful when its ID is above zero; an ID of -1 or a Nothing value both mean no owner
    ''' account is chosen.
    ''' </summary>
    Private mUnitAccount As ComboObj = Nothing
    ''' <summary>
    ''' Raised while the Fill*Text methods tick "all" boxes from list contents, so the
    ''' CheckedChanged handlers skip their list swapping instead of stashing the "All Clients" entry
    ''' as a real selection.
    ''' </summary>
    Private bChecking As Boolean = False
    ''' <summary>
    ''' Keeps the specific client picks while an "all clients" box is ticked, so unticking can put
    ''' them back. One holder serves all three client check boxes.
    ''' </summary>
    Private mHolderClients As List(Of ComboObj) = Nothing
    Private mHolderPayees As List(Of ComboObj) = Nothing
#End Region

#Region "New Methods"
    ''' <summary>
    ''' Constructor for creating a new alert; mAlert stays Nothing.
    ''' </summary>
    Public Sub New(ByVal ds As DataSet)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mDS = ds
    End Sub
    ''' <summary>
    ''' Constructor for editing; the given alert is changed in place and saved by btnSave_Click.
    ''' </summary>
    Public Sub New(ByVal ds As DataSet, ByVal curAlert As AlertEvent)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mDS = ds
        mAlert = curAlert
    End Sub
#End Region

#Region "Populate Combos"
    ''' <summary>
    ''' Fills the alert type combo in a fixed order, then, when editing, selects the entry whose ID
    ''' matches the stored type. That selection fires cmbAlertTypes_SelectedIndexChanged, which
    ''' shows the matching panel.
    ''' </summary>
    Private Sub LoadForm()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Lets pending messages run so the wait cursor is drawn before the combo is filled.
            Application.DoEvents()

            'Add Combo Objects
            'Account Balance Threshold
            Dim cboItem As New ComboObj(AlertEventTypes.AccountBalanceThreshold, "Account Balance Threshold")
            cmbAlertTypes.Items.Add(cboItem)

            cboItem = New ComboObj(AlertEventTypes.UpcomingFTPReport, Globals.GetNameBasedOnType(AlertEventTypes.UpcomingFTPReport))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.ProjectedPayments, Globals.GetNameBasedOnType(AlertEventTypes.ProjectedPayments))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.ProjectedCollected, Globals.GetNameBasedOnType(AlertEventTypes.ProjectedCollected))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.ProjectedRevenue, Globals.GetNameBasedOnType(AlertEventTypes.ProjectedRevenue))
            cmbAlertTypes.Items.Add(cboItem)

            cboItem = New ComboObj(AlertEventTypes.AccountsPayable, Globals.GetNameBasedOnType(AlertEventTypes.AccountsPayable))
            cmbAlertTypes.Items.Add(cboItem)

            cboItem = New ComboObj(AlertEventTypes.BilltobeReviewed, Globals.GetNameBasedOnType(AlertEventTypes.BilltobeReviewed))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.BilltobePaid, Globals.GetNameBasedOnType(AlertEventTypes.BilltobePaid))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.OldBills, Globals.GetNameBasedOnType(AlertEventTypes.OldBills))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.OverdueBills, Globals.GetNameBasedOnType(AlertEventTypes.OverdueBills))
            cmbAlertTypes.Items.Add(cboItem)

            cboItem = New ComboObj(AlertEventTypes.ClientContactTermExpiration, Globals.GetNameBasedOnType(AlertEventTypes.ClientContactTermExpiration))
            cmbAlertTypes.Items.Add(cboItem)

            cboItem = New ComboObj(AlertEventTypes.AccountsReceivable, Globals.GetNameBasedOnType(AlertEventTypes.AccountsReceivable))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.InvoicestobeReviewed, Globals.GetNameBasedOnType(AlertEventTypes.InvoicestobeReviewed))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.InvoicestobeBilled, Globals.GetNameBasedOnType(AlertEventTypes.InvoicestobeBilled))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.OldInvoices, Globals.GetNameBasedOnType(AlertEventTypes.OldInvoices))
            cmbAlertTypes.Items.Add(cboItem)
            cboItem = New ComboObj(AlertEventTypes.OverdueInvoices, Globals.GetNameBasedOnType(AlertEventTypes.OverdueInvoices))
            cmbAlertTypes.Items.Add(cboItem)

            cboItem = New ComboObj(AlertEventTypes.CaseNoLongerProductive, Globals.GetNameBasedOnType(AlertEventTypes.CaseNoLongerProductive))
            cmbAlertTypes.Items.Add(cboItem)

            ' A stored type ID that matches no entry leaves nothing selected, so no panel is
            ' shown.
            If mAlert IsNot Nothing Then
                For Each cbi As ComboObj In cmbAlertTypes.Items
                    If cbi.ID = mAlert.AlertTypeID Then
                        cmbAlertTypes.SelectedItem = cbi
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ' The cursor is reset on this path too, because the Exit Sub skips the reset at the
            ' end.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub
#End Region

#Region "Text Fillers"
    ''' <summary>
    ''' Builds comma-separated captions for the A/P panel's client and payee boxes; an empty or
    ''' Nothing list shows "[ none ]". For example, clients "A" and "B" give "A, B", because only
    ''' items before the last one get ", " appended.
    ''' </summary>
    Private Sub FillInvoiceText()
        Try
            ' The guard is set first because ticking chkAllClients or chkAllPayees below raises
            ' their CheckedChanged handlers.
            bChecking = True
            Dim cText As String = "[ none ]"
            If mClients IsNot Nothing AndAlso mClients.Count > 0 Then
                cText = ""
                'fill in text
                For i As Integer = 0 To mClients.Count - 1
                    Dim cbObj As ComboObj = mClients(i)
                    ' An ID of -1 is the "all" entry, whether it came from a saved alert or from
                    ' the check box handler, so the box is ticked to match.
                    If cbObj.ID = -1 Then
                        chkAllClients.Checked = True
                    End If
                    If i < mClients.Count - 1 Then
                        cText &= cbObj.Text & ", "
                    Else
                        cText &= cbObj.Text
                    End If
                Next
            End If
            ' Only spaces are trimmed; the separators inside the text stay.
            txtClient.Text = cText.Trim(New Char() {" "c})

            Dim pText As String = "[ none ]"
            If mPayees IsNot Nothing AndAlso mPayees.Count > 0 Then
                pText = ""
                'fill in text
                For i As Integer = 0 To mPayees.Count - 1
                    Dim cbObj As ComboObj = mPayees(i)
                    If cbObj.ID = -1 Then
                        chkAllPayees.Checked = True
                    End If
                    If i < mPayees.Count - 1 Then
                        pText &= cbObj.Text & ", "
                    Else
                        pText &= cbObj.Text
                    End If
                Next
            End If
            txtPayee.Text = pText.Trim(New Char() {" "c})
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            bChecking = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds the A/R panel's client caption the same way as FillInvoiceText. It also builds a
    ''' secondary caption whose label depends on whether an owner account is set.
    ''' </summary>
    Private Sub FillARText()
        Try
            'set flag
            bChecking = True
            'get client text
            Dim cText As String = "[ none ]"
            If mClients IsNot Nothing AndAlso mClients.Count > 0 Then
                cText = ""
                'fill in text
                For i As Integer = 0 To mClients.Count - 1
                    Dim cbObj As ComboObj = mClients(i)
                    If cbObj.ID = -1 Then
                        chkARAllClients.Checked = True
                    End If
                    If i < mClients.Count - 1 Then
                        cText &= cbObj.Text & ", "
                    Else
                        cText &= cbObj.Text
                    End If
                Next
            End If
            txtARClients.Text = cText.Trim(New Char() {" "c})
            'get account/group text
            Dim bUnitAccount As Boolean = False
            Dim sText As String = "[ none ]"
            ' An owner account counts only with an ID above zero, so the "[ none ]" entry with ID
            ' -1 set at load falls through to the groups branch.
            If mUnitAccount IsNot Nothing AndAlso mUnitAccount.ID > 0 Then
                bUnitAccount = True
            End If
            If bUnitAccount Then
                lblARSecondary.Text = "Owner Account"
                ' Only the first group is shown next to an owner account. For example, group
                ' "North" and account "Smith" give "Group: North" and "Owner Account: Smith" on
                ' two lines.
                If mGroups IsNot Nothing AndAlso mGroups.Count > 0 Then
                    Dim cbObj As ComboObj = mGroups(0)
                    sText = "Group: " & cbObj.Text & vbCrLf
                End If

                sText &= "Owner Account: " & mUnitAccount.Text
            ElseIf mGroups IsNot Nothing AndAlso mGroups.Count > 0 Then
                lblARSecondary.Text = "Groups"
                sText = ""
                'fill in text
                For i As Integer = 0 To mGroups.Count - 1
                    Dim cbObj As ComboObj = mGroups(i)
                    If i < mGroups.Count - 1 Then
                        sText &= cbObj.Text & ", "
                    Else
                        sText &= cbObj.Text
                    End If
                Next
            End If
            ' When neither an owner account nor any group is set, the text is still "[ none ]", so
            ' the label goes back to its generic caption.
            If sText = "[ none ]" Then lblARSecondary.Text = "Secondary Filter"
            txtARSecondary.Text = sText.Trim(New Char() {" "c})
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            bChecking = False
        End Try
    End Sub

    ''' <summary>
    ''' Client-only variant for the CaseNoLongerProductive panel. It ticks chkClients when the list
    ''' holds the -1 entry.
    ''' </summary>
    Private Sub FillClientsText()
        Try
            'set flag
            bChecking = True
            'get client text
            Dim cText As String = "[ none ]"
            If mClients IsNot Nothing AndAlso mClients.Count > 0 Then
                cText = ""
                'fill in text
                For i As Integer = 0 To mClients.Count - 1
                    Dim cbObj As ComboObj = mClients(i)
                    If cbObj.ID = -1 Then
                        chkClients.Checked = True
                    End If
                    If i < mClients.Count - 1 Then
                        cText &= cbObj.Text & ", "
                    Else
                        cText &= cbObj.Text
                    End If
                Next
            End If
            txtClients.Text = cText.Trim(New Char() {" "c})
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            bChecking = False
        End Try
    End Sub
#End Region

#Region " Form Events "
    ''' <summary>
    ''' When editing, the parameter list is parsed before LoadForm runs. LoadForm's type selection
    ''' triggers the Fill*Text methods, and those read the lists filled here.
    ''' </summary>
    Private Sub frmCreateAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If mAlert IsNot Nothing Then
            mClients = New List(Of ComboObj)
            mPayees = New List(Of ComboObj)
            mGroups = New List(Of ComboObj)
            mUnitAccount = New ComboObj(-1, "[ none ]")
            txtDisplayName.Text = mAlert.DisplayName
            ' Parameters are stored as a flat list in which an ID entry is followed by its
            ' caption, in the order btnSave_Click writes them. For example, [Amount, ClientID=5,
            ' Client="X", PayeeType=2, PayeeID=9, Payee="Y"] yields client (5, "X") and payee (9,
            ' "Y") with Tag 2.
            For i As Integer = 0 To mAlert.AlertParameters.Count - 1
                Dim p As AlertConfigParameter = mAlert.AlertParameters(i)
                If p.ParamName = "ClientID" Then
                    ' The look-ahead index is bounds-checked, so a trailing ID entry with no
                    ' caption after it is skipped rather than read past the end.
                    If i + 1 <= mAlert.AlertParameters.Count - 1 Then
                        Dim pName As AlertConfigParameter = mAlert.AlertParameters(i + 1)
                        Dim clientObj As New ComboObj(CInt(p.ParamValue), CStr(pName.ParamValue))
                        mClients.Add(clientObj)
                    End If
                End If
                If p.ParamName = "PayeeType" Then
                    ' A payee uses three consecutive entries: type, then ID, then caption.
                    If i + 2 <= mAlert.AlertParameters.Count - 1 Then
                        Dim paramType As AlertParameterTypes = CInt(p.ParamValue)
                        Dim pID As AlertConfigParameter = mAlert.AlertParameters(i + 1)
                        Dim pName As AlertConfigParameter = mAlert.AlertParameters(i + 2)
                        Dim payeeObj As New ComboObj(CInt(pID.ParamValue), CStr(pName.ParamValue))
                        payeeObj.Tag = paramType
                        mPayees.Add(payeeObj)
                    End If
                End If
                If p.ParamName = "GroupID" Then
                    If i + 1 <= mAlert.AlertParameters.Count - 1 Then
                        Dim pName As AlertConfigParameter = mAlert.AlertParameters(i + 1)
                        Dim groupObj As New ComboObj(CInt(p.ParamValue), CStr(pName.ParamValue))
                        mGroups.Add(groupObj)
                    End If
                End If
                ' Only the last "UnitAccountID" entry survives, since each match replaces the
                ' previous value.
                If p.ParamName = "UnitAccountID" Then
                    If i + 1 <= mAlert.AlertParameters.Count - 1 Then
                        Dim pName As AlertConfigParameter = mAlert.AlertParameters(i + 1)
                        mUnitAccount = New ComboObj(CInt(p.ParamValue), CStr(pName.ParamValue))
                    End If
                End If
            Next
        End If

        LoadForm()
    End Sub

    <DebuggerStepThrough()>
    Private Sub frmCreateAlert_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#Region "Change Alert Type"
    ''' <summary>
    ''' Hides every panel first so that only the panel for the chosen type is visible. The chosen
    ''' panel is then filled from mDS or from the shared lists.
    ''' </summary>
    Private Sub cmbAlertTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAlertTypes.SelectedIndexChanged
        'hide all panels
        pnlAccountBalance.Visible = False
        pnlInvoice.Visible = False
        pnlThresholdDays.Visible = False
        pnlAR.Visible = False
        pnlClients.Visible = False
        If cmbAlertTypes.SelectedItem IsNot Nothing Then
            Select Case DirectCast(cmbAlertTypes.SelectedItem, ComboObj).ID
                Case AlertEventTypes.AccountBalanceThreshold
                    pnlAccountBalance.Visible = True
                    Dim c As ComboObj = Nothing
                    cmbBalanceThresholdClients.Items.Clear()
                    ' The client combo is rebuilt each time this type is selected. When editing,
                    ' the client whose ID matches the stored "clientid" parameter is remembered
                    ' and selected after the loop. Selecting it fires
                    ' cmbBalanceThresholdClients_SelectedIndexChanged, which loads that client's
                    ' accounts.
                    For Each dr As DataRow In mDS.Tables("Clients").Rows
                        Dim cItem As New ComboObj(iNull(dr("ClientID"), 0, True), sNull(dr("ClientName"), 0, True), dr)
                        cmbBalanceThresholdClients.Items.Add(cItem)
                        If mAlert IsNot Nothing Then
                            If cItem.ID = iNull(mAlert.GetAlertParameterValue("clientid"), 0, True) Then
                                c = cItem
                            End If
                        End If
                    Next
                    If c IsNot Nothing Then cmbBalanceThresholdClients.SelectedItem = c
                    If mAlert IsNot Nothing Then
                        ndThreshold.Value = decNull(mAlert.GetAlertParameterValue("balancethreshold"), 0, True, Nothing)
                    End If
                ' Bill, payable and projection types all share the invoice panel and its
                ' client/payee filter.
                Case AlertEventTypes.AccountsPayable, AlertEventTypes.BilltobeReviewed, AlertEventTypes.BilltobePaid,
                    AlertEventTypes.OldBills, AlertEventTypes.OverdueBills,
                    AlertEventTypes.UpcomingFTPReport, AlertEventTypes.ProjectedPayments, AlertEventTypes.ProjectedCollected,
                    AlertEventTypes.ProjectedRevenue
                    pnlInvoice.Visible = True
                    FillInvoiceText()
                    If mAlert IsNot Nothing Then
                        ' The amount is restored only when editing; a new alert keeps the
                        ' control's current value.
                        nudInvoiceAmount.Value = decNull(mAlert.GetAlertParameterValue("Amount"), 0, True, Nothing)
                    End If
                Case AlertEventTypes.ClientContactTermExpiration
                    pnlThresholdDays.Visible = True
                    If mAlert IsNot Nothing Then
                        udDays.Value = iNull(mAlert.GetAlertParameterValue("NumberOfDays"), 0, True)
                    End If
                ' Receivable and invoice types share the A/R panel; its contents come only from
                ' the lists parsed at load.
                Case AlertEventTypes.AccountsReceivable, AlertEventTypes.InvoicestobeReviewed, AlertEventTypes.InvoicestobeBilled,
                    AlertEventTypes.OldInvoices, AlertEventTypes.OverdueInvoices
                    pnlAR.Visible = True
                    FillARText()
                Case AlertEventTypes.CaseNoLongerProductive
                    pnlClients.Visible = True
                    FillClientsText()
            End Select
        End If
    End Sub

#End Region

#Region "Account Payable/Account Receivable (AP/AR)"
#Region "Clients and Payees"
    ''' <summary>
    ''' Any dialog result other than Cancel is taken as acceptance. Each specific list is replaced
    ''' only when its "all" box ends up unticked; otherwise the list is left for the CheckedChanged
    ''' handler to manage.
    ''' </summary>
    Private Sub btnChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoose.Click
        Using frm As New frmSelectAPParameters(mDS, mClients, mPayees, chkAllClients.Checked, chkAllPayees.Checked)
            Dim selectRes As DialogResult = frm.ShowDialog()
            If selectRes <> System.Windows.Forms.DialogResult.Cancel Then
                'get selections
                chkAllClients.Checked = frm.AllClients
                If Not chkAllClients.Checked Then mClients = frm.Clients
                chkAllPayees.Checked = frm.AllPayees
                If Not chkAllPayees.Checked Then mPayees = frm.Payees
                'display them in the text box
                FillInvoiceText()
            End If
        End Using
    End Sub

    Private Sub cmAPEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmAPEdit.Click
        'call the button click
        btnChoose.PerformClick()
    End Sub
#End Region

#Region "Accounts/Groups"
    Private Sub cmAREdit_Click(sender As Object, e As EventArgs) Handles cmAREdit.Click
        'call the button click
        btnARFilters.PerformClick()
    End Sub

    ''' <summary>
    ''' Swaps the client list for the "All Clients" entry or back, then refreshes the A/P captions.
    ''' </summary>
    Private Sub chkAllClients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllClients.CheckedChanged
        CheckForAllClients(chkAllClients)
        FillInvoiceText()
    End Sub

    Private Sub chkClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkClients.CheckedChanged
        CheckForAllClients(chkClients)
        FillClientsText()
    End Sub

    ''' <summary>
    ''' Ticking moves the current clients into mHolderClients and leaves only the -1 "All Clients"
    ''' entry. Unticking puts the held clients back and empties the holder, so tick then untick
    ''' restores the original selection. Both lists are created if missing, so a fresh form works
    ''' with either action.
    ''' </summary>
    Private Sub CheckForAllClients(chk As DevExpress.XtraEditors.CheckEdit)
        ' Skipped while a Fill*Text method is ticking the box to reflect the list; otherwise the
        ' -1 entry would be moved into the holder.
        If bChecking Then Exit Sub
        Try
            If mHolderClients Is Nothing Then mHolderClients = New List(Of ComboObj)
            If mClients Is Nothing Then mClients = New List(Of ComboObj)
            If chk.Checked Then
                'clear previous holder
                mHolderClients.Clear()
                'copy current clients into the holder
                For Each c As ComboObj In mClients
                    mHolderClients.Add(c)
                Next
                'clear clients out
                mClients.Clear()
                Dim comItem As New ComboObj(-1, "All Clients")
                mClients.Add(comItem)
            Else
                'add back in previous clients (if any)
                mClients.Clear()
                For Each c As ComboObj In mHolderClients
                    mClients.Add(c)
                Next
                'clear out the holder
                mHolderClients.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Same holder swap as CheckForAllClients but for payees. The refresh sits in Finally, so the
    ''' captions are updated even after an error.
    ''' </summary>
    Private Sub chkAllPayees_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllPayees.CheckedChanged
        If bChecking Then Exit Sub
        Try
            If chkAllPayees.Checked Then
                If mHolderPayees Is Nothing Then mHolderPayees = New List(Of ComboObj)
                If mPayees Is Nothing Then mPayees = New List(Of ComboObj)
                'clear previous holder
                mHolderPayees.Clear()
                'copy current payees into the holder
                For Each c As ComboObj In mPayees
                    mHolderPayees.Add(c)
                Next
                'clear payees out
                mPayees.Clear()
                Dim comItem As New ComboObj(-1, "All Payees")
                ' The Tag of -1 matches the PayeeType of -1 that btnSave_Click writes for "all
                ' payees".
                comItem.Tag = -1
                mPayees.Add(comItem)
            Else
                If mHolderPayees Is Nothing Then mHolderPayees = New List(Of ComboObj)
                If mPayees Is Nothing Then mPayees = New List(Of ComboObj)
                'add back in previous payees (if any)
                mPayees.Clear()
                For Each c As ComboObj In mHolderPayees
                    mPayees.Add(c)
                Next
                'clear out the holder
                mHolderPayees.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            FillInvoiceText()
        End Try

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Validates the inputs for the selected type, rebuilds the alert's parameter list and saves
    ''' it. The form closes with OK only when Save succeeds; on failure the message from Save is
    ''' shown and the form stays open. With no type selected, only the display name changes before
    ''' the save.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The display name and a new AlertEvent are set before validation, so a failed check still
        ' leaves them changed on mAlert.
        If mAlert Is Nothing Then
            mAlert = New AlertEvent
        End If
        mAlert.DisplayName = txtDisplayName.Text
        'save the alert type
        If cmbAlertTypes.SelectedItem IsNot Nothing Then
            Dim cbo As ComboObj = CType(cmbAlertTypes.SelectedItem, ComboObj)
            Select Case DirectCast(cbo.ID, AlertEventTypes)
                Case AlertEventTypes.AccountBalanceThreshold
                    ' Both an account and a client must be chosen.
                    If cmbBalanceThresholdAccounts.SelectedItem Is Nothing OrElse cmbBalanceThresholdClients.SelectedItem Is Nothing Then
                        MsgBox("You must specify all required parameters before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    mAlert.AlertTypeID = cbo.ID
                    ' The type and parameters are replaced only after validation passes, so a
                    ' refused save keeps the previous parameter list.
                    mAlert.AlertParameters.Clear()
                    Dim p As AlertConfigParameter = New AlertConfigParameter("BalanceThreshold", ndThreshold.Value, AlertParameterTypes.Currency, True)
                    mAlert.AlertParameters.Add(p)
                    ' The summary text uses the current culture's currency format with two
                    ' decimals, e.g. 1500 shows as "Balance threshold below $1,500.00" under US
                    ' settings.
                    mAlert.AlertTypeText = "Balance threshold below " & FormatCurrency(ndThreshold.Value, 2).ToString
                    p = New AlertConfigParameter("AccountID", DirectCast(cmbBalanceThresholdAccounts.SelectedItem, ComboObj).ID, AlertParameterTypes.None, False)
                    mAlert.AlertParameters.Add(p)
                    p = New AlertConfigParameter("Account", DirectCast(cmbBalanceThresholdAccounts.SelectedItem, ComboObj).Text, AlertParameterTypes.String, True)
                    mAlert.AlertParameters.Add(p)
                    ' Writing "ClientID" followed by "Client" makes the load parser also add this
                    ' client to mClients when the alert is edited.
                    p = New AlertConfigParameter("ClientID", DirectCast(cmbBalanceThresholdClients.SelectedItem, ComboObj).ID, AlertParameterTypes.None, False)
                    mAlert.AlertParameters.Add(p)
                    p = New AlertConfigParameter("Client", DirectCast(cmbBalanceThresholdClients.SelectedItem, ComboObj).Text, AlertParameterTypes.String, True)
                    mAlert.AlertParameters.Add(p)
                Case AlertEventTypes.AccountsPayable, AlertEventTypes.BilltobeReviewed, AlertEventTypes.BilltobePaid,
                    AlertEventTypes.OldBills, AlertEventTypes.OverdueBills,
                    AlertEventTypes.UpcomingFTPReport, AlertEventTypes.ProjectedPayments, AlertEventTypes.ProjectedCollected,
                    AlertEventTypes.ProjectedRevenue
                    Dim bContinue As Boolean = True
                    If mClients Is Nothing Then mClients = New List(Of ComboObj)
                    If mPayees Is Nothing Then mPayees = New List(Of ComboObj)
                    'check for either all or specific
                    If mClients.Count <= 0 AndAlso Not chkAllClients.Checked Then bContinue = False
                    If mPayees.Count <= 0 AndAlso Not chkAllPayees.Checked Then bContinue = False
                    If Not bContinue Then
                        MsgBox("You must specify all required parameters before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    mAlert.AlertTypeID = cbo.ID
                    mAlert.AlertParameters.Clear()
                    'set parameters
                    'amount
                    Dim p As AlertConfigParameter = New AlertConfigParameter("Amount", nudInvoiceAmount.Value, AlertParameterTypes.Currency, True)
                    mAlert.AlertParameters.Add(p)
                    mAlert.AlertTypeText = "Invoice amount at least " & FormatCurrency(nudInvoiceAmount.Value, 2).ToString
                    'clients
                    If chkAllClients.Checked Then
                        p = New AlertConfigParameter("ClientID", -1, AlertParameterTypes.None, False)
                        mAlert.AlertParameters.Add(p)
                        p = New AlertConfigParameter("Client", "All Clients", AlertParameterTypes.String, True)
                        mAlert.AlertParameters.Add(p)
                    Else
                        For Each c As ComboObj In mClients
                            p = New AlertConfigParameter("ClientID", c.ID, AlertParameterTypes.None, False)
                            mAlert.AlertParameters.Add(p)
                            p = New AlertConfigParameter("Client", c.Text, AlertParameterTypes.String, True)
                            mAlert.AlertParameters.Add(p)
                        Next
                    End If
                    'payees
                    If chkAllPayees.Checked Then
                        p = New AlertConfigParameter("PayeeType", -1, AlertParameterTypes.None, False)
                        mAlert.AlertParameters.Add(p)
                        p = New AlertConfigParameter("PayeeID", -1, AlertParameterTypes.None, False)
                        mAlert.AlertParameters.Add(p)
                        p = New AlertConfigParameter("Payee", "All Payees", AlertParameterTypes.String, True)
                        mAlert.AlertParameters.Add(p)
                    Else
                        ' Each payee writes three entries in the order type, ID, caption, which is
                        ' the layout the load parser reads back.
                        For Each c As ComboObj In mPayees
                            p = New AlertConfigParameter("PayeeType", CInt(c.Tag), AlertParameterTypes.None, False)
                            mAlert.AlertParameters.Add(p)
                            p = New AlertConfigParameter("PayeeID", c.ID, AlertParameterTypes.None, False)
                            mAlert.AlertParameters.Add(p)
                            p = New AlertConfigParameter("Payee", c.Text, AlertParameterTypes.String, True)
                            mAlert.AlertParameters.Add(p)
                        Next
                    End If
                Case AlertEventTypes.ClientContactTermExpiration
                    mAlert.AlertTypeID = cbo.ID
                    mAlert.AlertParameters.Clear()
                    'set parameters
                    'days
                    Dim p As AlertConfigParameter = New AlertConfigParameter("NumberOfDays", udDays.Value, AlertParameterTypes.None, True)
                    mAlert.AlertParameters.Add(p)
                    ' Adds an "s" unless the value is exactly 1, e.g. 1 gives "1 day" and 30 gives
                    ' "30 days".
                    mAlert.AlertTypeText = "Client Contact term expires in " & udDays.Value & " day" & IIf(udDays.Value = 1, "", "s")
                Case AlertEventTypes.AccountsReceivable, AlertEventTypes.InvoicestobeReviewed, AlertEventTypes.InvoicestobeBilled,
                    AlertEventTypes.OldInvoices, AlertEventTypes.OverdueInvoices
                    Dim bContinue As Boolean = True
                    If mClients Is Nothing Then mClients = New List(Of ComboObj)
                    If mGroups Is Nothing Then mGroups = New List(Of ComboObj)
                    ' Missing lists are created so the checks and loops below never meet Nothing.
                    If mUnitAccount Is Nothing Then mUnitAccount = New ComboObj(-1, "[ none ]")
                    'check for either all or specific
                    If mClients.Count <= 0 AndAlso Not chkARAllClients.Checked Then bContinue = False
                    If Not bContinue Then
                        MsgBox("You must select at least one Client.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    mAlert.AlertTypeID = cbo.ID
                    mAlert.AlertParameters.Clear()
                    'set parameters
                    'clients
                    Dim p As AlertConfigParameter = Nothing
                    If chkARAllClients.Checked Then
                        p = New AlertConfigParameter("ClientID", -1, AlertParameterTypes.None, False)
                        mAlert.AlertParameters.Add(p)
                        p = New AlertConfigParameter("Client", "All Clients", AlertParameterTypes.String, True)
                        mAlert.AlertParameters.Add(p)
                    Else
                        For Each c As ComboObj In mClients
                            p = New AlertConfigParameter("ClientID", c.ID, AlertParameterTypes.None, False)
                            mAlert.AlertParameters.Add(p)
                            p = New AlertConfigParameter("Client", c.Text, AlertParameterTypes.String, True)
                            mAlert.AlertParameters.Add(p)
                        Next
                    End If
                    'groups
                    If mGroups.Count > 0 Then
                        For Each c As ComboObj In mGroups
                            p = New AlertConfigParameter("GroupID", c.ID, AlertParameterTypes.None, False)
                            mAlert.AlertParameters.Add(p)
                            p = New AlertConfigParameter("Group", c.Text, AlertParameterTypes.String, True)
                            mAlert.AlertParameters.Add(p)
                        Next
                    End If
                    'owner account
                    If mUnitAccount IsNot Nothing AndAlso mUnitAccount.ID > 0 Then
                        p = New AlertConfigParameter("UnitAccountID", mUnitAccount.ID, AlertParameterTypes.None, False)
                        mAlert.AlertParameters.Add(p)
                        p = New AlertConfigParameter("UnitAccount", mUnitAccount.Text, AlertParameterTypes.String, True)
                        mAlert.AlertParameters.Add(p)
                    End If
                Case AlertEventTypes.CaseNoLongerProductive
                    'confirm fields
                    Dim bContinue As Boolean = True
                    If mClients Is Nothing Then mClients = New List(Of ComboObj)
                    'check for either all or specific
                    If mClients.Count <= 0 AndAlso Not chkClients.Checked Then bContinue = False
                    If Not bContinue Then
                        MsgBox("You must select as least one Client.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    'set Alert Type
                    mAlert.AlertTypeID = cbo.ID
                    mAlert.AlertParameters.Clear()
                    'clients
                    Dim p As AlertConfigParameter = Nothing
                    If chkClients.Checked Then
                        p = New AlertConfigParameter("ClientID", -1, AlertParameterTypes.None, False)
                        mAlert.AlertParameters.Add(p)
                        p = New AlertConfigParameter("Client", "All Clients", AlertParameterTypes.String, True)
                        mAlert.AlertParameters.Add(p)
                    Else
                        For Each c As ComboObj In mClients
                            p = New AlertConfigParameter("ClientID", c.ID, AlertParameterTypes.None, False)
                            mAlert.AlertParameters.Add(p)
                            p = New AlertConfigParameter("Client", c.Text, AlertParameterTypes.String, True)
                            mAlert.AlertParameters.Add(p)
                        Next
                    End If
            End Select
        End If

        'save the alert
        Dim erMsg As String = ""
        If Not mAlert.Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Reloads the account combo for the chosen client. The first account is selected by default,
    ''' and the stored account is selected instead when editing and its ID is found.
    ''' </summary>
    Private Sub cmbBalanceThresholdClients_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBalanceThresholdClients.SelectedIndexChanged
        If cmbBalanceThresholdClients.SelectedItem Is Nothing Then Exit Sub
        Dim selected As ComboObj = cmbBalanceThresholdClients.SelectedItem
        'remove previous table from dataset
        If mDS.Tables.Contains("Accounts") Then mDS.Tables.Remove("Accounts")
        'get the table of Accounts based on the selected client
        Dim err As String = ""
        ' The selected client's ID is put into the EXEC text through iNull.
        Dim sqlStr As String = "EXEC [LoadChartOfAccountsShort] " & iNull(selected.ID, 1, True)
        ' On a load error the account combo is emptied, so Save cannot go through with an
        ' account left over from the previous client.
        If Not Globals.DT.SelectFill(sqlStr, "Accounts", mDS, err) Then
            cmbBalanceThresholdAccounts.Items.Clear()
            MsgBox(err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        'fill the account combo box
        cmbBalanceThresholdAccounts.Items.Clear()
        Dim c As ComboObj = Nothing
        For Each dr As DataRow In mDS.Tables("Accounts").Rows
            Dim cItem As New ComboObj(iNull(dr("AccountID"), 0, True), sNull(dr("AccountNumber"), 0, True) & " - " & sNull(dr("AccountName"), 0, True))
            cmbBalanceThresholdAccounts.Items.Add(cItem)
            If mAlert IsNot Nothing Then
                If iNull(mAlert.GetAlertParameterValue("accountid"), 0, True) = cItem.ID Then
                    c = cItem
                End If
            End If
        Next
        ' The first account is selected first so the combo is never left empty when rows exist;
        ' the stored account, if found, then takes its place.
        If cmbBalanceThresholdAccounts.Items.Count > 0 Then cmbBalanceThresholdAccounts.SelectedIndex = 0
        If c IsNot Nothing Then cmbBalanceThresholdAccounts.SelectedItem = c
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it was shown modally, without saving.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Unlike the A/P dialog, only OK is accepted here. An empty group list is replaced by a new
    ''' empty list, and an owner account with ID zero or less is cleared to Nothing, which
    ''' FillARText and the save path both treat as no owner account.
    ''' </summary>
    Private Sub btnARFilters_Click(sender As Object, e As EventArgs) Handles btnARFilters.Click
        Using frmXF As New frmSelectARParameters(mDS, mClients, mGroups, mUnitAccount, chkARAllClients.Checked)
            If frmXF.ShowDialog = DialogResult.OK Then
                chkARAllClients.Checked = frmXF.AllClients
                If Not chkARAllClients.Checked Then mClients = frmXF.Clients
                If frmXF.Groups.Count > 0 Then
                    mGroups = frmXF.Groups
                Else
                    mGroups = New List(Of ComboObj)
                End If
                If frmXF.UnitAccount.ID > 0 Then
                    mUnitAccount = frmXF.UnitAccount
                Else
                    mUnitAccount = Nothing
                End If
                FillARText()
            End If
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Same holder swap as CheckForAllClients but for the A/R box, with the A/R captions refreshed
    ''' in Finally.
    ''' </summary>
    Private Sub chkARAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkARAllClients.CheckedChanged
        If bChecking Then Exit Sub
        Try
            If mHolderClients Is Nothing Then mHolderClients = New List(Of ComboObj)
            If mClients Is Nothing Then mClients = New List(Of ComboObj)
            If chkARAllClients.Checked Then
                'clear previous holder
                mHolderClients.Clear()
                'copy current clients into the holder
                For Each c As ComboObj In mClients
                    mHolderClients.Add(c)
                Next
                'clear clients out
                mClients.Clear()
                Dim comItem As New ComboObj(-1, "All Clients")
                mClients.Add(comItem)
            Else
                'add back in previous clients (if any)
                mClients.Clear()
                For Each c As ComboObj In mHolderClients
                    mClients.Add(c)
                Next
                'clear out the holder
                mHolderClients.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            FillARText()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the client-only selection dialog. Cancel counts as success with nothing changed.
    ''' Failures return False and put the full exception text in erMsg for the caller to show.
    ''' </summary>
    Private Function EditClients(ByRef erMsg As String) As Boolean
        Try
            Using frmXF As New frmSelectARCParameters(mDS, mClients, chkClients.Checked)
                If frmXF.ShowDialog = DialogResult.Cancel Then Return True
                chkClients.Checked = frmXF.AllClients
                ' Setting the box first can raise chkClients_CheckedChanged, which swaps the lists
                ' before the dialog's specific clients replace them.
                If Not chkClients.Checked Then mClients = frmXF.Clients
            End Using
            FillClientsText()
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Both the button and the context menu entry route through EditClients and show any error it
    ''' reports.
    ''' </summary>
    Private Sub btnEditClients_Click(sender As Object, e As EventArgs) Handles btnEditClients.Click
        Dim edRes As String = ""
        If Not EditClients(edRes) Then MsgBox(edRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Sub

    Private Sub cmCLEdit_Click(sender As Object, e As EventArgs) Handles cmCLEdit.Click
        Dim edRes As String = ""
        If Not EditClients(edRes) Then MsgBox(edRes, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Sub
End Class
