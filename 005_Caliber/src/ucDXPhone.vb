' Edits a caller-owned list of Phone objects in a grid. LoadControl stores the list, the read-only
' flag and the reference type, then SetDataSource binds the list, fills each phone's display name
' from ListOfNames and sets up the columns. Toolbar buttons open frmPhone to view, add or edit a
' phone. Delete only marks a phone's State as Deleted, and the grid filter then hides it. Changes
' raise SomethingChanged unless a rebind is under way, and ListOfNames must be filled before
' loading or the name column stays blank.
Imports System.Diagnostics.Eventing
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.Enums

Public Class ucDXPhone

    ''' <summary>
    ''' Holds display text with a NameOptions value as each item's Value; it feeds both the name
    ''' column and frmPhone.
    ''' </summary>
    Public Property ListOfNames As List(Of ListItem) = New List(Of ListItem)

    Private _ReadOnly As Boolean = False
    Private _Phones As List(Of Phone) = New List(Of Phone)
    Private _RefType As ObjectTypes = ObjectTypes.Phones
    ''' <summary>
    ''' The list reference itself is kept, so additions and deletion marks made here show up in the
    ''' caller's list.
    ''' </summary>
    Public Sub LoadControl(ByRef listPhones As List(Of Phone), ByVal bReadOnly As Boolean, ByVal reftype As ObjectTypes)
        _RefType = reftype
        _Phones = listPhones
        _ReadOnly = bReadOnly
        tsbNew.Enabled = Not (_ReadOnly)
        SetDataSource()
    End Sub

    Private Sub SetDataSource()
        ' Clearing first means assigning the same list instance again after an add still gives a
        ' fresh bind.
        gcMain.DataSource = Nothing
        For Each phone In _Phones
            phone.NameOptionName = GetNameOptionName(phone.NameOption)
        Next
        ' While this flag is set, SomethingChanged is suppressed during binding.
        _IsLoading = True
        gcMain.DataSource = _Phones
        _IsLoading = False

        Dim visibleFields() As String = New String() {"AreaCode", "Number", "Extension", "PhoneTypeName", "NameOptionName", "IsPrimary", "IsSecondary"}
        Dim centerFields() As String = New String() {"AreaCode", "Extension", "PhoneTypeName", "IsPrimary", "IsSecondary"}
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
            col.Visible = visibleFields.Contains(col.FieldName)
            ' Hidden columns get IndexOf's -1, which also hides them, and visible ones follow the
            ' array order, so Number gets index 1.
            col.VisibleIndex = visibleFields.ToList.IndexOf(col.FieldName)
            col.Caption = FixColumnHeader(col.FieldName)
            col.OptionsColumn.ShowInCustomizationForm = col.Visible
            If centerFields.Contains(col.FieldName) Then
                col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If
        Next
        ' Deleted phones stay in the list and are only hidden here; the enum is concatenated as
        ' its numeric value.
        gvMain.ActiveFilterString = "State <> " & ObjectStates.Deleted
        gvMain.BestFitColumns()
        gvMain.ClearSelection()
    End Sub

    Public Function FixColumnHeader(ByVal fn As String) As String

        Select Case fn
            Case "AreaCode"
                Return "Area Code"
            Case "Extension"
                Return "Ext"
            Case "PhoneTypeName"
                Return "Type"
            Case "NameOptionName"
                Return "Name"
            Case "IsPrimary"
                Return "Primary"
            Case "IsSecondary"
                Return "Secondary"
            Case Else
                Return fn
        End Select

    End Function

    ''' <summary>
    ''' Returns the text of the first item whose Value converts to the option, or an empty string
    ''' when none match, such as when ListOfNames is still empty.
    ''' </summary>
    Private Function GetNameOptionName(nOption As NameOptions) As String

        For Each item In ListOfNames
            If CInt(item.Value) = nOption Then
                Return item.Text
            End If
        Next
        Return ""
    End Function

    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        If gvMain.FocusedRowHandle < 0 Then Exit Sub
        Dim p As Phone = gvMain.GetRow(gvMain.FocusedRowHandle)
        Dim frm As New frmPhone(p, ListOfNames, True)
        frm.ShowDialog()
    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        ' The form gets no existing phone; on OK its NewPhone is stamped with the reference type
        ' and appended, and then the grid is rebound.
        Dim p As Phone = Nothing
        Dim frm As New frmPhone(p, ListOfNames, False)
        If frm.ShowDialog() = DialogResult.OK Then
            frm.NewPhone.RefType = _RefType
            _Phones.Add(frm.NewPhone)
            SetDataSource()
            TriggerSomethingChanged()
        End If
    End Sub

    Public Event SomethingChanged()

    Private Sub TriggerSomethingChanged()
        If _IsLoading = False Then
            RaiseEvent SomethingChanged()
        End If
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If gvMain.FocusedRowHandle < 0 Then Exit Sub
        Dim p As Phone = gvMain.GetRow(gvMain.FocusedRowHandle)
        ' The form receives the row's Phone object itself, and on OK only a redraw follows, so
        ' nothing is copied back here.
        Dim frm As New frmPhone(p, ListOfNames, _ReadOnly)
        If frm.ShowDialog() = DialogResult.OK Then
            gvMain.RefreshData()
            TriggerSomethingChanged()
        End If
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        ' OrElse short-circuits, so no prompt appears when no row is focused.
        If gvMain.FocusedRowHandle < 0 OrElse MsgBox("Are you sure you want to delete this phone number?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") <> MsgBoxResult.Yes Then Exit Sub
        Dim p As Phone = gvMain.GetRow(gvMain.FocusedRowHandle)
        ' This is a soft delete: the item remains in the shared list with State Deleted.
        p.State = ObjectStates.Deleted
        gvMain.RefreshData()
        TriggerSomethingChanged()
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        If _ReadOnly Then
            ' PerformClick goes through the buttons' handlers, so their focused-row checks still
            ' apply.
            tsbView.PerformClick()
        Else
            tsbEdit.PerformClick()
        End If
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        tsbView.Enabled = e.FocusedRowHandle >= 0
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not (_ReadOnly)
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not (_ReadOnly)
    End Sub

    ''' <summary>
    ''' Builds the name choices in order; with fn1="A", ln1="X", fn2="B" and ent="" you get "A X",
    ''' "B " plus ln2, then dn as DefinedName. If there are no first names and no entity, ln1 alone
    ''' is offered as Name1Only.
    ''' </summary>
    Public Sub UpdateListOfNames(fn1 As String, ln1 As String, fn2 As String, ln2 As String, ent As String, dn As String)
        ListOfNames.Clear()
        If fn1 <> "" Then ListOfNames.Add(New ListItem(fn1 & " " & ln1, NameOptions.Name1Only))
        If fn2 <> "" Then ListOfNames.Add(New ListItem(fn2 & " " & ln2, NameOptions.Name2Only))
        If ent <> "" Then ListOfNames.Add(New ListItem(ent, NameOptions.EntityName))
        If ent = "" And fn1 <> "" And fn2 <> "" Then ListOfNames.Add(New ListItem(dn, NameOptions.DefinedName))
        If fn1 = "" And fn2 = "" And ln1 <> "" And ent = "" Then ListOfNames.Add(New ListItem(ln1, NameOptions.Name1Only))
    End Sub

    ''' <summary>
    ''' This also empties the caller's list, since it is shared, and it raises no SomethingChanged.
    ''' </summary>
    Public Sub ClearRows()
        _Phones.Clear()
        gvMain.RefreshData()
    End Sub

    ''' <summary>
    ''' Set only around the data-source assignment in SetDataSource.
    ''' </summary>
    Private _IsLoading As Boolean = False

End Class
