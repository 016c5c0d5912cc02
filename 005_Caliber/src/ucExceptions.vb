' User control that lists one unit account's exceptions in a grid and lets the user add, edit or
' remove them. LoadControl binds the caller's list to the grid, chooses which columns show, their
' order and captions, and filters out rows whose State is Deleted. The toolbar handlers open
' dialog forms and then change the same list in place, marking entries New, Updated or Deleted, so
' the caller can read the result back through Exceptions. Changes are reported through
' SomethingChanged, which stays silent while LoadControl is binding data.
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Public Class ucExceptions

    Dim _DS As DataSet
    Dim _ReadOnly As Boolean = False
    ''' <summary>
    ''' True only while the data source is being assigned, so row count changes during binding do
    ''' not raise SomethingChanged.
    ''' </summary>
    Dim _IsLoading As Boolean = False
    Public Event SomethingChanged()
    Dim _UnitAccountID As Integer = 0

    Dim _Exceptions As New List(Of AccountException)
    Public ReadOnly Property Exceptions() As List(Of AccountException)
        Get
            Return _Exceptions
        End Get
    End Property

    Public Sub LoadControl(ByVal lExceptions As List(Of AccountException), ByVal iUnitAccountID As Integer, ByVal bReadOnly As Boolean)
        ' The caller's list is held by reference, so every addition and State change made here
        ' shows up in that list.
        _Exceptions = lExceptions
        _UnitAccountID = iUnitAccountID
        _ReadOnly = bReadOnly
        ' Edit and Delete are not set here; gvMain_FocusedRowChanged enables them once a data row
        ' is focused.
        tsbNew.Enabled = Not _ReadOnly
        _IsLoading = True
        gcMain.DataSource = _Exceptions
        _IsLoading = False

        Dim columns = {"ExceptionTypeString", "EndDate", "Reason", "Info"}
        Dim centereds = {""}
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
            col.Visible = columns.Contains(col.FieldName)
            ' Fields missing from the array get index -1, which hides them. Listed fields take
            ' positions in array order, e.g. EndDate gets 1 and Info gets 3.
            col.VisibleIndex = columns.ToList().IndexOf(col.FieldName)
            col.Caption = FixColumnHeader(col.FieldName)
            If centereds.Contains(col.FieldName) Then
                col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If
        Next

        ' Deleted entries remain in the list; this filter only hides them from the grid.
        gvMain.ActiveFilterString = "State <> " & ObjectStates.Deleted

        gvMain.BestFitColumns()
        gvMain.ClearSelection()

    End Sub

    ''' <summary>
    ''' Unknown field names pass through unchanged, e.g. "Reason" stays "Reason".
    ''' </summary>
    Public Function FixColumnHeader(ByVal fn As String) As String
        Select Case fn
            Case "ExceptionTypeString"
                Return "Exception Type"
            Case "EndDate"
                Return "Suspend Until"
            Case Else
                Return fn
        End Select
    End Function

    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        Try

            Dim al As New ArrayList
            al.Add(New ComboObj(ExceptionTypes.AccountException, "Delinquency Exception"))
            al.Add(New ComboObj(ExceptionTypes.BillingException, "Billing Exception"))

            Dim frm As New FrmSelectFromDropDown1(al, "Exception Type", "Select exception type to create.")
            If frm.ShowDialog() = DialogResult.Cancel Then Return

            Dim obj As AccountException = Nothing
            Dim eType As ExceptionTypes = frm.SelectedID
            Select Case eType
                Case ExceptionTypes.AccountException
                    Dim newFrm As New frmLateFeeException(_UnitAccountID, False)
                    If newFrm.ShowDialog() = DialogResult.OK Then
                        obj = newFrm.LatefeeExceptionObject
                        obj.State = ObjectStates.New
                        obj.ExceptionTypeString = "Delinquency/Interest"
                        ' Worked cases: Delinquency only gives "Exception for Delinquency", both
                        ' flags give "Exception for Delinquency and Interest", and neither gives
                        ' an empty string.
                        obj.Info = IIf(obj.Delinquency Or obj.Interest, "Exception for " & IIf(obj.Delinquency, "Delinquency", "") & IIf(obj.Delinquency And obj.Interest, " and ", "") & IIf(obj.Interest, "Interest", ""), "")
                    End If
                Case ExceptionTypes.BillingException
                    Dim newFrm As New Common_Objects.frmBillingException(_UnitAccountID, False)
                    If newFrm.ShowDialog() = DialogResult.OK Then
                        obj = newFrm.ExceptionObject
                        obj.State = ObjectStates.New
                        obj.ExceptionTypeString = "Billing"
                        obj.Info = "Exception for Billing"
                    End If
            End Select

            ' If the dialog was cancelled, obj stays Nothing and nothing is added. An object with
            ' a positive ID that already appears in the list is not added twice, while objects
            ' with ID 0 or less are always appended.
            Dim add As Boolean = True
            If obj IsNot Nothing Then
                If obj.ID > 0 Then
                    For Each ae In _Exceptions
                        If ae.ID = obj.ID Then
                            add = False
                            Exit For
                        End If
                    Next
                End If
                If add Then
                    _Exceptions.Add(obj)
                End If
            End If

            ' SomethingChanged is not raised directly here; gvMain_RowCountChanged raises it when
            ' the refresh changes the row count.
            gvMain.RefreshData()
            gvMain.BestFitColumns()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.gBrandName)
        End Try
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick

        Try

            ' A negative handle means no data row is focused, for example when the grid is empty.
            If gvMain.FocusedRowHandle < 0 Then Return

            ' GetRow returns the bound list object itself, so the State change below updates the
            ' entry in the caller's list.
            Dim acctException As AccountException = gvMain.GetRow(gvMain.FocusedRowHandle)
            Select Case acctException.ExceptionType
                Case ExceptionTypes.AccountException
                    Dim newFrm As New frmLateFeeException(acctException, False)
                    If newFrm.ShowDialog() <> DialogResult.OK Then
                        Return
                    End If
                    acctException.State = ObjectStates.Updated
                    gvMain.RefreshData()
                    gvMain.BestFitColumns()
                    TriggerSomethingChanged()
                Case ExceptionTypes.BillingException
                    Dim newFrm As New Common_Objects.frmBillingException(acctException, False)
                    If newFrm.ShowDialog() = DialogResult.OK Then
                        acctException.State = ObjectStates.Updated
                        gvMain.RefreshData()
                        gvMain.BestFitColumns()
                        TriggerSomethingChanged()
                    End If
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.gBrandName)
        End Try

    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick

        Try

            If gvMain.FocusedRowHandle < 0 Then Return

            Dim acctException As AccountException = gvMain.GetRow(gvMain.FocusedRowHandle)
            ' This is a soft delete: the entry stays in the list flagged Deleted. The active
            ' filter then hides it, and the resulting row count change raises SomethingChanged.
            If MsgBox("Are you sure you want to remove the selected late fee exception from the system?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                acctException.Deleted = True
                acctException.State = ObjectStates.Deleted
                gvMain.RefreshData()
                gvMain.BestFitColumns()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.gBrandName)
        End Try

    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        ' In read-only mode a double click does nothing. Otherwise it acts like the Edit button.
        If _ReadOnly Then Return
        tsbEdit.PerformClick()
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        ' Both buttons are enabled only when a data row is focused and the control is not
        ' read-only.
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
    End Sub

    Private Sub gvMain_RowCountChanged(sender As Object, e As EventArgs) Handles gvMain.RowCountChanged
        TriggerSomethingChanged()
    End Sub

    Public Sub TriggerSomethingChanged()
        ' Suppressed while LoadControl assigns the data source.
        If _IsLoading Then Return
        RaiseEvent SomethingChanged()
    End Sub

End Class
