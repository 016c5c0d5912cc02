' Shows a contact's pets in a DevExpress grid with toolbar buttons to view, add, edit and delete
' them. LoadControl must run first: it stores the contact and read-only flag, binds the grid to
' the contact's Pets collection and sets up the columns. The toolbar handlers open frmPet on the
' focused row, refresh the grid and raise SomethingChanged through TriggerSomethingChanged.
' Deleting only marks a pet's State as Deleted, and the grid filter then hides it.
Imports DevExpress.XtraBars
Imports Caliber.Base
Imports CommonClasses
Imports AlmeVo.Enums
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class ucDXPets
    Private _Contact As Contact
    Private _ReadOnly As Boolean = False
    Public Event SomethingChanged()
    ''' <summary>
    ''' While True, TriggerSomethingChanged raises no event; only set around the data binding.
    ''' </summary>
    Private _IsLoading As Boolean = False

#Region "Initialization"
    Public Sub LoadControl(c As Contact, Optional bReadOnly As Boolean = False)
        _Contact = c
        Me._ReadOnly = bReadOnly
        tsbNew.Enabled = Not _ReadOnly

        ' Clearing the source first makes the grid rebind and rebuild its columns even when the
        ' same collection is passed again.
        gcMain.DataSource = Nothing
        _IsLoading = True
        gcMain.DataSource = _Contact.Pets
        _IsLoading = False

        Dim sColsToShow() As String = {"Type", "Name", "Breed", "Size", "LicenseNumber", "Photo", "Notes"}
        Dim sLeftAlign() As String = {"Photo"}

        ' Fields not in sColsToShow get IndexOf -1, which hides them and keeps them out of the
        ' customization form; the listed ones take their array position as display order.
        For Each gc As GridColumn In gvMain.Columns
            gc.Visible = sColsToShow.Contains(gc.FieldName)
            gc.VisibleIndex = sColsToShow.ToList.IndexOf(gc.FieldName)
            gc.Caption = FixColumnHeader(gc.FieldName)
            gc.OptionsColumn.ShowInCustomizationForm = gc.Visible

            If sLeftAlign.Contains(gc.FieldName) Then
                gc.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                gc.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            End If

            If gc.FieldName = "Photo" Then
                Dim oRI As RepositoryItemPictureEdit
                ' Each call to LoadControl adds a new picture repository item; Zoom scales the
                ' photo to fit the cell, and a single space shows for pets without a photo.
                oRI = TryCast(Me.gcMain.RepositoryItems.Add("PictureEdit"), RepositoryItemPictureEdit)
                oRI.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
                oRI.NullText = " "
                gc.ColumnEdit = oRI
                gc.MaxWidth = 80
            End If

        Next

        ' Pets marked Deleted stay in the collection but are filtered out of view.
        gvMain.ActiveFilterString = "State <> " & ObjectStates.Deleted
        gvMain.BestFitColumns()
        gvMain.ClearSelection()
        ' With no row focused, view, edit and delete stay unusable until the user picks a row.
        gvMain.FocusedRowHandle = -1
    End Sub

    Public Function FixColumnHeader(fn As String) As String
        Select Case fn
            Case "LicenseNumber"
                Return "License #"

            Case Else
                Return fn

        End Select
    End Function
#End Region

#Region "ToolStrip"
    Private Sub tsbView_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbView.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim p As Pet = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Pet)
            Dim z As New frmPet(p, True)
            z.ShowDialog()
        End If
    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim p As Pet = Nothing
        ' A Nothing pet opens the form for a new entry; the created pet comes back through NewPet.
        Dim z As New frmPet(p, False)
        If z.ShowDialog() = DialogResult.OK Then
            _Contact.Pets.Add(z.NewPet)
            gvMain.RefreshData()
            TriggerSomethingChanged()
        End If
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim p As Pet = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Pet)
            Dim z As New frmPet(p, _ReadOnly)
            If z.ShowDialog() = DialogResult.OK Then
                gvMain.RefreshData()
                TriggerSomethingChanged()
            End If
        End If
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            If MsgBox("Are you sure you want to delete this pet?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                ' Only marks the pet; the filter from LoadControl hides it after the refresh.
                CType(gvMain.GetRow(gvMain.FocusedRowHandle), Pet).State = ObjectStates.Deleted
                gvMain.RefreshData()
                TriggerSomethingChanged()
            End If
        End If
    End Sub
#End Region

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        If _ReadOnly Then
            ' Routes through the toolbar handlers so double-click follows the same focused-row
            ' check and dialog logic.
            tsbView.PerformClick()
        Else
            tsbEdit.PerformClick()
        End If
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        tsbView.Enabled = e.FocusedRowHandle >= 0
        ' Edit and delete need both a focused row and an editable control.
        tsbEdit.Enabled = (e.FocusedRowHandle >= 0) And Not (_ReadOnly)
        tsbDelete.Enabled = (e.FocusedRowHandle >= 0) And Not (_ReadOnly)
    End Sub

    Private Sub TriggerSomethingChanged()
        If _IsLoading Then Exit Sub
        RaiseEvent SomethingChanged()
    End Sub

End Class
