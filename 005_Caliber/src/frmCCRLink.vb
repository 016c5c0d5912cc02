' Lets the user link a knowledge base item to at most one CCR for a client, or remove that link.
' On load, the combo box is filled with the client's CCRs after a blank first entry. The item's
' current CCR is then looked up and preselected. Picking an entry shows its code, page number and
' text. Save stores the chosen CCR, or deletes the assignment when the blank entry is chosen, and
' returns OK; Close returns Cancel.
Imports Common_Objects
Imports AlmeVo

Public Class frmCCRLink

    Private ClientID As Integer
    Private curCCR As CCR
    Private curKBItem As KBItem
    Private KBCatName As String
    Private bReadOnly As Boolean = False

    ''' <summary>
    ''' The item's ID and name are read later during load and save, so kbi must not be Nothing.
    ''' </summary>
    Public Sub New(ByRef kbi As KBItem, ByVal catname As String, ByVal cID As Integer, boolReadOnly As Boolean)

        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        curKBItem = kbi
        KBCatName = catname
        ClientID = cID
        bReadOnly = boolReadOnly

    End Sub

    Private Sub frmCCRLink_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Both loads must finish before the matching loop below, which needs the combo items and
        ' curCCR.
        LoadCCRs()
        LoadCCRLink()

        ' The tab order changes so the combo comes first when there is no link and Save comes
        ' first when there is one.
        If curCCR Is Nothing Then
            cboCCRs.SelectedIndex = -1
            cboCCRs.TabIndex = 1
        Else
            ' The loop starts at 1 to skip the blank entry at index 0. It matches by CCRID because
            ' curCCR is a separate object built from another query.
            For i = 1 To cboCCRs.Items.Count - 1
                Dim ccr As CCR = CType(cboCCRs.Items.Item(i), CCR)
                If ccr.CCRID = Me.curCCR.CCRID Then
                    cboCCRs.SelectedItem = ccr
                    Exit For
                End If
            Next
            cboCCRs.TabIndex = 4
            btnSave.TabIndex = 1
        End If

        Me.lblCategory.Text = Me.KBCatName
        Me.lblItem.Text = Me.curKBItem.ItemName

        If bReadOnly Then
            cboCCRs.Enabled = False
            btnSave.Visible = False
        End If

    End Sub

    Private Sub LoadCCRs()

        Dim strError As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        cboCCRs.Items.Clear()
        ' The blank entry stands for "no CCR", so saving with it selected removes the assignment.
        ' It is added before the query, so it is still present if loading fails.
        cboCCRs.Items.Add("")

        sSQL = "EXEC LoadCCRs " & xNullFunctions.iNull(Me.ClientID, 1, True)
        DT.SelectFill(sSQL, "CCR", ds, strError)
        ' This also catches a fill that returns no CCR table.
        If strError <> "" OrElse Not ds.Tables.Contains("CCR") Then
            MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For Each row As DataRow In ds.Tables("CCR").Rows
            Dim ctg As New CCR(row)
            cboCCRs.Items.Add(ctg)
        Next

    End Sub

    Private Sub LoadCCRLink()

        Dim strError As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        sSQL = String.Format("EXEC GetCCRForKBItem {0}, {1}", xNullFunctions.iNull(Me.ClientID, 1, True), xNullFunctions.iNull(Me.curKBItem.KBItemID, 1, True))
        If Not DT.SelectFill(sSQL, "CCR", ds, strError) Then
            MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Only the first row is used. If there are no rows, curCCR stays Nothing and nothing is
        ' preselected.
        For Each row As DataRow In ds.Tables("CCR").Rows
            curCCR = New CCR(row)
            Exit For
        Next

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim strError As String = ""
        Dim CCRID As Integer = 0
        Dim sSQL As String = ""

        ' For the blank string entry, CCRID stays 0, so the delete branch runs.
        If Not cboCCRs.SelectedItem Is Nothing AndAlso TypeOf (cboCCRs.SelectedItem) Is CCR Then
            CCRID = CType(cboCCRs.SelectedItem, CCR).CCRID
        End If

        If CCRID > 0 Then
            sSQL = String.Format("EXEC SaveCCRAssignment {0}, {1}, {2}", xNullFunctions.iNull(CCRID, 1, True), xNullFunctions.iNull(Me.ClientID, 1, True), xNullFunctions.iNull(Me.curKBItem.KBItemID, 1, True))
            If Not DT.ExecuteSQL(sSQL, strError, Nothing) Then
                MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            sSQL = String.Format("EXEC DeleteCCRAssignment {0}, {1}", xNullFunctions.iNull(Me.ClientID, 1, True), xNullFunctions.iNull(Me.curKBItem.KBItemID, 1, True))
            If Not DT.ExecuteSQL(sSQL, strError, Nothing) Then
                MessageBox.Show(strError, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Setting DialogResult closes the modal dialog. After an error it returns early, so the
        ' dialog stays open.
        Me.DialogResult = DialogResult.OK


    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub cboCCRs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCCRs.SelectedIndexChanged

        ' The fields are cleared first so they end up empty when the blank entry is selected.
        txtCode.Text = ""
        txtPageNumber.Text = ""
        txtText.Text = ""

        If Not cboCCRs.SelectedItem Is Nothing AndAlso TypeOf (cboCCRs.SelectedItem) Is CCR Then
            With CType(cboCCRs.SelectedItem, CCR)
                txtCode.Text = .Code
                txtPageNumber.Text = .PageNumber
                txtText.Text = .Text
            End With
        End If

    End Sub

    Private Sub frmCCRLink_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
