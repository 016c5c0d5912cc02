' Shows a contact's alternate addresses in a DevExpress grid and lets the user view, add, edit,
' soft-delete, print them, or pick one as the current address. LoadControl must run first: it
' stores the contact, unit and read-only flag that every toolbar handler reads, binds the grid to
' the contact's AlternateAddresses list and hides rows marked Deleted. Adding and editing go
' through frmAlternateAddress dialogs. When the dialog's current checkbox is ticked, or Switch is
' pressed, the chosen address is handed out through SwitchAddresses. Changes are made only on the
' in-memory objects and their ObjectState; the control itself persists nothing.
Imports AlmeVo
Imports CommonClasses
Imports Common_Objects

Public Class ucDXAlternateAddresses
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private _Contact As Contact
    Private _Unit As Unit
    Private _ReadOnly As Boolean = False

    ''' <summary>
    ''' Raised with the address chosen as current; because it is declared ByRef, a handler can
    ''' reassign the argument.
    ''' </summary>
    Public Event SwitchAddresses(ByRef altAddress As AlternateAddress)

    Public Sub LoadControl(ByVal c As Contact, ByVal u As Unit, Optional ByVal bReadOnly As Boolean = False)
        _Contact = c
        _Unit = u
        _ReadOnly = bReadOnly

        tsbNew.Enabled = Not _ReadOnly

        gcMain.DataSource = _Contact.AlternateAddresses

        ' The order of this list sets the column order. IndexOf gives "Start" VisibleIndex 2, and
        ' any field not in the list gets -1, which keeps it hidden.
        Dim listVisible As New List(Of String)(New String() {"IsDefault", "GetOneLineLong", "Start", "End"})
        Dim listColumnNamesCenter As New List(Of String)(New String() {"IsDefault", "Start", "End"})
        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns

            gc.Visible = listVisible.Contains(gc.FieldName)
            gc.VisibleIndex = listVisible.ToList.IndexOf(gc.FieldName)
            gc.Caption = FixColumnHeader(gc.FieldName)
            ' Hidden columns are also left out of the customization form, so the user cannot bring
            ' them back.
            gc.OptionsColumn.ShowInCustomizationForm = gc.Visible

            If listColumnNamesCenter.Contains(gc.FieldName) Then
                gc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                gc.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If

            gc.Caption = FixColumnHeader(gc.FieldName)
            If gc.FieldName = "IsDefault" Then
                gc.MaxWidth = 60
            End If
            If gc.FieldName = "Start" Or gc.FieldName = "End" Then
                gc.MaxWidth = 90
            End If
            If gc.FieldName = "GetOneLineLong" Then

                gc.Caption = "Alternate Address"
            End If
        Next

        ' Deleted addresses stay in the bound list with their state and are only filtered out of
        ' view. The enum's numeric value is concatenated into the filter text.
        gvMain.ActiveFilterString = "ObjectState <> " & Enums.ObjectStates.Deleted

        gvMain.BestFitColumns()


        ' With no focused row, gvMain_FocusedRowChanged sees a negative handle and leaves the row
        ' buttons disabled until the user picks a row.
        gvMain.ClearSelection()
        gvMain.FocusedRowHandle = -1


    End Sub
    ''' <summary>
    ''' Field names without a case are returned unchanged, so "Start" stays "Start". The
    ''' GetOneLineLong caption is overwritten afterwards in LoadControl.
    ''' </summary>
    Function FixColumnHeader(ByVal fn As String) As String
        Select Case fn
            Case "AddressOnOneLine"
                Return "Address"
            Case "IsDefault"
                Return "Default"
        End Select
        Return fn
    End Function

    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim a As AlternateAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
            ' Opened read-only and disposed by Using when it closes.
            Using alt As New frmAlternateAddress(a, _Unit, True)
                alt.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim a As AlternateAddress = Nothing
        ' Passing Nothing makes the dialog build a new address, which it exposes as NewAltAddress.
        Dim alt As New frmAlternateAddress(a, _Unit, False)

        If alt.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Only one default is kept, so existing defaults are cleared before the new one is
            ' added.
            If alt.NewAltAddress.IsDefault Then
                For Each altAdr As AlternateAddress In _Contact.AlternateAddresses
                    If altAdr.IsDefault Then
                        altAdr.IsDefault = False
                    End If
                Next
            End If
            _Contact.AlternateAddresses.Add(alt.NewAltAddress)
            ' Reloading rebinds the grid so the new row appears, and it also resets the focus to
            ' no row.
            LoadControl(_Contact, _Unit, _ReadOnly)

            If alt.chkCurrent.Checked Then
                RaiseEvent SwitchAddresses(alt.NewAltAddress)
            End If
        End If

    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim a As AlternateAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
            Dim alt As New frmAlternateAddress(a, _Unit, _ReadOnly)
            ' The dialog edits the address in place, so its old flag is captured first. Only a
            ' change from not default to default clears the others; if it was already the default,
            ' nothing else is touched.
            Dim bDefault As Boolean = a.IsDefault
            If alt.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Not bDefault And a.IsDefault Then
                    For Each altAdr As AlternateAddress In _Contact.AlternateAddresses
                        If (Not altAdr Is a) And altAdr.IsDefault Then
                            altAdr.IsDefault = False
                        End If
                    Next
                End If
                ' Marked Modified on any OK, even when nothing was changed.
                a.ObjectState = Enums.ObjectStates.Modified
                gvMain.RefreshData()
                gvMain.BestFitColumns()

                If alt.chkCurrent.Checked Then
                    RaiseEvent SwitchAddresses(a)
                End If
            End If

        End If

    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            If MsgBox("Are you sure you want to delete this alternate address?", vbYesNo + vbQuestion, "Confirm Delete") = vbYes Then
                Dim a As AlternateAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
                ' Soft delete: the object stays in the collection, and the grid filter hides it.
                a.ObjectState = Enums.ObjectStates.Deleted
                gvMain.RefreshData()
                gvMain.BestFitColumns()
            End If
        End If

    End Sub

    Private Sub tsbSwitch_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbSwitch.ItemClick
        If gvMain.FocusedRowHandle >= 0 Then
            Dim a As AlternateAddress = gvMain.GetRow(gvMain.FocusedRowHandle)
            RaiseEvent SwitchAddresses(a)
        End If

    End Sub

    Private Sub tsbPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        ' Uses the unit's client ID first and falls back to the contact's when there is no unit or
        ' its ID is 0.
        Dim ClientID As Integer = 0
        If _Unit IsNot Nothing Then
            ClientID = _Unit.ClientID
        End If
        If ClientID = 0 AndAlso _Contact IsNot Nothing Then
            ClientID = _Contact.ClientID
        End If
        Dim msg As String = ""
        Dim dgReport As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), gcMain, "Alternate Addresses", _Contact.DisplayName, 0, ClientID)

        ' On failure RunReport fills msg with the reason that is shown to the user.
        If dgReport.RunReport(msg) = False Then
            MsgBox(msg, vbExclamation, AlmeVo.Globals.gBrandName)
        Else
            ReportGenUtility.Functions.ShowReportViewer(dgReport, False)
        End If

    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        ' In read-only mode a double-click opens View, otherwise it opens Edit.
        If _ReadOnly Then
            tsbView.PerformClick()
        Else
            tsbEdit.PerformClick()
        End If
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        ' A negative handle means no data row is focused. Edit, Delete and Switch also stay off in
        ' read-only mode.
        tsbView.Enabled = e.FocusedRowHandle >= 0
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbSwitch.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
    End Sub


End Class
