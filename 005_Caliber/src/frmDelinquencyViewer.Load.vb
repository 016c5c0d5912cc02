Imports System.ComponentModel
Imports System.Data.OleDb

Partial Public Class frmDelinquencyViewer

    ''' <summary>
    ''' Loads the delinquencies of the current tree level into mDS: the account when the account
    ''' dashboard is shown, the group on a group dashboard, else the current client or division
    ''' (none: all), with the viewer's filters (open/closed, process, stages, vendor, date range).
    ''' [LoadDelinquencies] is the list load that [ReLoadDelinquency] reloads one row of, as the
    ''' violation viewer's LoadViolations / ReloadViolation; its arguments are the level IDs first, as
    ''' LoadViolations takes them. Table D holds one row per delinquency; table SUMM, for the complex
    ''' view, one row per account and process (the key [ReLoadDelinquencySummary] reloads a group row
    ''' by) with the columns whose value is the same for all of that group's delinquencies, related to
    ''' D by UnitAccountID and ProcessID. Runs on the loading worker, and directly on the calling
    ''' thread when the main form loads the dashboard charts' data.
    ''' </summary>
    Friend Sub bwLoadDelinquencies_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)
        If bw IsNot Nothing Then arBWProcesses.Add(bw)

        Dim core = Globals.gCore
        Dim uaID As Integer = 0
        Dim grpID As Integer = 0
        If core.CurrentDashboard Is Globals.fMain.uAdmin.uAcct AndAlso core.CurrentUnitAccount IsNot Nothing Then uaID = core.CurrentUnitAccount.ID
        If TypeOf core.CurrentDashboard Is ucGroup AndAlso core.CurrentGroup IsNot Nothing Then grpID = core.CurrentGroup.ID
        Dim clID As Integer = If(core.CurrentClient IsNot Nothing, core.CurrentClient.ClientID, 0)
        Dim divID As Integer = If(core.CurrentDivision IsNot Nothing, core.CurrentDivision.DivisionID, 0)

        Dim p As New ArrayList From {
            BuildParam(OleDbType.Integer, uaID, "@UnitAccountID"),
            BuildParam(OleDbType.Integer, grpID, "@GroupID"),
            BuildParam(OleDbType.Integer, clID, "@ClientID"),
            BuildParam(OleDbType.Integer, divID, "@DivisionID"),
            BuildParam(OleDbType.Boolean, vs.StatusOpen, "@StatusOpen"),
            BuildParam(OleDbType.Boolean, vs.StatusClosed, "@StatusClosed"),
            BuildParam(OleDbType.Integer, vs.DelinqProcessID, "@ProcessID"),
            BuildParam(OleDbType.VarChar, String.Join(",", vs.DelinqStages), "@StageIDs"),
            BuildParam(OleDbType.Integer, vs.VendorID, "@VendorID"),
            BuildParam(OleDbType.Boolean, vs.DateOption <> ViewerSettings.DateOptions.All, "@UseDates"),
            BuildParam(OleDbType.Date, vs.DateStart, "@DateStart"),
            BuildParam(OleDbType.Date, vs.DateEnd, "@DateEnd"),
            BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
            BuildParam(OleDbType.Boolean, gShowInactiveClients, "@ShowInactiveClients")
        }
        Dim sp() As OleDbParameter = CType(p.ToArray(GetType(OleDbParameter)), OleDbParameter())
        Dim ds As New DataSet
        Dim erMsg As String = ""
        If Not Globals.DT.ExecuteSPFill("[LoadDelinquencies]", sp, "D", ds, erMsg) Then
            Throw New Exception("The delinquencies could not be loaded: " & erMsg)
        End If
        If bw IsNot Nothing AndAlso bw.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If

        Dim d As DataTable = ds.Tables("D")
        Dim summCols As New List(Of String)
        For Each c As DataColumn In d.Columns
            Dim same As Boolean = True
            For Each g In d.AsEnumerable().GroupBy(Function(r) r("UnitAccountID").ToString & "|" & r("ProcessID").ToString)
                If g.Select(Function(r) r(c)).Distinct().Count() > 1 Then same = False : Exit For
            Next
            If same Then summCols.Add(c.ColumnName)
        Next
        Dim summ As DataTable = d.DefaultView.ToTable("SUMM", True, summCols.ToArray())
        ds.Tables.Add(summ)
        If Not vs.SimpleView Then
            ds.Relations.Add("Items", {summ.Columns("UnitAccountID"), summ.Columns("ProcessID")}, {d.Columns("UnitAccountID"), d.Columns("ProcessID")}, False)
        End If
        mDS = ds
    End Sub

    ''' <summary>
    ''' Shows what the worker loaded (or why it failed), then closes the status dialog.
    ''' </summary>
    Private Sub bwLoadDelinquencies_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        bLoading = False
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        ElseIf Not e.Cancelled AndAlso mDS IsNot Nothing Then
            Dim arAllColumns As ArrayList = Nothing
            GetHiddenColumns(arAllColumns, mDS.Tables("D"))
            SetDGDataSource_ThreadSafe(If(vs.SimpleView, dgSimple, dgComplex), arAllColumns)
            UpdateStatusBarText_ThreadSafe(mDS.Tables("D").Rows.Count & " records")
        End If
        If fStatus IsNot Nothing AndAlso Not fStatus.IsDisposed Then fStatus.Close()
    End Sub

End Class
