' Lists the applicants for the currently selected client, group and unit in a grid and lets the
' user add, edit or remove them. LoadForm builds a stored procedure call from the three selection
' IDs, binds the result to the grid, hides the ID columns and centers some columns. The toolbar
' handlers open dialogs and call LoadForm again after a change, so the grid is rebuilt rather than
' edited in place. Every method uses the same timing pattern: it logs entry, starts a stopwatch,
' logs and rethrows any exception, and logs the elapsed time in Finally. Double-clicking a row
' goes through the edit button, and changing the focused row turns the edit and delete buttons on
' or off.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports SharedObjects.Globals
Imports Common_Objects
Imports CaliberData

Public Class frmApplicants
    Inherits Common_Objects.ToolboxBase

    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Dim ds As New DataSet
            Dim WhereClause As String = ""
            ' Each ID stays 0 when the matching selection is Nothing, and that 0 is still passed
            ' to the procedure.
            Dim ClientID As Integer = 0
            Dim GroupID As Integer = 0
            Dim UnitID As Integer = 0
            Dim sSQL As String = ""

            If Not gCore.CurrentClient Is Nothing Then
                ClientID = gCore.CurrentClient.ClientID
            End If

            If Not gCore.CurrentGroup Is Nothing Then
                GroupID = gCore.CurrentGroup.ID
            End If

            If Not gCore.CurrentUnit Is Nothing Then
                UnitID = gCore.CurrentUnit.UnitID
            End If

            ' Clearing the grid before the query means a failed fill leaves it empty instead of
            ' showing rows from the previous selection.
            gcMain.DataSource = Nothing

            ' The IDs go in by position as client, group, unit, so this order must match the
            ' procedure's parameters; with client 12 and no group or unit, the values passed to
            ' iNull are 12, 0 and 0.
            sSQL = "EXEC LoadApplicants_Toolbox " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(GroupID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(UnitID, 1, True)

            ' The grid is bound only when SelectFill returns True, and "Appl" must match the table
            ' name read back from ds.
            If (DT.SelectFill(sSQL, "Appl", ds, WhereClause) = True) Then
                gcMain.DataSource = ds.Tables("Appl")

                ' These columns stay in the table even when hidden, so the edit and delete
                ' handlers can still read ApplicantID and StatusID from the focused row.
                Dim Hidden() As String = {"ApplicantID", "StatusID", "Client"}    'Added Client as hiddens to fix the grid grouping
                Dim ColsToAlignCenter() As String = {"Unit", "Group"}

                'hide Hidden Columns
                For Each col As GridColumn In gvMain.Columns
                    ' Visibility is set again for every column on each load, so a name taken out
                    ' of Hidden shows up on the next load.
                    col.Visible = Not Hidden.Contains(col.FieldName) 'hide according to Hidden Columns array contents
                    If ColsToAlignCenter.Contains(col.FieldName) Then
                        col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    End If
                Next

                ' Widths are fitted after visibility is set, and then the view is passed to
                ' AdjustColumnBestFit.
                gvMain.BestFitColumns()
                AdjustColumnBestFit(gvMain)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            ' Throw without an argument keeps the original stack trace after the fault has been
            ' logged.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try

    End Sub

    Private Sub tsbNewApplicant_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewApplicant.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' A new applicant opens the form with ApplicantID 0 and StatusID 0, while edit passes
            ' the focused row's values.
            Dim f As New frmRentalApplication(0, 0)

            ' The grid reloads only on OK, so a cancelled dialog leaves the current rows and focus
            ' as they were.
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                Call LoadForm()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub

    Private Sub tsbEditApplicant_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditApplicant.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' A negative handle means no data row is focused, for example when a group row has
            ' focus, so nothing happens.
            If gvMain.FocusedRowHandle >= 0 Then
                ' GetRow gives a DataRowView because LoadForm binds a DataTable; this cast depends
                ' on that binding.
                Dim dr As DataRow = CType(gvMain.GetRow(gvMain.FocusedRowHandle), DataRowView).Row
                Dim ApplicantID As Integer = AlmeVo.xNullFunctions.iNull(dr.Item("ApplicantID"), 0, True)
                Dim StatusID As Integer = AlmeVo.xNullFunctions.iNull(dr.Item("StatusID"), 0, True)

                Dim f As New frmRentalApplication(ApplicantID, StatusID)

                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Call LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub

    Private Sub tsbDeleteApplicant_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteApplicant.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            If gvMain.FocusedRowHandle >= 0 Then
                Dim ApplicantID As Integer = AlmeVo.xNullFunctions.iNull(CType(gvMain.GetRow(gvMain.FocusedRowHandle), DataRowView).Row("ApplicantID"), 0, True)
                Dim f As New FrmDeleteApplicant("Client")
                Dim Response As DialogResult = f.ShowDialog
                Dim WhereClause As String = ""
                Dim SQL As String = ""

                ' Yes marks the applicant as deleted with a modification stamp and then removes
                ' all of its links.
                If Response = Windows.Forms.DialogResult.Yes Then
                    SQL = "UPDATE Applicants SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE ApplicantID = " & AlmeVo.xNullFunctions.iNull(ApplicantID, 1, True)
                    DT.Update(SQL, WhereClause)

                    SQL = "DELETE FROM ApplicantLinks WHERE ApplicantID = " & AlmeVo.xNullFunctions.iNull(ApplicantID, 1, True)
                    DT.Delete(SQL, WhereClause)
                ElseIf Response = Windows.Forms.DialogResult.No Then
                    Dim CurrentClientID As Integer = 0
                    Dim CurrentGroupID As Integer = 0
                    Dim CurrentUnitID As Integer = 0

                    If Not gCore.CurrentClient Is Nothing Then CurrentClientID = gCore.CurrentClient.ClientID
                    If Not gCore.CurrentGroup Is Nothing Then CurrentGroupID = gCore.CurrentGroup.ID
                    If Not gCore.CurrentUnit Is Nothing Then CurrentUnitID = gCore.CurrentUnit.UnitID

                    ' The filters are nested, so GroupID is added only when a client is set and
                    ' UnitID only when a group is also set. For example, client 5, group 0 and
                    ' unit 9 filter on ClientID only. With no client selected, every link for the
                    ' applicant is removed.
                    SQL = "DELETE FROM ApplicantLinks WHERE ApplicantID = " & AlmeVo.xNullFunctions.iNull(ApplicantID, 1, True) & IIf(CurrentClientID > 0, " AND ClientID = " & AlmeVo.xNullFunctions.iNull(CurrentClientID, 1, True) & IIf(CurrentGroupID > 0, " AND GroupID = " & AlmeVo.xNullFunctions.iNull(CurrentGroupID, 1, True) & IIf(CurrentUnitID > 0, " AND UnitID = " & AlmeVo.xNullFunctions.iNull(CurrentUnitID, 1, True), ""), ""), "")
                    DT.Delete(SQL, WhereClause)
                End If

                ' Any response other than Cancel reloads the grid, including a dialog result other
                ' than Yes or No.
                If Response <> Windows.Forms.DialogResult.Cancel Then
                    LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub

    Private Sub tsbRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRefresh.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' A failure inside LoadForm is logged there and again here before it is rethrown.
            LoadForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' PerformClick raises the edit handler, so a double-click goes through the same
            ' focused-row check and dialog.
            tsbEditApplicant.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Client Dashboard.Applicants", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' These buttons are enabled under the same nonnegative-handle condition that their
            ' handlers check.
            tsbEditApplicant.Enabled = (gvMain.FocusedRowHandle >= 0)
            tsbDeleteApplicant.Enabled = (gvMain.FocusedRowHandle >= 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub
End Class
