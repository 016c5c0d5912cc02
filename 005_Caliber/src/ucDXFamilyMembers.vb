' A user control that lists a contact's family members in a DevExpress grid and lets the user
' view, add, edit or soft-delete them through a frmFamilyMember dialog. LoadControl must run
' first: it stores the contact and read-only flag, binds the grid to the contact's FamilyMembers
' list, sets up the columns and hides rows whose State is DELETED. The toolbar handlers change the
' bound list or one of its items, refresh the grid and raise SomethingChanged. In read-only mode
' New, Edit and Delete are disabled, and a double-click opens the view dialog instead of the edit
' dialog.
Option Explicit On
Option Infer Off

Imports AlmeVo.Enums
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports CommonClasses

Public Class ucDXFamilyMembers
    Private _Contact As Contact
    Private _ReadOnly As Boolean = False

    Public Event SomethingChanged()

    Public Sub LoadControl(c As Contact, Optional bReadOnly As Boolean = False)
        _Contact = c
        _ReadOnly = bReadOnly

        tsbNew.Enabled = Not _ReadOnly

        ' Clearing the source first means a reload with the same list still rebinds the grid.
        gcMain.DataSource = Nothing

        ' The flag is set around the bind so any TriggerSomethingChanged call made during it
        ' raises no event.
        _IsLoading = True
        gcMain.DataSource = _Contact.FamilyMembers
        _IsLoading = False

        Dim lColumns As String() = New String() {"Name", "DOB", "Photo", "Notes"}
        Dim lColumnsCenter As String() = New String() {"DOB", "Photo"}

        For Each col As GridColumn In gvMain.Columns
            col.Visible = lColumns.Contains(col.FieldName)
            ' IndexOf gives -1 for fields not in the list, which also hides them; for example
            ' Photo gets index 2 and an unlisted field is hidden.
            col.VisibleIndex = lColumns.ToList().IndexOf(col.FieldName)
            col.Caption = FixColumnHeader(col.FieldName)
            col.OptionsColumn.ShowInCustomizationForm = col.Visible
            If lColumnsCenter.Contains(col.FieldName) Then
                col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If
            If col.FieldName = "Photo" Then
                ' The picture editor squeezes each photo to fit the cell, and a NullText of one
                ' space keeps empty photo cells blank.
                Dim pe As RepositoryItemPictureEdit = TryCast(gcMain.RepositoryItems.Add("PictureEdit"), RepositoryItemPictureEdit)
                pe.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                pe.NullText = " "
                col.ColumnEdit = pe
                col.MaxWidth = 80
            ElseIf col.FieldName = "DOB" Then
                col.MaxWidth = 80
            End If
        Next

        ' Deleted members stay in the list and are only hidden by this filter; the enum joins the
        ' string as its numeric value.
        gvMain.ActiveFilterString = "State <> " & ObjectStates.DELETED
        gvMain.BestFitColumns()
        gvMain.ClearSelection()
    End Sub

    ''' <summary>
    ''' Returns the field name unchanged, so each caption is the same as its field name.
    ''' </summary>
    Public Function FixColumnHeader(fn As String) As String
        Dim v As String = fn
        Return fn
    End Function

    Private Sub tsbView_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        ' A negative handle means no data row is focused, for example a group row, so nothing
        ' opens.
        If gvMain.FocusedRowHandle >= 0 Then
            Dim f As FamilyMember = gvMain.GetRow(gvMain.FocusedRowHandle)
            Dim frm As New frmFamilyMember(f, True)
            frm.ShowDialog()
        End If
    End Sub
    Private Sub tsbNew_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim f As FamilyMember = Nothing
        Dim frm As New frmFamilyMember(f, False)
        If frm.ShowDialog() = DialogResult.OK Then
            ' On OK the dialog's NewFamilyMember is appended to the bound list, and RefreshData
            ' then shows it.
            _Contact.FamilyMembers.Add(frm.NewFamilyMember)
            gvMain.RefreshData()
            gvMain.BestFitColumns()
            TriggerSomethingChanged()
        End If
    End Sub
    Private Sub tsbEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim f As FamilyMember = gvMain.GetRow(gvMain.FocusedRowHandle)
            ' The dialog edits the focused member in place, so refreshing the grid is all that is
            ' needed afterwards.
            Dim frm As New frmFamilyMember(f, _ReadOnly)
            If frm.ShowDialog() = DialogResult.OK Then
                gvMain.RefreshData()
                gvMain.BestFitColumns()
                TriggerSomethingChanged()
            End If
        End If
    End Sub
    Private Sub tsbDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            If MsgBox("Are you sure you want to delete this family member?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim f As FamilyMember = gvMain.GetRow(gvMain.FocusedRowHandle)
                ' This is a soft delete: the item keeps its place in the list, and the State
                ' filter hides it.
                f.State = ObjectStates.DELETED
                gvMain.RefreshData()
                gvMain.BestFitColumns()
                TriggerSomethingChanged()
            End If
        End If
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        If _ReadOnly Then
            tsbView.PerformClick()
        Else
            tsbEdit.PerformClick()
        End If
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As System.Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        tsbView.Enabled = e.FocusedRowHandle >= 0
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
    End Sub

    Private Sub gvMain_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles gvMain.CustomDrawCell
        If e.Column.FieldName = "DOB" Then
            ' GetDataSourceRowIndex maps the row handle to a list index, because hidden deleted
            ' rows and sorting shift visible positions. For example, if list item 1 is deleted,
            ' visible row 1 is list item 2.
            If Not _Contact.FamilyMembers(gvMain.GetDataSourceRowIndex(e.RowHandle)).DOBSet Then
                e.DisplayText = ""
            End If
        End If
    End Sub

    Private _IsLoading As Boolean = False

    Private Sub TriggerSomethingChanged()
        ' Skips the event while the grid is being bound.
        If _IsLoading Then Exit Sub
        RaiseEvent SomethingChanged()
    End Sub

End Class
