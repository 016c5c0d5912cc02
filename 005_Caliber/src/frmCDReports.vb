' Lists stored CD reports from a chosen date window in a grid and opens the selected report's
' stored HTML in a report viewer. The constructor sets a two-week window ending today and fills
' the grid. Reload refills it. Double-clicking a row or the View toolbar item looks up the report
' by the ID kept in the row's Tag.
Imports DevExpress.XtraBars
Imports AlmeVo

Public Class frmCDReports
    Public Sub New()

        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Default window: if today is the 15th, the start is the 1st.
        dtpEnd.Value = DateTime.Today
        dtpStart.Value = DateTime.Today.AddDays(-14)
        LoadReports()

    End Sub


    Public Sub LoadReports()
        Try
            Dim Msg As String = ""
            Dim SQL As String = ""
            Dim Reports As DataSet
            Dim dr As DataRow
            Dim DGVR As DataGridViewRow
            Dim StartDate As Date
            Dim EndDate As Date

            ' Clearing first keeps each reload from appending duplicate rows.
            dgReports.Rows.Clear()

            ' Start is moved to midnight and end to 23:59:59, so both picked days are fully
            ' covered; choosing the same day for both gives that whole day.
            StartDate = New Date(dtpStart.Value.Year, dtpStart.Value.Month, dtpStart.Value.Day, 0, 0, 0)
            EndDate = New Date(dtpEnd.Value.Year, dtpEnd.Value.Month, dtpEnd.Value.Day, 23, 59, 59)

            SQL = "EXEC [LoadCDReports] " & xNullFunctions.dNull(StartDate, 1, True) _
                  & ", " & xNullFunctions.dNull(EndDate, 1, True)

            Reports = New DataSet
            If Not DT.SelectFill(SQL, "Reports", Reports, Msg) Then
                MsgBox(Msg, vbExclamation, gBrandName)
                Exit Sub
            End If

            For Each dr In Reports.Tables("Reports").Rows
                DGVR = New DataGridViewRow
                DGVR.CreateCells(dgReports, LoadDGVR(dr))
                ' The Tag carries the report ID that View reads back; a null ID becomes 0.
                DGVR.Tag = xNullFunctions.iNull(dr("CDReportID"), 0, True)
                dgReports.Rows.Add(DGVR)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, gBrandName)
        End Try



    End Sub
    Private Function LoadDGVR(ByVal dr As DataRow) As Object()
        Dim RowArray As New ArrayList
        ' One timestamp fills two display cells, date then time, in the grid's column order.
        Dim iDate As Date = CDate(xNullFunctions.dNull(dr("CDReportDate"), 0, True))
        RowArray.Add(iDate.ToShortDateString)
        RowArray.Add(iDate.ToShortTimeString)
        Return RowArray.ToArray(GetType(Object))
    End Function

    Private Sub View()
        'find selected report
        Try
            ' With no row selected, View returns without a message.
            If Not dgReports.SelectedRows.Count > 0 Then
                Exit Sub
            End If
            Dim SelectedID As Integer = dgReports.SelectedRows(0).Tag
            Dim Msg As String = ""
            Dim SQL As String = ""
            SQL = "SELECT CDReportHTML FROM CDReports" _
                  & " WHERE CDReportID = " & xNullFunctions.iNull(SelectedID, 1, True)

            Dim Html As String = ""

            If Not DT.SelectScalarString(SQL, Html, Msg) Then
                MsgBox(Msg, vbExclamation, gBrandName)
                Exit Sub
            End If

            Dim s As New Reports.frmReportViewer(Html, Enums.ReportTypes.CDDailyLog)
            s.Show()
            s.BringToFront()

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, gBrandName)
        End Try
    End Sub

    Private Sub btnReload_Click(sender As Object, e As EventArgs) Handles btnReload.Click
        LoadReports()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgReports_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgReports.CellDoubleClick
        ' The double-click goes through the toolbar item, so both routes share View.
        tsbView.PerformClick()
    End Sub

    Private Sub frmCDReports_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub tsbView_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbView.ItemClick
        View()
    End Sub

End Class
