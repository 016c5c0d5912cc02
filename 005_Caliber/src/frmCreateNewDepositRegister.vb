' Provides a dialog for choosing a client and then one of that client's bank accounts. Clients are
' loaded when the form opens. The bank list is filled only when focus leaves the client combo.
' Changing the client empties the bank list and disables Create. Create is re-enabled only once a
' bank account is selected from an enabled list.
Imports SharedObjects.Globals
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Globals
Public Class frmCreateNewDepositRegister
    ''' <summary>
    ''' Zero means no client has been taken yet, so LoadBanks does nothing. It is set only when
    ''' focus leaves cboClients with an item selected.
    ''' </summary>
    Dim mClientID As Integer = 0
    'mclientid default zero

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmCreateNewDepositRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadClients()
    End Sub


    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim sErrorMsg As String = ""
        Dim sSQL As String = ""
        ' Clients come from the current user's RefID. On failure, the message is shown and the
        ' existing combo items are left untouched.
        sSQL = "EXEC LoadAllAssignedClients " & iNull(gUsr.RefID, 1, True)
        If Not DT.SelectFill(sSQL, "Clients", ds, sErrorMsg) Then
            MsgBox("Clients Failed to Load." & vbNewLine & sErrorMsg, vbExclamation, gBrandName)
            Exit Sub
        End If
        With Me.cboClients
            .Items.Clear()
            For Each row As DataRow In ds.Tables("Clients").Rows
                ' Each item displays ClientName and carries ClientID as its Value, which
                ' cboClients_Leave reads back. The whole DataRow is kept in Tag.
                Dim liClient As New Common_Objects.ListItem(sNull(row.Item("ClientName"), 0, True), iNull(row.Item("ClientID"), 0, True))
                liClient.Tag = row
                .Items.Add(liClient)
            Next
        End With
    End Sub

    Private Sub LoadBanks()
        Dim ds As New DataSet
        Dim sErrorMsg As String = ""
        Dim objItem As Common_Objects.ListItem
        Dim sSQL As String = ""
        Dim curItem As Common_Objects.ListItem

        'If client is selected then
        If mClientID > 0 Then

            curItem = Nothing
            sSQL = "EXEC LoadPaymentGLAccounts " & iNull(mClientID, 1, True)

            If Not DT.SelectFill(sSQL, "G", ds, sErrorMsg) Then
                MsgBox("Bank Accounts Failed to Load." & vbNewLine & sErrorMsg, vbExclamation, gBrandName)
                Exit Sub
            Else
                With Me.cboBanks
                    .Items.Clear()
                    .Text = ""
                    For Each row As DataRow In ds.Tables("G").Rows
                        ' Rows whose BankID is zero or missing are skipped. This leaves only
                        ' accounts tied to a bank, and each uses AccountID as its Value.
                        If iNull(row.Item("BankID"), 0, True) > 0 Then
                            objItem = New Common_Objects.ListItem
                            objItem.Text = sNull(row.Item("AccountDisplayName"), 0, True)
                            objItem.Value = iNull(row.Item("AccountID"), 0, True)
                            .Items.Add(objItem)
                        End If
                    Next
                    .Enabled = True
                    ' When no account qualifies, the combo is disabled and shows placeholder text.
                    ' This keeps cboBanks_SelectedIndexChanged from enabling Create.
                    If .Items.Count = 0 Then .Enabled = False : .Text = "<No Bank Accounts Configured>"
                End With
            End If
            If curItem IsNot Nothing Then Me.cboBanks.SelectedItem = curItem

        End If
    End Sub


    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        ' Setting DialogResult on a modally shown form closes it and returns this value to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cboClients_Leave(sender As Object, e As EventArgs) Handles cboClients.Leave
        If cboClients.SelectedItem IsNot Nothing Then
            ' Create is disabled before the reload because LoadBanks clears any previous bank
            ' selection.
            mClientID = CInt(CType(cboClients.SelectedItem, Common_Objects.ListItem).Value)
            btnCreate.Enabled = False
            LoadBanks()

        End If
    End Sub

    Private Sub cboClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedIndexChanged
        ' The banks are not reloaded here, only when focus leaves the client combo.
        Me.cboBanks.Items.Clear()
        Me.cboBanks.Text = ""
        Me.cboBanks.Refresh()
        Me.btnCreate.Enabled = False
    End Sub

    Private Sub cboBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBanks.SelectedIndexChanged
        ' Both conditions are needed, since the disabled placeholder state has no selectable item.
        btnCreate.Enabled = cboBanks.Enabled And Not (cboBanks.SelectedItem Is Nothing)
    End Sub

    Private Sub frmCreateNewDepositRegister_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
