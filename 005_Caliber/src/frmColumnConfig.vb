''' <summary>
''' Edits the unit selection grid's columns (frmUnitSelection.DisplayCol: shown or not, and their
''' order) and whether addresses sort by street number. ColumnArraylist holds the edited columns
''' in their new order, DisplayOrder counting from 1.
''' </summary>
Public Class frmColumnConfig
    Inherits Form

    ''' <summary>
    ''' Stays Nothing until btnOK_Click fills it, so after Cancel ColumnArraylist returns Nothing.
    ''' </summary>
    Private mColumns As ArrayList
    Friend WithEvents clstColumns As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Friend WithEvents chkSortAddressesByStreetNumber As New DevExpress.XtraEditors.CheckEdit With {.Dock = DockStyle.Bottom}
    Friend WithEvents btnUp As New Button With {.Text = "Up"}
    Friend WithEvents btnDown As New Button With {.Text = "Down"}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal columns As ArrayList, ByVal sortAddressesByStreetNumber As Boolean)
        Text = "Column Settings"
        Size = New Size(360, 420)
        StartPosition = FormStartPosition.CenterParent
        chkSortAddressesByStreetNumber.Text = "Sort addresses by street number"
        chkSortAddressesByStreetNumber.Checked = sortAddressesByStreetNumber
        Dim side As New FlowLayoutPanel With {.Dock = DockStyle.Right, .AutoSize = True, .FlowDirection = FlowDirection.TopDown}
        side.Controls.AddRange(New Control() {btnUp, btnDown})
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(clstColumns)
        Controls.Add(side)
        Controls.Add(chkSortAddressesByStreetNumber)
        Controls.Add(bottom)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
        clstColumns.DisplayMember = "DisplayName"
        ' The list shows the columns in their current DisplayOrder, whatever order the ArrayList
        ' holds them in; OrderBy keeps ties in input order.
        Dim ordered = columns.Cast(Of frmUnitSelection.DisplayCol)().OrderBy(Function(c) c.DisplayOrder).ToList()
        For Each c As frmUnitSelection.DisplayCol In ordered
            ' Each column's Visible flag becomes its check mark.
            clstColumns.Items.Add(c, c.Visible)
        Next
    End Sub

    ''' <summary>Until OK is clicked, Nothing.</summary>
    Public ReadOnly Property ColumnArraylist As ArrayList
        Get
            Return mColumns
        End Get
    End Property

    Private Sub MoveItem(ByVal delta As Integer)
        Dim i As Integer = clstColumns.SelectedIndex
        ' Does nothing when no line is selected or the move would leave the list, for example Up
        ' on the first line (0 - 1 < 0) or Down on the last.
        If i < 0 OrElse i + delta < 0 OrElse i + delta >= clstColumns.Items.Count Then Return
        Dim item As Object = clstColumns.Items(i)
        ' The check mark belongs to the list position, not the item, so it is saved before
        ' RemoveAt and put back after Insert.
        Dim isChecked As Boolean = clstColumns.GetItemChecked(i)
        clstColumns.Items.RemoveAt(i)
        clstColumns.Items.Insert(i + delta, item)
        clstColumns.SetItemChecked(i + delta, isChecked)
        ' Reselecting the moved line lets repeated Up or Down clicks keep moving the same column.
        clstColumns.SelectedIndex = i + delta
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        MoveItem(-1)
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        MoveItem(1)
    End Sub

    ''' <summary>
    ''' The handler runs before the OK DialogResult closes the form, so ColumnArraylist is filled by
    ''' the time ShowDialog returns.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        mColumns = New ArrayList
        For i As Integer = 0 To clstColumns.Items.Count - 1
            Dim c As frmUnitSelection.DisplayCol = CType(clstColumns.Items(i), frmUnitSelection.DisplayCol)
            ' The list position becomes the order, counting from 1: the column on the third line
            ' gets DisplayOrder 3.
            c.DisplayOrder = i + 1
            c.Visible = clstColumns.GetItemChecked(i)
            mColumns.Add(c)
        Next
    End Sub
End Class
