' Shows a table of failed items in a grid with a count of them, and can turn that grid into a
' printable report. The constructor binds the DataTable it is given and moves the last column to
' the first display position.
Imports SharedObjects
Imports Reports

Public Class frmErrorView

    Public Sub New(ByVal dt As DataTable)

        ' This call is required by the designer.
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        dgErrors.DataSource = dt
        ' This changes only the display order; the column order in dt stays the same.
        dgErrors.Columns(dgErrors.Columns.Count - 1).DisplayIndex = 0

        lblNumberOfErrors.Text = "Number of Errors: " & dt.Rows.Count.ToString

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rpt As Reports.DataGridReport
        Dim ErrMsg As String

        Try
            ' The report is built from the grid itself, with the title "Failed Items" and today's
            ' date.
            rpt = New DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), Me.dgErrors, "Failed Items", Date.Today.ToShortDateString, 0)

            ErrMsg = ""
            rpt.RunReport(ErrMsg)
            ' RunReport signals failure only through ErrMsg, so a non-empty message stops before
            ' the viewer is shown.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "Failed Items", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ReportGenUtility.ShowReportViewer(rpt, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Failed Items", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmErrorView_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' The gradient is redrawn over the client area on every repaint.
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
