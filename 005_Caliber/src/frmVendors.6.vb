' Replaces the current client's vendor assignments with the vendors checked in a selection dialog,
' then refreshes the client's vendor list. The delete runs first, and inserts happen only if it
' succeeds. The method is bracketed by timing-log calls, with faults logged before being rethrown.
Imports Caliber.Business
Imports CDAcha
Imports System.Reflection
Imports Serilog
Imports Extensions
Imports CaliberData
Partial Public Class frmVendors
    Inherits Common_Objects.ToolboxBase
    ''' <summary>
    ''' Delegate signatures for grid operations; the ByRef row parameter lets the callee hand back
    ''' the row it works on.
    ''' </summary>
    Private Delegate Sub DEL_SetTag(dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, obj As Object)
    Private Delegate Sub DEL_CreateDGRow(dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, obj As Object())
    Private Delegate Sub DEL_ClearDGRows(dg As ControlsLib.DJDataGridView)
    Private Sub tsbAssignVendor_Click(sender As Object, e As EventArgs) Handles tsbAssignVendor.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim li As Common_Objects.ListItem
            Dim sErr As String
            Dim sSQL As String

            If Not gCore.CurrentClient Is Nothing Then
                Using FormNew As New frmSelectVendors(String.Concat("Select Vendors for ", gCore.CurrentClient.Name))

                    sErr = ""
                    sSQL = ""

                    If FormNew.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        ' Only RefType 1 rows for this client whose DoNotAllow is 0 or NULL are
                        ' removed, so rows with DoNotAllow set stay in place.
                        sSQL = "DELETE FROM VendorAssignments WHERE RefID = " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True) & " AND RefType = 1 AND ISNULL(DoNotAllow, 0) = 0"
                        If DT.Delete(sSQL, sErr, 0) Then
                            ' Runs one insert per checked item; insert results are not checked,
                            ' and sErr is reused across calls.
                            For Each li In FormNew.clstVendors.CheckedItems
                                sSQL = "INSERT INTO VendorAssignments (VendorID, RefID, RefType, DoNotAllow) VALUES (" & xNullFunctions.iNull(li.Value, 1, True) & ", " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True) & ", 1, 0)"
                                DT.Insert(sSQL, sErr)
                            Next
                        End If

                        ' Runs whenever the dialog returns OK, even if the delete failed, so the
                        ' cached list is emptied before LoadVendors runs.
                        gCore.CurrentClient.Vendors.Clear()
                        LoadVendors()
                    End If
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' Rethrows after logging; the Finally block still records the elapsed time.
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
End Class
