' Shows a vendor's notes in a grid and lets the user view, add, edit or mark them deleted through
' a dialog form. LoadControl must run first: it stores the caller's note list, vendor ID and
' read-only flag, and binds that same list to the grid. The list is shared by reference, so notes
' added or changed here appear in the caller's list. After each change the grid is refreshed and
' SomethingChanged is raised so the host can react. Toolbar buttons, context-menu items and
' double-click all go through the same click handlers.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CommonClasses
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Public Class ucVendorNotes

    Private bReadOnly As Boolean = False
    Private Notes As New List(Of VendorNote)
    Private mVendorID As Integer

    Public Delegate Sub SomethingChangedEventHandler()
    Public Event SomethingChanged As SomethingChangedEventHandler

    ''' <summary>
    ''' Columns named in visibleCols are shown in that array's order, so NoteDate goes to position 0
    ''' and Category to position 4. Every other bound column is hidden. A filter hides rows whose
    ''' State equals 3. BestFitColumns runs before AdjustColumnBestFit because the width check reads
    ''' each column's best width.
    ''' </summary>
    Public Sub LoadControl(ByRef _Notes As List(Of VendorNote), ByRef _VendorID As Integer, _readOnly As Boolean)
        Notes = _Notes
        bReadOnly = _readOnly
        mVendorID = _VendorID

        ' In read-only mode only adding is blocked here. Edit and Delete are enabled or disabled
        ' in gvNotes_FocusedRowChanged.
        tsbNew.Enabled = Not bReadOnly

        gcNotes.DataSource = Notes

        Dim visibleCols As String() = {"NoteDate", "DisplayRating", "Note", "Author", "Category"}
        Dim centerCols As String() = {"NoteDate", "DisplayRating"}
        Dim dateCols As String() = {"NoteDate"}

        Dim col As GridColumn
        For Each col In gvNotes.Columns
            If visibleCols.Contains(col.FieldName) Then
                col.VisibleIndex = visibleCols.ToList.IndexOf(col.FieldName)
                col.Visible = True
            Else
                col.Visible = False
            End If

            If centerCols.Contains(col.FieldName) Then
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If

            If dateCols.Contains(col.FieldName) Then
                col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                col.DisplayFormat.FormatString = "M/d/yy h:mm tt"
            End If
        Next

        Dim activeFilterInfo As New ViewColumnFilterInfo(gvNotes.Columns("State"), New ColumnFilterInfo("[State] <> 3", ""))
        gvNotes.ActiveFilter.Add(activeFilterInfo)

        gvNotes.ClearSelection()
        gvNotes.BestFitColumns()
        AdjustColumnBestFit(gvNotes)
    End Sub

    ''' <summary>
    ''' Only the first selected row is opened. The form is built with False, and its result is
    ''' ignored, so nothing is saved back.
    ''' </summary>
    Private Sub tsbView_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsbView.ItemClick

        Dim selRows() As Integer = gvNotes.GetSelectedRows()
        If selRows.Count = 0 Then Exit Sub

        Dim vNote As VendorNote = gvNotes.GetRow(selRows(0))

        Dim frmNotes As New frmVendorNotes(vNote, False)
        frmNotes.LoadForm(0)
        frmNotes.ShowDialog()
        frmNotes.Dispose()

    End Sub

    ''' <summary>
    ''' The form starts with no note and creates one. Only on OK is that note tied to this vendor,
    ''' added to the shared list and shown by the refresh.
    ''' </summary>
    Private Sub tsbNew_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsbNew.ItemClick, AddNewNoteToolStripMenuItem.Click

        Dim vNote As VendorNote = Nothing
        Dim frmNotes As New frmVendorNotes(vNote, True)
        frmNotes.LoadForm(0)
        If frmNotes.ShowDialog() = Windows.Forms.DialogResult.OK Then
            vNote = frmNotes.Note
            vNote.VendorID = mVendorID

            Notes.Add(vNote)

            vNote.Type = AlmeVo.Enums.NoteTypes.Vendor
            vNote.RefID = mVendorID
            vNote.RefType = AlmeVo.Enums.ObjectTypes.Vendor
            gvNotes.RefreshData()
            RaiseEvent SomethingChanged()
        End If
        frmNotes.Dispose()
    End Sub

    Private Sub tsbEdit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsbEdit.ItemClick, EditNoteToolStripMenuItem.Click

        Dim iSelCount As Integer = gvNotes.GetSelectedRows().Count
        If iSelCount = 0 Then Exit Sub

        ' The form edits the row's own object, so changes made in the dialog reach the bound list
        ' without copying.
        Dim vNote As VendorNote = gvNotes.GetRow(gvNotes.GetSelectedRows(0))
        Dim frmNotes As New frmVendorNotes(vNote, True)
        vNote.Type = AlmeVo.Enums.NoteTypes.Vendor
        frmNotes.LoadForm(0)
        If frmNotes.ShowDialog() = Windows.Forms.DialogResult.OK Then
            vNote = frmNotes.Note
            gvNotes.RefreshData()
            RaiseEvent SomethingChanged()
        End If
        frmNotes.Dispose()
    End Sub

    Private Sub tsbDelete_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tsbDelete.ItemClick, DeleteNoteToolStripMenuItem.Click

        Dim iSelCount As Integer = gvNotes.GetSelectedRows().Count
        If iSelCount = 0 Then Exit Sub

        ' The note is flagged through its State rather than removed from the list. This keeps it
        ' in the caller's list with its new state.
        Dim vNote As Note = gvNotes.GetRow(gvNotes.GetSelectedRows(0))

        If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            vNote.State = AlmeVo.Enums.ObjectStates.Deleted
            gvNotes.RefreshData()
            RaiseEvent SomethingChanged()
        End If
    End Sub

    ''' <summary>
    ''' Double-click opens the read-only view when bReadOnly is set, and the editor otherwise.
    ''' </summary>
    Private Sub gvNotes_DoubleClick(Sender As Object, e As EventArgs) Handles gvNotes.DoubleClick
        If bReadOnly Then
            tsbView.PerformClick()
        Else
            tsbEdit.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Edit and Delete need a selection and an editable control. View needs only a selection.
    ''' </summary>
    Private Sub gvNotes_FocusedRowChanged(Sender As Object, e As EventArgs) Handles gvNotes.FocusedRowChanged
        tsbView.Enabled = gvNotes.GetSelectedRows().Count > 0
        tsbEdit.Enabled = gvNotes.GetSelectedRows().Count > 0 And Not bReadOnly
        tsbDelete.Enabled = gvNotes.GetSelectedRows().Count > 0 And Not bReadOnly
    End Sub

    ''' <summary>
    ''' Adds up each visible column's best width, plus 1 pixel per column when vertical lines are
    ''' shown. Auto width is turned on only when the view is wider than that total, so columns
    ''' stretch to fill the space. For example, best widths 80, 60, 200, 90 and 70 with lines give
    ''' 505. A 600-pixel view then turns auto width on, while a 450-pixel view keeps the best-fit
    ''' widths.
    ''' </summary>
    Private Sub AdjustColumnBestFit(ByRef view As GridView)
        Dim viewableWidth As Integer = 0
        Dim PaddingOffset As Integer = If(view.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)

        For Each col As GridColumn In view.VisibleColumns
            viewableWidth += col.GetBestWidth() + PaddingOffset
        Next

        view.OptionsView.ColumnAutoWidth = view.ViewRect.Width > viewableWidth
    End Sub

    ''' <summary>
    ''' In read-only mode the context menu is cancelled and never opens.
    ''' </summary>
    Private Sub cmnuNotes_Opening(sender As Object, e As CancelEventArgs) Handles cmnuNotes.Opening
        If Not bReadOnly Then
            EditNoteToolStripMenuItem.Enabled = gvNotes.GetSelectedRows().Count > 0
            DeleteNoteToolStripMenuItem.Enabled = gvNotes.GetSelectedRows().Count > 0
        Else
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Scans the grid's current rows for the first note whose NoteID matches. It selects and
    ''' focuses that row, then opens it in the editor. If nothing matches, nothing happens.
    ''' </summary>
    Public Sub SelectNote(iNoteID As Integer)
        For i As Integer = 0 To gvNotes.RowCount - 1
            Dim row As Note = gvNotes.GetRow(i)
            If row.NoteID = iNoteID Then
                gvNotes.ClearSelection()
                gvNotes.FocusedRowHandle = i
                gvNotes.SelectRow(i)
                tsbEdit.PerformClick()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns 0 when the grid object does not exist yet.
    ''' </summary>
    Public ReadOnly Property RowCount As Integer
        Get
            If gvNotes IsNot Nothing Then
                Return gvNotes.RowCount
            End If
            Return 0
        End Get
    End Property
End Class
