' Shows a dialog that lists clients from the first table of a supplied DataSet and employees from
' the second, with every entry checked at the start. After OK, the caller reads ClientIDs and
' UserIDs to learn which entries stayed checked. Four check-all and uncheck-all boxes act as
' buttons: their Click handlers set every item in one list, while their CheckedChanged handlers
' hold each box at a fixed state.
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects


Public Class frmReportChangesAffected

    Private mDS As System.Data.DataSet

    Public Sub New(ds As System.Data.DataSet)
        Me.InitializeComponent()
        Me.Icon = Globals.Favicon

        ' Kept for LoadLists, which must run after InitializeComponent has created the list
        ' controls it fills.
        mDS = ds
        LoadLists()
    End Sub

    Private Sub LoadLists()

        ' Table 0 needs ClientID and ClientName columns, and table 1 needs EmployeeID and
        ' Employee; a DataSet with fewer than two tables fails at Tables(1).
        For Each dr As DataRow In mDS.Tables(0).Rows
            Dim c As New ComboObj(xNullFunctions.iNull(dr("ClientID"), 0, True), xNullFunctions.sNull(dr("ClientName"), 0, True))
            clbClients.Items.Add(c, True)
        Next

        For Each dr As DataRow In mDS.Tables(1).Rows
            Dim c As New ComboObj(xNullFunctions.iNull(dr("EmployeeID"), 0, True), xNullFunctions.sNull(dr("Employee"), 0, True))
            clbUsers.Items.Add(c, True)
        Next
    End Sub

    Public ReadOnly Property ClientIDs As List(Of Integer)
        Get
            ' Order follows the checked items in the list; with nothing checked the result is an
            ' empty list, not Nothing.
            Dim lst As New List(Of Integer)
            For Each c In clbClients.CheckedItems
                lst.Add(CType(c.value, ComboObj).ID)
            Next
            Return lst
        End Get
    End Property

    Public ReadOnly Property UserIDs As List(Of Integer)
        Get
            Dim lst As New List(Of Integer)
            For Each c In clbUsers.CheckedItems
                lst.Add(CType(c.value, ComboObj).ID)
            Next
            Return lst
        End Get
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a modally shown form and hands this value back to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkAllClient_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllClient.CheckedChanged
        ' Reassigning here raises the event once more, then stops because the value no longer
        ' changes, so the box always reads checked.
        chkAllClient.Checked = True
    End Sub

    Private Sub UnCheckAllClient_CheckedChanged(sender As Object, e As EventArgs) Handles UnCheckAllClient.CheckedChanged
        ' Same pinning as the check-all box, but held unchecked.
        UnCheckAllClient.Checked = False
    End Sub
    Private Sub chkAllUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllUser.CheckedChanged
        chkAllUser.Checked = True
    End Sub

    Private Sub uncheckAllUser_CheckedChanged(sender As Object, e As EventArgs) Handles uncheckAllUser.CheckedChanged
        uncheckAllUser.Checked = False
    End Sub

    ''' <summary>
    ''' Shared by all four Click handlers; an empty list leaves nothing to set.
    ''' </summary>
    Private Sub SetAllChecked(clb As CheckedListBoxControl, [checked] As Boolean)
        For i As Integer = 0 To clb.Items.Count - 1
            clb.SetItemChecked(i, [checked])
        Next
    End Sub

    Private Sub chkAllClient_Click(sender As Object, e As EventArgs) Handles chkAllClient.Click
        chkAllClient.Checked = True
        SetAllChecked(clbClients, True)
    End Sub

    Private Sub UnCheckAllClient_Click(sender As Object, e As EventArgs) Handles UnCheckAllClient.Click
        UnCheckAllClient.Checked = False
        SetAllChecked(clbClients, False)
    End Sub
    Private Sub chkAllUser_Click(sender As Object, e As EventArgs) Handles chkAllUser.Click
        chkAllUser.Checked = True
        SetAllChecked(clbUsers, True)
    End Sub

    Private Sub uncheckAllUser_Click(sender As Object, e As EventArgs) Handles uncheckAllUser.Click
        uncheckAllUser.Checked = False
        SetAllChecked(clbUsers, False)
    End Sub

End Class
