' A user control that lets the user view and edit a unit account's emergency contacts in a grid.
' It works on a private list of `Clone` results rather than the account's own list, and callers
' read the edits back through `EmergencyContacts`. `LoadControl` must run first: it fills that
' list, binds it, sets up the columns and hides deleted rows with a filter. The toolbar handlers
' then add, edit, soft-delete and reorder entries, and `ReorderEmergencyContacts` keeps
' `DisplayOrder` contiguous. Changes are announced through `SomethingChanged`, which is suppressed
' while loading.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Common_Objects
Imports AlmeVo.Enums

Public Class ucEmergencyContacts
    Private _CurUnitAccount As UnitAccount
    Private _ReadOnly As Boolean = False
    ''' <summary>
    ''' The list bound to the grid. It is replaced on every `LoadControl`, so a reference taken from
    ''' `EmergencyContacts` before a reload no longer matches the grid.
    ''' </summary>
    Private _EmergencyContacts As New List(Of EmergencyContact)
    ''' <summary>
    ''' Set only around the data source assignment, so that row-count events raised by binding do
    ''' not fire `SomethingChanged`.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Public ReadOnly Property EmergencyContacts() As List(Of EmergencyContact)
        Get
            Return _EmergencyContacts
        End Get
    End Property

    Public Event SomethingChanged()

    Public Sub LoadControl(ua As UnitAccount, bReadOnly As Boolean)
        _CurUnitAccount = ua
        _ReadOnly = bReadOnly

        ' The account is only asked to load when its list is empty, so an account with no stored
        ' contacts is queried again on every call.
        If _CurUnitAccount.EmergencyContacts.Count = 0 Then
            _CurUnitAccount.LoadEmergencyContacts("")
        End If

        _EmergencyContacts = New List(Of EmergencyContact)
        For Each ec In _CurUnitAccount.EmergencyContacts
            _EmergencyContacts.Add(ec.Clone)
        Next

        tsbNew.Enabled = Not _ReadOnly

        ' Load datasources
        _IsLoading = True
        gcMain.DataSource = _EmergencyContacts
        _IsLoading = False

        ' Set Column Visibility
        Dim arrColumns() As String = New String() {"Name", "PrimaryPhone", "SecondaryPhone", "Email", "Relationship"}

        For Each gc As GridColumn In gvMain.Columns
            ' A column missing from `arrColumns` gets a `VisibleIndex` of -1 and stays hidden. The
            ' others appear in array order, e.g. Email lands at index 3.
            gc.Visible = arrColumns.Contains(gc.FieldName)
            gc.VisibleIndex = arrColumns.ToList().IndexOf(gc.FieldName)
            gc.Caption = FixColumnHeader(gc.FieldName)
        Next

        ' Deleted contacts stay in the list but are filtered out, so grid row handles count only
        ' the visible rows and can differ from list indices.
        gvMain.ActiveFilterString = "State <> " & ObjectStates.Deleted
        gvMain.BestFitColumns()

        gvMain.ClearSelection()
    End Sub

    Public Function FixColumnHeader(fn As String) As String
        Select Case fn
            Case "PrimaryPhone"
                Return "Primary Phone"
            Case "SecondaryPhone"
                Return "Secondary Phone"
            Case Else
                Return fn
        End Select
    End Function

#Region "ToolStrip"

    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim frm As New frmEmergencyContact(Nothing)
        If frm.ShowDialog = DialogResult.OK Then
            Dim ec As EmergencyContact = frm.EC
            ' The count includes deleted entries, e.g. three entries with one deleted give 3 while
            ' visible rows are numbered 0 and 1. The gap stays until the next reorder.
            ec.DisplayOrder = _EmergencyContacts.Count
            _EmergencyContacts.Add(ec)
            gvMain.RefreshData()
            gvMain.BestFitColumns()
        End If
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim ec As EmergencyContact = gvMain.GetRow(gvMain.FocusedRowHandle)

            Dim frm As New frmEmergencyContact(ec)
            If frm.ShowDialog = DialogResult.OK Then
                gvMain.RefreshData()
                gvMain.BestFitColumns()
                TriggerSomethingChanged()
            End If
        End If
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            If MsgBox("Are you sure you want to delete this emergency contact?", vbQuestion + vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim ec As EmergencyContact = gvMain.GetRow(gvMain.FocusedRowHandle)
                ' The contact stays in the list marked `Deleted` so the removal can be read back
                ' by the caller. -1 places it outside the numbering.
                ec.State = ObjectStates.Deleted
                ec.DisplayOrder = -1
                ReorderEmergencyContacts()
                gvMain.RefreshData()
                gvMain.BestFitColumns()
            End If
        End If
    End Sub

    Private Sub tsbUp_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbUp.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim iRow As Integer = gvMain.FocusedRowHandle
            Dim ec As EmergencyContact = gvMain.GetRow(iRow)
            Dim iIndex As Integer
            If iRow > 0 Then
                ' Row handles are filtered positions, so the list index of the visible neighbour
                ' is looked up. Any deleted entries between the two are stepped over.
                iIndex = _EmergencyContacts.IndexOf(gvMain.GetRow(iRow - 1))
                _EmergencyContacts.Remove(ec)
                ' Inserting at the neighbour's index puts `ec` just before it, e.g. moving C up in
                ' [A,B,C]: index 1, remove C, insert at 1 gives [A,C,B].
                _EmergencyContacts.Insert(iIndex, ec)
                gvMain.RefreshData()
                gvMain.FocusedRowHandle = iRow - 1
                ReorderEmergencyContacts()
                TriggerSomethingChanged()
            End If
        End If
    End Sub

    Private Sub tsbDown_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDown.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim iRow As Integer = gvMain.FocusedRowHandle
            Dim ec As EmergencyContact = gvMain.GetRow(iRow)
            Dim iIndex As Integer
            If iRow < gvMain.RowCount - 1 Then
                ' The index is taken before `Remove`, which shifts the neighbour down by one, so
                ' `ec` lands just after it, e.g. moving A down in [A,B,C]: index 1, [B,C], insert
                ' gives [B,A,C].
                iIndex = _EmergencyContacts.IndexOf(gvMain.GetRow(iRow + 1))
                _EmergencyContacts.Remove(ec)
                _EmergencyContacts.Insert(iIndex, ec)
                gvMain.RefreshData()
                gvMain.FocusedRowHandle = iRow + 1
                ReorderEmergencyContacts()
                TriggerSomethingChanged()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renumbers non-deleted contacts 0..n-1 in list order and marks each unchanged one `Modified`.
    ''' As a result, any reorder flags every live contact for saving, not just the moved one.
    ''' </summary>
    Private Sub ReorderEmergencyContacts()
        Dim iDisplayOrder As Integer = 0
        For i As Integer = 0 To _EmergencyContacts.Count - 1
            Dim ec As EmergencyContact = _EmergencyContacts(i)
            If ec.State <> ObjectStates.Deleted Then
                ec.DisplayOrder = iDisplayOrder
                If ec.State = ObjectStates.Unchanged Then ec.State = ObjectStates.Modified
                iDisplayOrder += 1
            End If
        Next
    End Sub

#End Region

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        tsbEdit.PerformClick()
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        ' Read-only keeps all four buttons disabled whatever row is focused.
        tsbUp.Enabled = e.FocusedRowHandle > 0 And Not _ReadOnly
        tsbDown.Enabled = e.FocusedRowHandle < gvMain.RowCount - 1 And Not _ReadOnly
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
    End Sub

    Private Sub gvMain_RowCountChanged(sender As Object, e As EventArgs) Handles gvMain.RowCountChanged
        TriggerSomethingChanged()
    End Sub

    ''' <summary>
    ''' The single gate for `SomethingChanged`, so the loading flag applies to every change source.
    ''' </summary>
    Private Sub TriggerSomethingChanged()
        If Not _IsLoading Then
            RaiseEvent SomethingChanged()
        End If
    End Sub

End Class
