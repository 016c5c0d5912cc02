' Lists an account's saved reconciliation reports, both full and outstanding-items-only, newest
' first, and opens the chosen report's stored HTML in the report viewer. The constructor sets the
' account before loading, since both queries are built from it. Each grid row keeps its source
' DataRow in Tag, which the Run button reads.
Imports System.Windows.Forms
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports AlmeVo

Public Class frmPriorReconReports
    Inherits DevExpress.XtraEditors.XtraForm
    Private mAccountID As Integer = 0

    Public Sub New(ByVal iAccountID As Integer)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        Me.mAccountID = iAccountID
        ' Must follow the assignment above, because LoadForm builds its queries from mAccountID.
        LoadForm()
    End Sub

    Private Sub LoadForm()
        Dim DS As New DataSet
        Dim sErr As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC GetReconciliationReports " & xNullFunctions.iNull(mAccountID, 1, True) & "," & xNullFunctions.iNull(Enums.ReportTypes.ReconReport, 1, True)
        ' On a failed query the error is shown and loading stops, leaving the grid unfilled.
        If Not Globals.DT.SelectFill(sSQL, "RR", DS, sErr) Then
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Fills the same "RR" table as the first query, and the sort below reads only that table.
        sSQL = "EXEC GetReconciliationReports " & xNullFunctions.iNull(mAccountID, 1, True) & "," & xNullFunctions.iNull(Enums.ReportTypes.OISummary, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "RR", DS, sErr) Then
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim rows As DataRow()
        ' The empty filter keeps every row, and the descending sort puts the newest report first.
        rows = DS.Tables("RR").Select("", "ReportDate DESC")
        For Each dr As DataRow In rows
            Dim dgr As New DataGridViewRow
            Dim rptDate As Date
            rptDate = xNullFunctions.dNull(dr.Item("ReportDate"), 0, True)

            ' Only ReconReport gets the plain label; any other type is labelled as outstanding
            ' items only.
            dgr.CreateCells(Me.dgMain, rptDate, IIf(xNullFunctions.iNull(dr.Item("ReportType"), 0, True) = Enums.ReportTypes.ReconReport, "Reconciliation Report", "Reconciliation Report - Outstanding Items Only"))
            dgr.Tag = dr
            Me.dgMain.Rows.Add(dgr)
        Next
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        ' Only the first selected row is used; with no selection nothing happens.
        If Me.dgMain.SelectedRows.Count > 0 Then
            Dim dr As DataRow = CType(Me.dgMain.SelectedRows(0).Tag, DataRow)

            Dim rptControl As Reports.ReconciliationReport = New Reports.ReconciliationReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            rptControl.ReportHTML = xNullFunctions.sNull(dr.Item("HTML"), 0, True).ToString()
            ReportGenUtility.Functions.ShowReportViewer(rptControl, False)
        End If
    End Sub

    Private Sub dgMain_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        btnRun.PerformClick()
    End Sub

    Private Sub frmPriorReconReports_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
