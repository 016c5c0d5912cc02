' Drives the maintenance problem grid. It loads the grid on request or through auto-load, updates
' a single grid row in place when a maintenance problem changes, and opens a new-problem form from
' the toolbar. Every method uses the same timing-logger enter/fault/log pattern and rethrows
' exceptions that reach its outer handler. UpdateMaintenanceProblem first asks the database,
' through CheckUpdateProblemRows, whether updates apply. It then finds the row by ProblemID and
' refreshes its columns, using five helper lookups that report failure as False plus an error
' message instead of throwing. A full LoadProblems reload runs when the grid must be rebuilt, and
' LoadViewer skips it while the bwLoad background worker is busy.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports Caliber.Base
Imports Common_Objects
Imports ControlsLib.BMCustomGrid
Imports ControlsLib.ColumnDefinitions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo
Imports SharedObjects
Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " AutoLoad "
    ''' <summary>
    ''' Chooses between clearing the grid and loading problems. Manual calls pass True to
    ''' LoadProblems, and auto-load calls pass False.
    ''' </summary>
    Public Sub LoadViewer(FromAutoLoad As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {FromAutoLoad}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Is compares object references, so New is enabled only when the current dashboard is
            ' that exact uAcct instance.
            tsbNew.Enabled = (Globals.gCore.CurrentDashboard Is Globals.fMain.uAdmin.uAcct)
            ' And evaluates both operands. With FromAutoLoad True and AutoLoad False the grid is
            ' cleared. The other three combinations, for example a manual call with AutoLoad
            ' False, fall through to a load.
            If FromAutoLoad And (vs.AutoLoad = False) Then
                ' Any failure while resetting the grid is swallowed, so an auto-load with
                ' auto-load switched off never raises from here.
                Try
                    'Reset grid
                    gcMain.DataSource = Nothing
                    gcMain.Refresh()
                Catch ex As Exception
                End Try
            Else
                ' b stays True when bwLoad is Nothing or idle, so a new load is never started
                ' while the background worker is still running.
                Dim b As Boolean = True
                If Not bwLoad Is Nothing Then
                    If bwLoad.IsBusy Then
                        b = False
                    End If
                End If
                If b Then LoadProblems(Not (FromAutoLoad))
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' When uaID is positive, queries the unit account first, then delegates to the single-argument
    ''' overload whether or not the query succeeded.
    ''' </summary>
    Public Sub LoadViewer(ByRef uaID As Integer, FromAutoLoad As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {uaID, FromAutoLoad}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If uaID > 0 Then
                Dim er As String = ""
                Dim ds As New DataSet
                Dim sSQL As String = "EXEC LoadUnitAccount " & xNullFunctions.iNull(uaID, 1, True)
                ' A failed fill is not reported here; er is ignored and execution continues to
                ' LoadViewer.
                If Globals.DT.SelectFill(sSQL, "UA", ds, er) Then
                    ' Only the first returned row is used to construct a UnitAccount, because of
                    ' the Exit For.
                    For Each r As DataRow In ds.Tables("UA").Rows
                        Dim tempUnitAccount As New UnitAccount(r, False)
                        Exit For
                    Next
                End If
            End If
            LoadViewer(FromAutoLoad)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region
#Region " Call from Maintenance Class "
    ''' <summary>
    ''' Only the first element of ar is treated as the changed problem, and the rest are ignored.
    ''' Database errors are shown in a message box rather than thrown.
    ''' </summary>
    Private Sub UpdateMaintenanceProblem(ByVal ar As ArrayList)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {ar}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bNewProblems As Boolean = False
            Try
                Dim er As String = ""
                Dim ds As New DataSet
                Dim i As Integer = 0
                ' Exit Sub inside the Try still runs the Finally, so the timing log is written
                ' even on this early return.
                If Not Globals.DT.ExecuteSPFill("[CheckUpdateProblemRows]", "u", ds, er) Then
                    MsgBox(er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    ' Reads SettingValue from the first row only. Any value other than 1, or an
                    ' empty result, leaves bNewProblems False, and the method then ends without
                    ' touching the grid.
                    For Each r As DataRow In ds.Tables("u").Rows
                        i = xNullFunctions.iNull(r("SettingValue"), 0, True)
                        Exit For
                    Next
                    If i = 1 Then bNewProblems = True
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            If bNewProblems Then
                Try
                    'x - Update Row if it's there. If it's not, New problem load the viewer()
                    Dim mp As MaintenanceProblem = Nothing
                    ' For Each assigns the first element to mp and exits. An empty list leaves mp
                    ' Nothing, and a first element of another type raises a cast error that the
                    ' inner Catch shows.
                    If ar IsNot Nothing Then
                        For Each mp In ar
                            Exit For
                        Next
                    End If
                    If mp IsNot Nothing Then
                        Dim bExists As Boolean = False
                        ' Walks row handles 0 to RowCount - 1 and compares each underlying
                        ' DataRow's ProblemID. A problem whose row is not in the view counts as
                        ' not existing.
                        For i As Integer = 0 To (gvMain.RowCount - 1)
                            Dim dr As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                            If dr("ProblemID") = mp.ProblemID Then
                                bExists = True
                                Dim er As String = ""
                                ' Example: an Open problem with yesterday's deadline shows "Past
                                ' Due". The same problem with tomorrow's deadline shows its own
                                ' ProblemStatusText.
                                If mp.BaseStatus = AlmeVo.Enums.MaintenanceStatuses.Open And System.DateTime.Now > mp.DeadlineDate Then
                                    dr("StatusText") = "Past Due"
                                Else
                                    dr("StatusText") = mp.ProblemStatusText
                                End If
                                dr("ProblemStatusID") = mp.ProblemStatusID
                                ' The deadline is kept only for Open or Past Due rows. A row whose
                                ' status text is, for example, completed gets DBNull so no
                                ' deadline is displayed.
                                If dr("StatusText") <> "Past Due" And dr("StatusText") <> "Open" Then
                                    dr("DeadlineDate") = DBNull.Value
                                Else
                                    dr("DeadlineDate") = mp.DeadlineDate
                                End If
                                Dim tName As String = ""
                                ' A failed lookup shows its message and exits mid-update, leaving
                                ' the columns already assigned above changed in the row.
                                If Not GetTemplateName(mp, tName, er) Then MsgBox(er, MsgBoxStyle.Exclamation) : Exit Sub
                                dr("TemplateName") = tName
                                Dim vName As String = ""
                                ' The vendor name comes from the stored problem's VendorID through
                                ' the database, while the VendorID column below is taken from mp.
                                If Not GetVendorName(mp, vName, er) Then MsgBox(er, MsgBoxStyle.Exclamation) : Exit Sub
                                dr("Vendor") = vName
                                dr("VendorID") = mp.VendorID
                                Dim allNotes As String = ""
                                Dim recentNote As String = ""
                                If Not GetAllNotes(mp, allNotes, er) Then MsgBox(er, MsgBoxStyle.Exclamation) : Exit Sub
                                dr("AllNotes") = allNotes
                                If Not GetMostRecentNote(mp, recentNote, er) Then MsgBox(er, MsgBoxStyle.Exclamation) : Exit Sub
                                dr("MostRecentNote") = recentNote
                                Dim inv As Boolean = False
                                If Not GetInvoiced(mp, inv, er) Then MsgBox(er, MsgBoxStyle.Exclamation) : Exit Sub
                                dr("Invoiced") = inv
                                dr("ProblemDate") = mp.ProblemDate
                                dr("CategoryName") = mp.KBCatName
                                dr("ItemName") = mp.KBItemName
                                dr("WorkOrderNumber") = mp.WorkOrderNumber
                                dr("Inspector") = mp.Inspector
                                dr("AssignedTo") = mp.AssignedTo
                                ' colPrint is only written in bulk print mode. Completed problems
                                ' are forced unchecked unless closed items are included, and
                                ' otherwise mp.Print is copied.
                                If vs.BulkPrintMode Then
                                    If vs.IncludeClosedItemsFromBulkPrint = False Then
                                        If mp.BaseStatus = AlmeVo.Enums.MaintenanceStatuses.Completed Then
                                            dr("colPrint") = False
                                        Else
                                            dr("colPrint") = mp.Print
                                        End If
                                    Else
                                        dr("colPrint") = mp.Print
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                        ' A full reload happens only when the auto-load toggle is down. It runs
                        ' when the problem has no row in the grid, or, in the ElseIf, when no
                        ' problem was passed.
                        If tsbAutoLoad.Down Then
                            If bExists = False Then
                                LoadProblems(False)
                            End If
                        End If
                    ElseIf tsbAutoLoad.Down Then
                        LoadProblems(False)
                    End If
                Catch ex As Exception
                    ' This handler swallows the error after showing it, so row-update failures
                    ' never reach the outer Fault and rethrow.
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Runs GetLastProblemTemplateName for the problem and writes the scalar result into tName. It
    ''' returns False with erMsg set if the query fails or throws, and True otherwise.
    ''' </summary>
    Private Function GetTemplateName(ByVal p As MaintenanceProblem, ByRef tName As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {p, tName, erMsg}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Catch turns exceptions into a False result, so the outer Fault and rethrow
            ' are reached only by failures outside it, such as in logging.
            Try
                Dim sSQL As String = $"EXEC [GetLastProblemTemplateName] {xNullFunctions.iNull(p.ProblemID, 1, True)}"
                If Not Globals.DT.SelectScalarString(sSQL, tName, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Looks up the vendor's CompanyName by joining Vendors to the problem's stored VendorID. It
    ''' uses the same False-plus-erMsg failure convention as GetTemplateName.
    ''' </summary>
    Private Function GetVendorName(ByVal p As MaintenanceProblem, ByRef vName As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {p, vName, erMsg}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = "SELECT v.[CompanyName] FROM [Vendors] v " &
                                     "INNER JOIN [MaintenanceProblems] p ON p.[VendorID] = v.[VendorID] WHERE p.[ProblemID] = " & xNullFunctions.iNull(p.ProblemID, 1, True)
                If Not Globals.DT.SelectScalarString(sSQL, vName, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Returns the full notes text for the problem from the GetProblemAllNotesForUpdate scalar
    ''' function.
    ''' </summary>
    Private Function GetAllNotes(ByVal p As MaintenanceProblem, ByRef allNotes As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {p, allNotes, erMsg}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' The function result is assigned to a variable and then selected, so the batch
                ' returns a single AllNotes column for SelectScalarString to read.
                Dim sSQL As String = "DECLARE @AllNotes nvarchar(MAX) SELECT @AllNotes = [dbo].[GetProblemAllNotesForUpdate](" & xNullFunctions.iNull(p.ProblemID, 0, True) & ") SELECT @AllNotes AS [AllNotes]"
                If Not Globals.DT.SelectScalarString(sSQL, allNotes, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Same shape as GetAllNotes, but returns the text from GetProblemRecentNoteForUpdate into
    ''' recentNote.
    ''' </summary>
    Private Function GetMostRecentNote(ByVal p As MaintenanceProblem, ByRef recentNote As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {p, recentNote, erMsg}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = "DECLARE @RecentNote nvarchar(MAX) SELECT @RecentNote = [dbo].[GetProblemRecentNoteForUpdate](" & xNullFunctions.iNull(p.ProblemID, 0, True) & ") SELECT @RecentNote AS [RecentNote]"
                If Not Globals.DT.SelectScalarString(sSQL, recentNote, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Reads the problem's Invoiced value by joining MaintenanceProblems to the
    ''' udfGetMaintCompanyInvoicedValue table function on ProblemID, and returns it through
    ''' bInvoiced.
    ''' </summary>
    Private Function GetInvoiced(ByVal p As MaintenanceProblem, ByRef bInvoiced As Boolean, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {p, bInvoiced, erMsg}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sSQL As String = "SELECT mdi.[Invoiced] FROM [MaintenanceProblems] p " &
                                     "INNER JOIN [udfGetMaintCompanyInvoicedValue]() mdi ON p.[ProblemID] = mdi.[ProblemID] " &
                                     "WHERE p.[ProblemID] = " & xNullFunctions.iNull(p.ProblemID, 1, True)
                ' SelectScalarObject fills bInvoiced through the ByRef argument. A False result
                ' leaves erMsg for the caller to show.
                If Not Globals.DT.SelectScalarObject(sSQL, bInvoiced, "b", erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Function
#End Region
#Region " Toolbar "
    ''' <summary>
    ''' Read-only users only get an information message. Other users get a frmProblem seeded with
    ''' the current unit, group and client.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If bReadOnly Then
                MsgBox("You do not have sufficient permissions to add a maintenance problems.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Else
                Dim newfrm As New frmProblem
                With newfrm
                    .Unit = Globals.gCore.CurrentUnit
                    .Group = Globals.gCore.CurrentGroup
                    .Client = Globals.gCore.CurrentClient
                End With
                ' Show opens the form modelessly, so this handler returns at once and does not
                ' reload the grid itself.
                newfrm.Show()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Calls LoadProblems(True) directly, without the bwLoad busy check that LoadViewer makes
    ''' before loading.
    ''' </summary>
    Private Sub tsbReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReload.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim myTimer As Stopwatch = Stopwatch.StartNew()
        Try
            LoadProblems(True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            myTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), myTimer.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
#End Region

End Class
