' Lists the vehicles of the current unit account in the grid dgMain and lets the user add, edit or
' delete them. LoadForm, the public entry point, fills the grid through LoadRecords, which also
' refills it after each confirmed New, Edit or Delete. Each row's Tag carries its Vehicle object,
' and the Edit and Delete handlers read it from the first selected row. Each handler enables Edit
' and Delete only while a row is selected. Every method is wrapped in the same timing logger: it
' opens a scope, records faults and rethrows them, and logs elapsed milliseconds.
Imports Caliber.Base.Logging
Imports ControlsLib
Imports AlmeVo

Public Class frmVehicles
    Private Sub frmVehicles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Enter returns a disposable scope that closes when the Using block ends. The Finally
        ' block logs the elapsed time even when the Catch has logged a fault and rethrown it with
        ' Throw.
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles", sender, e)
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try

            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Callers use this to populate the form. The Load handler's Try block is empty, so opening the
    ''' form alone adds no rows.
    ''' </summary>
    Public Sub LoadForm()
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles")
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try
                LoadRecords()
            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Does nothing when there is no current unit account, so any existing rows stay. Otherwise it
    ''' clears the grid, then queries, builds rows and resets the selection.
    ''' </summary>
    Private Sub LoadRecords()

        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Vehicles")
            Dim sw As Stopwatch = Stopwatch.StartNew()

            Try

                Dim ds As New DataSet
                Dim cError As String = ""
                Dim cSql As String = ""
                Dim dr As DataRow

                If gCore.CurrentUnitAccount IsNot Nothing Then

                    dgMain.ClearDG()

                    ' The account ID is appended into the command text after passing through
                    ' xNullFunctions.iNull.
                    cSql = "EXEC LoadVehiclesForUnitAccountID " & xNullFunctions.iNull(gCore.CurrentUnitAccount.ID)
                    ' SelectFill returns True on success and fills table "Veh". On failure no rows
                    ' are added, but the column sizing and selection reset below still run on the
                    ' cleared grid.
                    If DT.SelectFill(cSql, "Veh", ds, cError) = True Then

                        For Each dr In ds.Tables("Veh").Rows


                            Dim veh As New Common_Objects.Vehicle(dr)

                            Dim DJDataGridViewRow1 As New DJDataGridViewRow
                            ' Keeping the Vehicle in Tag is what lets tsbEdit_Click and
                            ' tsbDelete_Click work on the object without a second query.
                            DJDataGridViewRow1.Tag = veh
                            ' Values must follow the grid's column order. The license cell adds
                            ' the state in parentheses only when one is set: License "ABC123" with
                            ' State "TX" gives "ABC123 (TX)", and an empty State gives "ABC123".
                            DJDataGridViewRow1.CreateCells(dgMain, veh.Make, veh.Model, veh.Year, veh.Color, veh.License & IIf(veh.State <> "", " (" & veh.State & ")", ""), veh.Sticker, veh.PrimaryUser, veh.ParkingSpace)

                            dgMain.Rows.Add(DJDataGridViewRow1)
                        Next

                    End If

                    ' Makes the last column take the remaining width. The grid must have at least
                    ' one column, or the index is -1 and this throws.
                    dgMain.Columns(dgMain.Columns.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                    ' Leaves no row selected after a reload, so the Edit and Delete buttons are
                    ' governed by dgMain_SelectionChanged.
                    dgMain.ClearSelection()
                    dgMain.SetProperties()
                End If
            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles", sender, e)
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try
                ' With no vehicle passed, the detail dialog opens for a new record. The grid
                ' reloads only when the dialog returns OK, and Using disposes the dialog either
                ' way.
                Using frmVehicleDetail As New frmVehicleDetail(gCore.CurrentUnitAccount)
                    If frmVehicleDetail.ShowDialog = DialogResult.OK Then
                        LoadRecords()
                    End If
                End Using

            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles", sender, e)
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try

                ' Needs at least one selected row, or SelectedRows(0) throws. The Tag is passed as
                ' Object, so its Vehicle type is resolved at run time.
                Using frmVehicleDetail As New frmVehicleDetail(gCore.CurrentUnitAccount, dgMain.SelectedRows(0).Tag)
                    If frmVehicleDetail.ShowDialog = DialogResult.OK Then
                        LoadRecords()
                    End If
                End Using

            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles", sender, e)
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try
                ' Answering No leaves the vehicle and grid unchanged.
                If MsgBox("Are you sure you want to delete this vehicle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then

                    Dim veh As Common_Objects.Vehicle = dgMain.SelectedRows(0).Tag
                    Dim cError As String = ""
                    ' Delete reports failure through cError instead of throwing. The grid is
                    ' reloaded whether or not an error was shown.
                    veh.Delete(cError)
                    If cError <> "" Then
                        MsgBox(cError, MsgBoxStyle.Exclamation, "Delete Vehicle")
                    End If

                    LoadRecords()

                End If

            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles", sender, e)
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try
                ' A RowIndex of -1 means the header was double-clicked, which is ignored. A data
                ' row is routed through the Edit button so both paths share one handler.
                If e.RowIndex >= 0 Then
                    tsbEdit.PerformClick()
                End If
            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        Using LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Account Dashboard.Vehicles", sender, e)
            Dim sw As Stopwatch = Stopwatch.StartNew

            Try
                ' Both buttons depend on the same test, since each acts on SelectedRows(0).
                Me.tsbEdit.Enabled = dgMain.SelectedRows.Count > 0
                Me.tsbDelete.Enabled = dgMain.SelectedRows.Count > 0
            Catch
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, Err)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Account Dashboard.Vehicles")
            End Try
        End Using
    End Sub

End Class
