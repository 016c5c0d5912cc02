' Shows one client's account categories in a list and saves the order the user arranges for
' reports. The constructor stores the client ID and then loads the list, which starts sorted by
' report display order and then by name. The user can move items up or down or re-sort the whole
' list, and the up/down buttons are re-enabled after each change through the selection handler.
' Save writes each item's list position back in one batch and closes the dialog as OK.
Imports AlmeVo
Imports SharedObjects

Public Class frmCategoryOrder

    Private mClientID As Integer = 0

    Public Sub New(ByVal iClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' The client ID must be set before LoadCategories runs, because the load query and the
        ' later save statements are both built from it.
        mClientID = iClientID
        LoadCategories()

    End Sub

    Private Sub LoadCategories()

        Try
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC LoadClientAccountCategories " & xNullFunctions.iNull(mClientID, 1, True)
            If Not Globals.DT.SelectFill(sSQL, "Cats", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
            ' Ties in display order fall back to alphabetical order, so two categories that both
            ' have order 0 appear by name.
            For Each oRow As DataRow In ds.Tables("Cats").Select("", "ReportDisplayOrder, CategoryName")
                Dim oCat As New ComboObj(CInt(xNullFunctions.iNull(oRow("AcctCategoryID"), 0, True)), xNullFunctions.sNull(oRow("CategoryName"), 0, True), xNullFunctions.iNull(oRow("ReportDisplayOrder"), 0, True))
                lstCategories.Items.Add(oCat)
            Next
            ' Called directly because loading does not select anything. With SelectedIndex at -1,
            ' Up is disabled, and Down is enabled only when the list has items (-1 < Count-1).
            lstCategories_SelectedIndexChanged(Me, EventArgs.Empty)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If lstCategories.SelectedItem IsNot Nothing Then
            Dim objItem As ComboObj = lstCategories.SelectedItem
            Dim index As Integer = lstCategories.SelectedIndex
            lstCategories.Items.Remove(objItem)
            ' The index is taken before the item is removed, so inserting at index-1 puts the item
            ' one slot earlier. Up is enabled only for indexes above 0, so the insert position is
            ' never negative.
            lstCategories.Items.Insert(index - 1, objItem)
            lstCategories.SelectedItem = objItem
        End If
    End Sub
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If lstCategories.SelectedItem IsNot Nothing Then
            Dim objItem As ComboObj = lstCategories.SelectedItem
            Dim index As Integer = lstCategories.SelectedIndex
            lstCategories.Items.Remove(objItem)
            ' This mirrors Up. Down is enabled only below the last index, so index+1 never passes
            ' the item count after removal.
            lstCategories.Items.Insert(index + 1, objItem)
            lstCategories.SelectedItem = objItem
        End If
    End Sub
    Private Sub lstCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCategories.SelectedIndexChanged
        'Enable/Disable the move up/down buttons based on the selection
        If lstCategories.SelectedIndex > 0 Then
            btnUp.Enabled = True
        Else
            btnUp.Enabled = False
        End If
        If lstCategories.SelectedIndex < lstCategories.Items.Count - 1 Then
            btnDown.Enabled = True
        Else
            btnDown.Enabled = False
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim iIndex As Integer = 0
        Dim arrSQL As New ArrayList
        Dim sSQL As String = ""
        ' Positions are numbered from 0 in the current list order, so the third item is saved with
        ' order 2; Tag gets the same value.
        For Each oItem As ComboObj In lstCategories.Items
            oItem.Tag = iIndex
            sSQL = "EXEC SaveReportCategoryOrder " & xNullFunctions.iNull(oItem.ID, 1, True) & ", " & xNullFunctions.iNull(mClientID, 1, True) & ", " & xNullFunctions.iNull(iIndex, 1, True)
            arrSQL.Add(sSQL)
            iIndex += 1
        Next
        If arrSQL.Count > 0 Then
            Dim sError As String = ""
            ' On failure, the dialog stays open so the user can retry or cancel.
            If Not Globals.DT.ExecuteMultiple(arrSQL, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim oTempItems As New List(Of ComboObj)
        For i As Integer = 0 To lstCategories.ItemCount - 1
            oTempItems.Add(DirectCast(lstCategories.Items.Item(i), ComboObj))
        Next
        ' The list is rebuilt in ComboObj's own sort order, and then the button states are
        ' refreshed.
        oTempItems.Sort()
        lstCategories.Items.Clear()
        For Each oI In oTempItems
            lstCategories.Items.Add(oI)
        Next
        lstCategories_SelectedIndexChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub frmCategoryOrder_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient is repainted across the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
