' Adds background label and report printing, violation hierarchy lookups, grid column fitting,
' mass advance of open violations and several small UI handlers to the violation viewer control.
' Every method here uses the same wrapper: log entry, start a stopwatch, log the fault and rethrow
' on an exception, and log elapsed milliseconds in Finally. Label printing writes a temporary text
' file under gUserSettingsPath and passes its path with lblSet to PrintLabels. Mass advance
' collects the open violations from gvMain and shows a dialog. It can then run a report on the
' dialog's result and reload the violations.
Imports System.Reflection
Imports Alerts
Imports BelteLin
Imports AutoUpdaterDotNET
Imports Caliber.Base
Imports CaliberPrinting
Imports Common_Objects
Imports CommonClasses
Imports DataCore.Core
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraSpellChecker.Parser
Imports EmailLibrary
Imports EO.Pdf
Imports AlmeVo
Imports AlmeVo.Enums
Imports Notes
Imports QUAVENO
Imports Reports
Imports SharedObjects

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Runs on the bwLabels worker thread and expects e.Argument to be an ArrayList of
    ''' AddLabelInfo. Expected failures are shown through MessageBox_THREADSAFE instead of being
    ''' thrown, so only errors outside the inner Try reach the Fault log and the rethrow.
    ''' </summary>
    Private Sub bwLabels_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLabels.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Bulk Print", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            Dim erMsg As String = ""
            Dim fs As System.IO.FileStream = Nothing
            Dim sw2 As IO.StreamWriter = Nothing
            Try
                Dim strTempLabel As String = ""
                Dim lblLC As Boolean = True
                Dim iLC As Integer = 0
                ' Tries file names in turn until one can be deleted and recreated: iLC 0 gives
                ' tempLabels.txt, iLC 1 gives tempLabels1.txt, and so on. The limit check comes
                ' before the increment, so failures at iLC 0 through 21 make 22 attempts before
                ' giving up.
                While lblLC = True
                    Try
                        strTempLabel = gUserSettingsPath & "\tempLabels" & IIf(iLC = 0, "", iLC.ToString) & ".txt"
                        If System.IO.File.Exists(strTempLabel) Then System.IO.File.Delete(strTempLabel)
                        fs = New System.IO.FileStream(strTempLabel, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                        sw2 = New IO.StreamWriter(fs)
                        lblLC = False
                    Catch ex As Exception
                        ' Exit Sub still runs the outer Finally, so the timing entry is logged
                        ' even when no file could be opened.
                        If iLC > 20 Then
                            erMsg = ex.Message
                            MessageBox_THREADSAFE(Me, "Labels failed to print for the following reason: " & erMsg, "Address Label Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    End Try
                    iLC = iLC + 1
                End While
                ' sw2 is set only when the loop above succeeded.
                If Not sw2 Is Nothing Then
                    ' Writes the format header first, then one line per label. Each label line
                    ' ends with an explicit carriage return followed by WriteLine's own line
                    ' terminator.
                    sw2.WriteLine(lblSet.GetFormatHeader())
                    For Each lbl As Common_Objects.AddLabelInfo In CType(e.Argument, ArrayList)
                        sw2.WriteLine(lbl.GetTextLine(lblSet) & Chr(13))
                    Next
                    sw2.Flush()
                    ' Closing the StreamWriter also closes the FileStream under it. fs is cleared
                    ' so the Catch below won't close it a second time, and the file is complete
                    ' before PrintLabels reads it.
                    sw2.Close() : sw2 = Nothing
                    fs = Nothing
                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                    Application.DoEvents()
                    ' PrintLabels reports failure by returning False and filling erMsg.
                    If Not PrintLabels(strTempLabel, lblSet, erMsg) Then
                        MessageBox_THREADSAFE(Me, "Labels failed to print for the following reason: " & erMsg, "Address Label Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Catch ex As Exception
                ' Reached when writing fails after the file was opened; closes the stream if one
                ' is still held.
                If Not fs Is Nothing Then fs.Close() : fs = Nothing
                sw2 = Nothing
                erMsg = ex.Message
                MessageBox_THREADSAFE(Me, "Labels failed to print for the following reason: " & erMsg, "Address Label Failure", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Catch exAll As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exAll)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Bulk Print")
        End Try
    End Sub
    ''' <summary>
    ''' Runs PrintReport on the bwReport worker thread. An exception is logged and rethrown, which
    ''' BackgroundWorker captures for its completion event.
    ''' </summary>
    Private Sub bwReport_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwReport.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Bulk Print", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            PrintReport()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Bulk Print")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the GetUnitAccountFromUnitID procedure into table "UA" and builds ua from its first
    ''' row. It returns True even when no row comes back, and then ua keeps whatever value the
    ''' caller passed in. Query or conversion errors become a False return with erMsg set, so they
    ''' are not rethrown.
    ''' </summary>
    Private Function GetUnitAccountFromUnitID(ByVal unitID As Integer, ByRef ua As Common_Objects.UnitAccount, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {unitID, ua, erMsg}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            Try
                Dim ds As New DataSet
                Dim str As String = ""
                ' The unit ID is formatted by xNullFunctions.iNull and joined into the EXEC text.
                str = "EXEC [GetUnitAccountFromUnitID] " & xNullFunctions.iNull(unitID, 1, True)
                If DT.SelectFill(str, "UA", ds, erMsg) = False Then Return False
                ' Exit For keeps only the first row if the procedure returns more than one.
                For Each r As DataRow In ds.Tables("UA").Rows
                    ua = New Common_Objects.UnitAccount(r, False)
                    Exit For
                Next
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Resolves the client, group and unit of a violation through gCore and returns them through
    ''' ByRef parameters. The client uses the full lookup; the group and unit use the plain one.
    ''' </summary>
    Private Sub GetHierarchyObjects(ByVal v As Violation, ByRef u As Unit, ByRef uaID As Integer, ByRef g As Group, ByRef c As Client)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {v, u, uaID, g, c}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            ' Cleared first so that if a lookup throws, the outputs not yet assigned are Nothing
            ' rather than stale. uaID is not reset and is only set after all three lookups
            ' succeed.
            u = Nothing : g = Nothing : c = Nothing
            c = gCore.GetObjectFromIDFull(MainObjectTypes.Client, v.ClientID)
            g = gCore.GetObjectFromID(MainObjectTypes.Group, v.GroupID)
            u = gCore.GetObjectFromID(MainObjectTypes.Unit, v.UnitID)
            uaID = v.UnitAccountID
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Turns on column auto width only when the grid is wider than the columns need. Example: best
    ''' widths 80, 120 and 100 with vertical lines shown give 300 + 3 = 303. A 400-pixel view turns
    ''' auto width on; a 250-pixel view turns it off so the columns keep their own widths.
    ''' </summary>
    Private Sub AdjustColumnBestFit()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            Dim totalW As Integer = 0
            ' Any setting other than an explicit False, including Default, counts one pixel per
            ' column for the separator line.
            Dim separatorW As Integer = If(gvMain.OptionsView.ShowVerticalLines <> DefaultBoolean.False, 1, 0)
            For Each column As GridColumn In gvMain.VisibleColumns
                totalW += column.GetBestWidth() + separatorW
            Next
            gvMain.OptionsView.ColumnAutoWidth = gvMain.ViewRect.Width > totalW
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Collects the open violations from the grid, lets the user advance them in
    ''' frmMassAdvanceViolations, reports the result and may reload the grid.
    ''' </summary>
    Private Sub tsmiMassAdvance_Click(sender As Object, e As System.EventArgs) Handles tsmiMassAdvance.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Mass Advance", New Object() {sender, e}, True)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            ' This local DT hides the shared DT connection object, which is why the connection
            ' parameters below use Globals.DT explicitly.
            Dim DT As New DataTable("v")
            Dim vList As New List(Of Violation)
            For r As Integer = 0 To gvMain.RowCount - 1
                ' Assumes the grid is bound to a DataView, so each row is a DataRowView.
                Dim dr As DataRow = DirectCast(gvMain.GetRow(r), DataRowView).Row
                ' On the first row, clones the schema of the source table so that ImportRow keeps
                ' the same columns. The table is renamed "v" because Clone copies the source
                ' table's name.
                If DT.Columns.Count = 0 Then
                    DT = dr.Table.Clone()
                    DT.TableName = "v"
                End If
                Dim v As New Violation(dr)
                If v.Status = ViolationStatuses.Open Then
                    DT.ImportRow(dr)
                    vlist.Add(v)
                End If
            Next
            ' The dialog is not shown when no open violations are in the grid.
            If DT.Rows.Count > 0 Then
                Dim frm As New frmMassAdvanceViolations(vList, DT)
                frm.ShowDialog()
                ' A non-Nothing Finished means the dialog produced results to report on.
                If Not frm.Finished Is Nothing Then
                    Dim str As String = ""
                    Dim sId As CaliberData.ConnectionParameters = New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
                    Dim r As New MassAdvanceReport(sId, frm.Finished)
                    ' A failed report warns and exits before the refresh below, so the grid is not
                    ' reloaded even if the dialog asked for it.
                    If Not r.RunReport(str) Then
                        MessageBox_THREADSAFE(Me, str, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    Else
                        ReportGenUtility.Functions.ShowReportViewer(r, False)
                    End If
                End If
                ' Reloads only when the dialog asks, for example after violations were advanced.
                If frm.RefreshViewer Then LoadViolations(True)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Mass Advance")
        End Try
    End Sub

    ''' <summary>
    ''' Renames the column customization window's caption each time the window is shown.
    ''' </summary>
    Private Sub gvMain_ShowCustomizationForm(sender As Object, e As EventArgs) Handles gvMain.ShowCustomizationForm
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            If Not gvMain.CustomizationForm Is Nothing Then
                gvMain.CustomizationForm.Text = "Column Chooser"
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Any click on the grid calls SetFocusedRowVisibility with True.
    ''' </summary>
    Private Sub gvMain_Click(sender As Object, e As EventArgs) Handles gvMain.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            SetFocusedRowVisibility(True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the help picture 5 pixels from the right edge and leaves its vertical position
    ''' unchanged. Example: a control width of 800 with a 24-pixel picture gives X = 771.
    ''' </summary>
    Private Sub frmDXViolationViewer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            pbHelp.Location = New Point(Me.Width - (pbHelp.Width + 5), pbHelp.Location.Y)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the navigation tooltip for the clicked help picture.
    ''' </summary>
    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the suite manager dashboard with the violations list by adding a route fragment to
    ''' gSuiteManagerUrl.
    ''' </summary>
    Private Sub BtnViolationSuiteManager_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnViolationSuiteManager.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            Dim url As String = gSuiteManagerUrl + "#/dashboard?type=-1&id=-1&list=violations"
            frmMain.OpenSuiteManagerURL(url, Me)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The suite manager button is shown only when gisCloudHosted is True and is hidden in every
    ''' other case.
    ''' </summary>
    Private Sub frmDXViolationViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw = Stopwatch.StartNew()
        Try
            If gisCloudHosted = True Then
                BtnViolationSuiteManager.Visibility = BarItemVisibility.Always
            Else
                BtnViolationSuiteManager.Visibility = BarItemVisibility.Never
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
End Class
