' Shows one client's billing items in a grid and lets the user add, edit and delete them. LoadForm
' stores the client id in mClientID and then calls LoadList, which fills the grid from a stored
' procedure; the add and edit handlers also read that id, so LoadForm must run first. Add and edit
' open the same billing-item dialog and copy its result into a grid row through UpdateDataRow, so
' the grid changes without a reload. Delete saves the item with IsDeleted set and removes its row
' only when that save succeeds. Every method records its entry, any fault and its elapsed time
' with the method timing logger.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Reflection
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo
Imports MCBClasses
Imports SharedObjects

''' <summary>
''' 
''' This is the billing tab on client management
''' 
''' It shows the billing items for the selected client
''' 
''' Users can perform the following actions:
''' add new billing items; edit existing billing items; delete existing billing items
''' 
''' </summary>
Partial Public Class frmClientMgmtBilling
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Id of the client whose items are shown. It stays 0 until LoadForm sets it, and it is sent
    ''' both to the stored procedure and to the billing-item dialog.
    ''' </summary>
    Dim mClientID As Integer = 0
#Region "Load Data"
    Dim nulldatetext As String = "12/30/1899"

    ''' <summary>
    ''' Entry point for this tab. The id must be stored before LoadList runs, because LoadList reads
    ''' mClientID rather than taking a parameter.
    ''' </summary>
    Public Overloads Sub LoadForm(ByVal clntid As Integer)
        ' Enter here, Fault in the Catch and Log in the Finally form the logging pattern used by
        ' every method. Each call is timed, and a failure is logged and rethrown.
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {clntid}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            mClientID = clntid
            LoadList()
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database for mClientID. The grid's table is replaced outright, so
    ''' any rows added or changed locally by UpdateDataRow give way to what the procedure returns.
    ''' </summary>
    Public Sub LoadList()
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Any exception raised while loading is caught by this inner block and goes no
            ' further. The grid keeps whatever state it had reached when the exception occurred.
            Try
                Dim ds As New DataSet
                Dim ErrMsg As String = ""
                ' Builds a parameter array with one input parameter, the integer @ClientID. It
                ' goes through an ArrayList to reach an OleDbParameter array.
                Dim params() As OleDbParameter = New System.Collections.ArrayList From {BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0)}.ToArray(GetType(OleDbParameter))
                ' ExecuteSPFill returns False on failure and puts the text in ErrMsg. Exit Try
                ' then skips the rebinding below, so the grid keeps its earlier data.
                If Not Globals.DT.ExecuteSPFill("[MCB_LoadClientBillingItems]", params, "BI", ds, ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                ' Clears the current binding and refreshes the grid before the new "BI" table is
                ' attached.
                gcMain.DataSource = Nothing
                gcMain.Update()
                gcMain.DataSource = ds.Tables("BI")

                ' Only Name and BillingType stay visible. The other columns are hidden but kept in
                ' each DataRow, which edit and delete need because they build an MCBBillingItem
                ' from the whole row.
                Dim shownColNames As New List(Of String)
                shownColNames.Add("Name")
                shownColNames.Add("BillingType")

                ' Columns outside the list are hidden. Columns in the list are never set visible
                ' here, so they keep whatever visibility they already have.
                For Each col As GridColumn In gvMain.Columns
                    If Not shownColNames.Contains(col.FieldName) Then
                        col.Visible = False
                    End If
                Next
                gvMain.RowHeight = 22
                gvMain.OptionsView.ColumnAutoWidth = True
            Catch ex As Exception
                'do nothing
            End Try
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Both buttons are disabled first and re-enabled only when at least one row is selected. With
    ''' no selection, edit and delete stay off.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            bbiDelete.Enabled = False
            bbiEdit.Enabled = False
            If gvMain.SelectedRowsCount > 0 Then
                bbiDelete.Enabled = True
                bbiEdit.Enabled = True
            End If
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub

#Region "Billing Items"
    ''' <summary>
    ''' Opens the billing-item dialog with only the client id, so the dialog starts with no existing
    ''' item. Cancel leaves the grid untouched. OK appends a row built from the dialog's MBI.
    ''' </summary>
    Private Sub bbiAdd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdd.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim frm As New CalveNix.frmBillingItem(mClientID, Globals.DT, SharedObjects.Globals.gUsr, Globals.gCore.GetCorporateAccountingClient)
            If frm.ShowDialog = DialogResult.OK Then
                ' NewRow gives a row with the bound table's columns, and the row joins the table
                ' before UpdateDataRow fills its fields.
                Dim dr As DataRow = CType(gcMain.DataSource, DataTable).NewRow
                CType(gcMain.DataSource, DataTable).Rows.Add(dr)
                UpdateDataRow(dr, frm.MBI)
            End If

        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the focused row, not the whole selection. The row is turned into an MCBBillingItem and
    ''' passed to the dialog, and on OK the dialog's MBI is written back into that same DataRow.
    ''' </summary>
    Private Sub bbiEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Exit Try jumps to the Finally, so the timing is still logged when nothing is
            ' selected.
            If gvMain.SelectedRowsCount = 0 Then Exit Try
            Dim dr As DataRow = gvMain.GetRow(gvMain.FocusedRowHandle).Row
            Dim mbi As New MCBBillingItem(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
            Dim frm As New CalveNix.frmBillingItem(mbi, mClientID, Globals.DT, SharedObjects.Globals.gUsr, Globals.gCore.GetCorporateAccountingClient)
            If frm.ShowDialog = DialogResult.OK Then
                UpdateDataRow(dr, frm.MBI)
            End If
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by add and edit. It copies each field of the billing item into the row column of the
    ''' same meaning. Each column name must exist in the table loaded by LoadList, or DataRow.Item
    ''' throws an ArgumentException, which is logged and rethrown.
    ''' </summary>
    Private Sub UpdateDataRow(ByVal dr As DataRow, ByVal mbi As MCBBillingItem)
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {dr, mbi}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            dr.Item("BillingItemID") = mbi.BillingItemID
            dr.Item("Name") = mbi.BillingItemName
            dr.Item("BillingTypeID") = mbi.BillingTypeID
            dr.Item("BillingType") = mbi.BillingTypeName
            dr.Item("ClientID") = mbi.ClientID
            dr.Item("CalcType") = mbi.BillingCalcType
            dr.Item("Description") = mbi.Description
            dr.Item("FixedAmount") = mbi.FixedAmount
            dr.Item("ItemCount") = mbi.ItemCounts
            dr.Item("Floor") = mbi.Floor
            dr.Item("AmountPer") = mbi.AmountPer
            dr.Item("GLAccountID") = mbi.GLAccountID
            dr.Item("CostCenterID") = mbi.CostCenterID
            dr.Item("StartDate") = mbi.StartDate
            dr.Item("EndDate") = mbi.EndDate
            dr.Item("ApPostingCodeId") = mbi.ApPostingCodeId


            ' Refreshes the grid so the changed values show, and applies auto column width again.
            gcMain.Update()
            gvMain.OptionsView.ColumnAutoWidth = True
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused item after the user confirms. The item is rebuilt from its row, marked
    ''' IsDeleted and saved.
    ''' </summary>
    Private Sub bbiDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            If gvMain.SelectedRowsCount = 0 Then Exit Try
            ' A YesNo box returns only Yes or No, so any answer other than No goes ahead with the
            ' delete.
            If MsgBox("Are you sure that you wish to permanently delete this billing item?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Try
            Dim dr As DataRow = gvMain.GetRow(gvMain.FocusedRowHandle).Row
            Dim mbi As New MCBBillingItem(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
            mbi.IsDeleted = True
            Dim ErrMsg As String = ""
            ' If Save fails, the row stays in the grid and the message from ErrMsg is shown.
            If Not mbi.Save(ErrMsg) Then
                MsgBox(ErrMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Try
            End If
            ' Rows.Remove takes the row out of the table at once instead of marking it Deleted, so
            ' the grid drops it straight away.
            dr.Table.Rows.Remove(dr)
            gcMain.Update()
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' For StartDate and EndDate, matched case-insensitively after trimming, any date before 1 Jan
    ''' 2001 shows as blank. For example, a date of 1 Jan 1900 shows empty while 1 Mar 2005 shows
    ''' normally.
    ''' </summary>
    Private Sub gvMain_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As CustomColumnDisplayTextEventArgs) Handles gvMain.CustomColumnDisplayText
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Try
                If e.Column.FieldName.Trim.ToLower = "startdate" Or e.Column.FieldName.Trim.ToLower = "enddate" Then
                    ' Date.Parse uses the current culture. Text it cannot parse, such as the empty
                    ' text of a null cell, throws, and the catch below leaves that display text
                    ' unchanged.
                    If Date.Parse(e.DisplayText) < New Date(2001, 1, 1) Then e.DisplayText = ""
                End If
            Catch ex As Exception
                'do nothing
            End Try
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click runs the edit button's own click handler, so the edit logic exists in one
    ''' place. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub gvMain_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), "Dashboard Toolboxes.Billing Matrix", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()

        Try
            If Me.gvMain.SelectedRowsCount = 0 Then Exit Try
            bbiEdit.PerformClick()
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), fault)
            Throw
        Finally
            watch.[Stop]()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(MethodBase.GetCurrentMethod(), System.Reflection.MethodInfo), System.Reflection.MethodBase), watch.ElapsedMilliseconds, "Dashboard Toolboxes.Billing Matrix")
        End Try
    End Sub
End Class
