' Lets a user create or edit a statement definition for one client by giving it a name, a bank, a
' payment-coupon flag and a set of the client's transaction accounts. The constructor fills the
' bank combo and the transaction-account checklist first. For a positive id it then loads the
' stored definition and selects the matching items; otherwise it starts a new definition for the
' client. Save checks the inputs, copies them into the shared definition object, saves it and
' closes with OK, after which callers read Definition.
Imports System.ComponentModel
Imports AlmeVo
Imports SharedObjects
Public Class frmStatementDefinition
    Dim erMsg As String = "", mClientID As Integer = 0
    Dim ds As DataSet
    Dim mStatementDef As StatementDefinition = Nothing

    Public Sub New(iClientID As Integer, SDID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = iClientID

        Dim err As Boolean
        ' Both list loaders must run before LoadCurrentDefiniton, which selects items by ID among
        ' entries already in the controls. Each loader shows its own message on failure, and
        ' construction carries on either way.
        ds = New DataSet
        err = LoadBankAccounts()
        err = LoadTAAccounts()
        If SDID > 0 Then
            err = LoadCurrentDefiniton(SDID)
            ' If loading produced no definition, saving is turned off, because btnSave_Click
            ' writes straight into mStatementDef.
            If mStatementDef Is Nothing Then btnSave.Enabled = False
        Else
            mStatementDef = New StatementDefinition(iClientID)
        End If
    End Sub

    ''' <summary>
    ''' Holds the saved values after an OK close. It is Nothing when an existing definition could
    ''' not be loaded.
    ''' </summary>
    Public ReadOnly Property Definition() As StatementDefinition
        Get
            Return mStatementDef
        End Get
    End Property

    Private Function LoadTAAccounts() As Boolean
        Try
            ' The client id is built into the EXEC text. Each result row becomes a ComboObj of
            ' account id and name in the checklist.
            If Not Globals.DT.SelectFill("EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(mClientID, 1, True), "TA", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If
            For Each dr As DataRow In ds.Tables("TA").Rows
                Dim co As New ComboObj(xNullFunctions.iNull(dr("TAcctID"), 0, True), xNullFunctions.sNull(dr("TAcctName"), 0, True))
                clbTransactionAccounts.Items.Add(co)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try

        Return True
    End Function

    Private Function LoadBankAccounts() As Boolean
        Try
            If Not Globals.DT.SelectFill("EXEC LoadBanks", "Banks", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If
            cmbBanks.Items.Clear()
            For Each dr As DataRow In ds.Tables("Banks").Rows
                ' The shown text adds the branch in brackets only when it is not blank. For
                ' example, Name "First" with Branch "Main" shows "First (Main)".
                Dim co As New ComboObj(xNullFunctions.iNull(dr("BankID"), 0, True), xNullFunctions.sNull(dr("Name"), 0, True) & IIf(xNullFunctions.sNull(dr("Branch"), 0, True) <> "", " (" & xNullFunctions.sNull(dr("Branch"), 0, True) & ")", ""))
                cmbBanks.Items.Add(co)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try

        Return True
    End Function

    Private Function LoadCurrentDefiniton(StatementDefID As Integer) As Boolean
        Try
            If mStatementDef Is Nothing Then
                ds = New DataSet
                ' The new DataSet holds only the "SD" table. The bank and account items already
                ' added to the controls are unaffected.
                If Not Globals.DT.SelectFill("EXEC LoadStatementDefinition " & xNullFunctions.iNull(StatementDefID, 1, True), "SD", ds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
                mStatementDef = New StatementDefinition(ds.Tables("SD"))
            End If

            txtDefinitionName.Text = mStatementDef.Name
            chkCoupons.Checked = mStatementDef.IncludePaymentCoupon
            ' If no bank ID matches, the combo stays unselected, and Save will then ask for a
            ' bank.
            For Each co As ComboObj In cmbBanks.Items
                If co.ID = mStatementDef.BankID Then
                    cmbBanks.SelectedItem = co
                    Exit For
                End If
            Next
            ' Checks are set by index, because the checklist sets check marks by position. Stored
            ' account IDs not in this client's list are not shown.
            For i As Integer = 0 To clbTransactionAccounts.Items.Count - 1
                If mStatementDef.TransactionAccounts.Contains(CType(clbTransactionAccounts.Items(i), ComboObj).ID) Then
                    clbTransactionAccounts.SetItemChecked(i, True)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False
        End Try
        Return True
    End Function

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' The checks run in order, and the first one that fails shows a message and stops the
        ' save.
        If txtDefinitionName.Text.Trim = "" Then
            MsgBox("You must enter a name for this Statement Definition.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtDefinitionName.Focus()
            Exit Sub
        End If
        If cmbBanks.SelectedItem Is Nothing Then
            MsgBox("You must select a bank to link to this Statement Definition.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        If clbTransactionAccounts.CheckedItems.Count = 0 Then
            MsgBox("You must select at least one transaction account to link to this Statement Definition.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        mStatementDef.Name = txtDefinitionName.Text.Trim
        mStatementDef.BankID = CType(cmbBanks.SelectedItem, ComboObj).ID
        mStatementDef.IncludePaymentCoupon = chkCoupons.Checked
        ' The list is rebuilt from the check marks so that unchecked accounts are dropped. For
        ' example, a stored {3,5} with 5 and 7 now checked becomes {5,7}.
        mStatementDef.TransactionAccounts.Clear()
        For i As Integer = 0 To clbTransactionAccounts.Items.Count - 1
            If clbTransactionAccounts.GetItemChecked(i) Then
                mStatementDef.TransactionAccounts.Add(CType(clbTransactionAccounts.Items(i), ComboObj).ID)
            End If
        Next
        ' On failure the form stays open for a retry, but the values copied above remain on the
        ' object.
        If Not mStatementDef.Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Setting DialogResult closes the modal form with OK only after a successful save.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmStatementDefinition_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient over the whole client area on each Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
