' Loads violation rows into a grid viewer and refreshes individual rows in place. LoadData builds
' an EXEC LoadViolations call from the viewer settings in vs and the current unit, group, client
' and division IDs, and fills table "V" of a new dsV. The LoadViewer overloads decide whether a
' load should run at all and then hand off to LoadViolations. UpdateViolation re-reads only the
' grid rows whose violations changed, but only when a server-side setting allows it. Small helpers
' each return Boolean success, with error text in a ByRef string. Every method times itself
' through MethodTimeLogger Enter, Fault and Log.
Imports System.ComponentModel
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo
Imports AlmeVo.nSpell
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Builds the LoadViolations query and fills dsV; errors from the query are shown to the user
    ''' rather than thrown.
    ''' </summary>
    Private Sub LoadData()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", False)
        Dim watch = Stopwatch.StartNew()
        Try
            ' The inner Try turns load failures into a message box, so the outer Catch only sees
            ' exceptions raised while showing that message.
            Try
                Dim myErMsg As String = ""
                Dim inspID As Integer = vs.InspectorID
                Dim uID As Integer = UnitID
                Dim sSQL As String = ""

                ' On a group dashboard the unit argument is sent as 0 instead of the form's
                ' UnitID, while GroupID is still passed as usual.
                If TypeOf Globals.gCore.CurrentDashboard Is ucGroup Then
                    uID = 0
                End If

                ' A new DataSet on every call means tables from an earlier load never carry over
                ' into this one.
                dsV = New DataSet
                ' An inspector ID of 0 in the settings falls back to the logged-in user's RefID.
                ' For example, vs.InspectorID = 0 and RefID = 42 sends 42.
                If inspID = 0 Then inspID = SharedObjects.Globals.gUsr.RefID

                ' The arguments are positional, so their order must match the stored procedure's
                ' parameter list exactly. The custom-date flag is computed as True only when
                ' DateOption is Custom. DateEnd goes through dNull twice with different arguments
                ' before it is appended. The user's RefID is sent in addition to the inspector ID,
                ' and the inactive-client switch comes last.
                sSQL = "EXEC LoadViolations " & xNullFunctions.iNull(uID, 1, True) & ", " & xNullFunctions.iNull(GroupID, 1, True) & ", " & xNullFunctions.iNull(ClientID, 1, True) & ", " & xNullFunctions.iNull(DivisionID, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusAll, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusAwaitingPrinting, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusOpen, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusPastDue, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusMonitored, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusClosed, 1, True) & ", " &
                   xNullFunctions.bNull(vs.StatusBypassed, 1, True) & ", " &
                  xNullFunctions.bNull(vs.DateOption = Common_Objects.ViewerSettings.DateOptions.Custom, 1, True) & ", " &
                   xNullFunctions.dNull(vs.DateStart, 1, False) & ", " &
                   xNullFunctions.dNull(xNullFunctions.dNull(vs.DateEnd, 0, True), 1, False) & ", " &
                   xNullFunctions.iNull(inspID, 1, True) & ", " &
                   xNullFunctions.iNull(vs.CategoryID, 1, True) & ", " &
                   xNullFunctions.iNull(vs.ItemID, 1, True) & ", " &
                   xNullFunctions.iNull(vs.DateFromOption, 1, True) & ", " &
                   xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " &
                   xNullFunctions.bNull(gShowInactiveClients, 1, True)
                ' A message appears whenever myErMsg is non-empty, whether SelectFill failed or
                ' succeeded. A failure that returns an empty message is silent.
                If Not (DT.SelectFill(sSQL, "V", dsV, myErMsg)) Then
                    If myErMsg <> "" Then
                        Common_Objects.Globals.MessageBox_THREADSAFE(Me, "An error occurred while loading violations. The error message was: " & myErMsg, "Error Loading Violations", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                ElseIf myErMsg <> "" Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "An error occurred while loading violations. The error message was: " & myErMsg, "Error Loading Violations", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "An error occurred while loading violations. The error message was: " & ex.Message, "Error Loading Violations", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Catch ex As Exception
            ' The outer handler logs the fault and rethrows, leaving handling to the caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' The Finally block records elapsed milliseconds even when an exception propagates.
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for loading the viewer. FromAutoLoad marks calls made automatically rather than
    ''' by the user.
    ''' </summary>
    Public Overloads Sub LoadViewer(ByVal FromAutoLoad As Boolean)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {FromAutoLoad}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            ' Is compares object references, so New is enabled only when the current dashboard is
            ' that exact uAcct instance.
            tsbNew.Enabled = (Globals.gCore.CurrentDashboard Is Globals.fMain.uAdmin.uAcct)

            ' An automatic load while vs.AutoLoad is off clears the grid instead of querying.
            ' Errors from clearing are swallowed so the method still returns quietly.
            If FromAutoLoad And Not vs.AutoLoad Then
                Try
                    gcMain.DataSource = Nothing
                    gcMain.Refresh()
                Catch ex As Exception

                End Try
                Return
            End If

            Dim doLoad As Boolean = True

            ' If bwLoad is already busy, this request is dropped rather than queued, which avoids
            ' starting overlapping loads.
            If bwLoad IsNot Nothing Then
                If bwLoad.IsBusy Then
                    doLoad = False
                End If
            End If

            If doLoad Then
                ' The flag is inverted: a user-initiated call passes True and an automatic call
                ' passes False.
                LoadViolations(Not FromAutoLoad)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Overload that takes a unit account ID. When uaID &gt; 0 it runs LoadUnitAccount first, then
    ''' delegates to the Boolean overload. uaID is declared ByRef but is never reassigned here.
    ''' </summary>
    Public Overloads Sub LoadViewer(ByRef uaID As Integer, ByVal FromAutoLoad As Boolean)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {uaID, FromAutoLoad}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""

            If uaID > 0 Then
                Dim myErMsg As String = ""
                Dim myDS As New DataSet

                sSQL = "EXEC LoadUnitAccount " & xNullFunctions.iNull(uaID, 1, True)
                ' A failed query produces no message, and the viewer load still proceeds below.
                If DT.SelectFill(sSQL, "UA", myDS, myErMsg) Then
                    ' Only the first returned row is turned into a UnitAccount. Exit For ignores
                    ' any further rows.
                    For Each row As DataRow In myDS.Tables("UA").Rows
                        Dim ua = New Common_Objects.UnitAccount(row, False)
                        Exit For
                    Next
                End If
            End If

            LoadViewer(FromAutoLoad)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the grid rows for the Violation objects in ar without reloading the whole list.
    ''' With auto-load on, a violation missing from the grid or a Nothing entry triggers a full
    ''' LoadViolations, once for each such entry.
    ''' </summary>
    Private Sub UpdateViolation(ByVal ar As ArrayList)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {ar}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            Dim doLoad As Boolean = False

            Try
                Dim myErMsg As String = ""
                Dim myDS As New DataSet
                Dim enabled As Integer = 0

                ' If the setting check fails, the user sees the message and the grid is left
                ' untouched.
                If Not (DT.ExecuteSPFill("[CheckUpdateViolationRows]", "u", myDS, myErMsg)) Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, myErMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If

                ' Only the first row's SettingValue counts. An empty table leaves enabled at 0, so
                ' no row updates happen.
                For Each row As DataRow In myDS.Tables("u").Rows
                    enabled = CInt(xNullFunctions.iNull(row("SettingValue"), 0, True))
                    Exit For
                Next

                ' Any value other than exactly 1 disables the update path.
                If enabled = 1 Then doLoad = True

            Catch ex As Exception
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, ex.Message, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End Try

            If doLoad Then
                Try
                    Dim printVisible As Boolean = False

                    ' This is evaluated once, before the loop. colPrint is written later only if a
                    ' visible column has FieldName "Print" or "colPrint".
                    For Each col As GridColumn In gvMain.Columns
                        If col.Visible And (col.FieldName = "Print" Or col.FieldName = "colPrint") Then
                            printVisible = True
                            Exit For
                        End If
                    Next

                    If ar IsNot Nothing Then
                        For Each v As Common_Objects.Violation In ar
                            If v IsNot Nothing Then
                                Dim rowFound As Boolean = False
                                ' The loop walks the view's rows by index and compares each
                                ' underlying DataRow's ViolationID. Finding no match sets up the
                                ' full reload below.
                                For i = 0 To Me.gvMain.RowCount - 1
                                    Dim r As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                                    ' Both sides are compared as Object with late binding, so a
                                    ' DBNull ViolationID in a row does not simply count as a
                                    ' mismatch here.
                                    If r("ViolationID") = v.ViolationID Then
                                        rowFound = True
                                        Dim myErMsg As String = ""
                                        Dim myDS As New DataSet
                                        ' Builds a single-element OleDbParameter array that holds
                                        ' only @ViolationID as an input integer.
                                        Dim params As System.Data.OleDb.OleDbParameter() = CType((New ArrayList From {BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, v.ViolationID, "@ViolationID", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
                                        ' A reload failure returns from the whole method, so later
                                        ' violations in ar are not processed.
                                        If Not (DT.ExecuteSPFill("[ReloadViolation]", params, "V", myDS, myErMsg)) Then
                                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, myErMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                            Return
                                        End If

                                        Try
                                            ' If ReloadViolation returns no rows, Rows(0) throws.
                                            ' The surrounding empty Catch then leaves the grid row
                                            ' as it was.
                                            Dim vrow As DataRow = myDS.Tables("V").Rows(0)
                                            If vrow IsNot Nothing Then
                                                ' Values are copied by column name. The per-column
                                                ' Try skips columns the reload result lacks or that
                                                ' cannot be assigned, so those keep their old
                                                ' values.
                                                For ctr = 0 To r.Table.Columns.Count - 1
                                                    Try
                                                        r.Item(r.Table.Columns(ctr).ColumnName) = vrow.Item(r.Table.Columns(ctr).ColumnName)
                                                    Catch ex As Exception
                                                    End Try
                                                Next
                                            End If
                                        Catch ex As Exception
                                        End Try

                                        ' In bulk print mode the print checkbox is re-applied
                                        ' after the copy. Closed violations are forced to False
                                        ' unless closed items are included. For example, with
                                        ' IncludeClosedItemsFromBulkPrint False and Status Closed,
                                        ' colPrint becomes False even if v.Print is True.
                                        If vs.BulkPrintMode Then
                                            If vs.IncludeClosedItemsFromBulkPrint Then
                                                If printVisible Then
                                                    r.Item("colPrint") = v.Print
                                                End If
                                            Else
                                                If v.Status = AlmeVo.Enums.ViolationStatuses.Closed Then
                                                    If printVisible Then
                                                        r.Item("colPrint") = False
                                                    End If
                                                Else
                                                    If printVisible Then
                                                        r.Item("colPrint") = v.Print
                                                    End If
                                                End If
                                            End If
                                        End If

                                        ' Stops after the first matching row, so duplicate
                                        ' ViolationIDs in the grid are not all refreshed.
                                        Exit For
                                    End If
                                Next

                                If tsbAutoLoad.Down AndAlso Not rowFound Then
                                    LoadViolations(False)
                                End If
                            ElseIf tsbAutoLoad.Down Then
                                LoadViolations(False)
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' Errors during the row updates are shown to the user and not rethrown.
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, ex.Message, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Reads DueDate for the violation and passes v.NextActionDate as the target of
    ''' SelectScalarObject. It returns False with erMsg set when the query fails or throws.
    ''' </summary>
    Private Function GetDueDate(ByVal v As Common_Objects.Violation, ByRef erMsg As String) As Boolean

        ' The incoming erMsg value is logged as an argument, before it is overwritten.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {v, erMsg}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""

                sSQL = "SELECT [DueDate] FROM [Violations] WHERE [ViolationID] = " & xNullFunctions.iNull(v.ViolationID, 1, True)
                If Not (DT.SelectScalarObject(sSQL, v.NextActionDate, "d", erMsg)) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Runs GetLastViolationTemplateName for the violation and returns the scalar text through
    ''' tName. On failure or exception it returns False and leaves the reason in erMsg.
    ''' </summary>
    Private Function GetTemplateName(ByVal v As Common_Objects.Violation, ByRef tName As String, ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {v, tName, erMsg}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = $"EXEC [GetLastViolationTemplateName] {xNullFunctions.iNull(v.ViolationID, 1, True)}"
                If Not (DT.SelectScalarString(sSQL, tName, erMsg)) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    Private Function GetAllNotes(ByVal v As Common_Objects.Violation, ByRef allNotes As String, ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {v, allNotes, erMsg}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""

                sSQL = "DECLARE @ViolationID int = " & xNullFunctions.iNull(v.ViolationID, 1, True) & ", @Notes nvarchar(MAX) SELECT @Notes = [dbo].[GetViolationAllNotesForUpdate](@ViolationID) SELECT @Notes"
                If Not (DT.SelectScalarString(sSQL, allNotes, erMsg)) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetAllNotes, but it calls GetViolationRecentNoteForUpdate and returns its
    ''' single nvarchar(MAX) value through recentNote.
    ''' </summary>
    Private Function GetRecentNote(ByVal v As Common_Objects.Violation, ByRef recentNote As String, ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {v, recentNote, erMsg}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = ""

                sSQL = "DECLARE @ViolationID int = " & xNullFunctions.iNull(v.ViolationID, 1, True) & ", @Note nvarchar(MAX) SELECT @Note = [dbo].[GetViolationRecentNoteForUpdate](@ViolationID) SELECT @Note"
                If Not (DT.SelectScalarString(sSQL, recentNote, erMsg)) Then Return False
            Catch ex As Exception
                ' Exceptions become a False result with the message in erMsg, so callers check the
                ' return value instead of catching.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

End Class
