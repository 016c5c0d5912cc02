''' <summary>
''' Lets the user choose the divisions of the employee passed to the constructor by editing that
''' employee's DivisionIDs. On load it fills a checked list from the LoadDivisions procedure,
''' keeping only the divisions a division admin manages, and pre-checks those the employee already
''' has. OK rewrites the listed IDs and closes with OK, while Cancel closes without changing them.
''' </summary>
Public Class frmSelectDivisions
    Dim curEmp As Common_Objects.Employee
    Sub New(ByVal emp As Common_Objects.Employee)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        curEmp = emp
    End Sub

    Private Sub frmSelectDivisions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ds As DataSet = New DataSet
        Dim err As String = ""
        Dim sql As String = ""

        ' A null RefID for the current user is sent as 1.
        sql = "EXEC LoadDivisions " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", 0"
        If Not Globals.DT.SelectFill(sql, "Div", ds, err) Then
            MsgBox(err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' The list stays empty on failure, so OK is disabled and the employee's divisions
            ' stay as they are.
            btnSelect.Enabled = False
            Return
        End If

        For Each r As DataRow In ds.Tables("Div").Rows
            Dim ok As Boolean = False
            ' Division admins see only divisions in their own DivisionIDs, and other users see
            ' every row; a null DivisionID is treated as 0.
            If SharedObjects.Globals.gUsr.CheckIsDivisionAdminProperty() Then
                If SharedObjects.Globals.gUsr.DivisionIDs.Contains(AlmeVo.xNullFunctions.iNull(r("DivisionID"), 0, True)) Then ok = True
            Else
                ok = True
            End If
            If ok Then clstDivisions.Items.Add(New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(r("DivisionID"), 0, True)), AlmeVo.xNullFunctions.sNull(r("Name"), 0, True)))
        Next


        ' This runs after the list is filled, so each index matches its ComboObj.
        For i As Integer = 0 To clstDivisions.Items.Count - 1
            If curEmp.DivisionIDs.Contains(DirectCast(clstDivisions.Items(i), SharedObjects.ComboObj).ID) = True Then
                clstDivisions.SetItemChecked(i, True)
            End If
        Next

    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        ' Only divisions shown in the list are replaced, so any division the list filtered out
        ' for a division admin stays on the employee.
        For Each itm As SharedObjects.ComboObj In clstDivisions.Items
            curEmp.DivisionIDs.Remove(itm.ID)
        Next
        ' Adding after removal means an unchecked listed division ends up absent and a checked one
        ' is put back.
        For Each itm As SharedObjects.ComboObj In clstDivisions.CheckedItems
            curEmp.DivisionIDs.Add(itm.ID)
        Next

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectDivisions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        clstDivisions.CheckAll()
        ' Resetting to checked means an unchecking click fires this handler again, so every click
        ' checks all.
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        clstDivisions.UnCheckAll()
        ' Resetting to unchecked means every click unchecks all, with the reset firing this
        ' handler once more.
        chkUncheckAll.Checked = False
    End Sub
End Class
