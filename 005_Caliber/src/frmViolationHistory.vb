' Lists the violation rows of the DataTable given to the constructor in a grid, coloured by
' status, and closes as a dialog with OK or Cancel. Load builds one grid row per DataRow and keeps
' that DataRow in the row's Tag. The first Activated event clears the selection and resizes the
' columns once more.
Option Explicit On
Imports AlmeVo

Public Class frmViolationHistory
    Private mdt As System.Data.DataTable
    ''' <summary>
    ''' Makes the Activated handler's reset run only once, not on each later activation.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Public Sub New(ByVal dt As System.Data.DataTable)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mdt = dt
    End Sub

    Private Sub frmViolationHistory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub

    Private Sub frmViolationHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgMain.Rows.Clear()
        If mdt IsNot Nothing Then
            For Each drv As System.Data.DataRow In mdt.Rows
                ' The Tag keeps the whole source record reachable from a selected grid row.
                Dim row As New DataGridViewRow With {.Tag = drv}
                ' A status other than these four keeps the grid's default colours.
                Select Case xNullFunctions.sNull(drv("Status"), 0, True)
                    Case "Open"
                        row.DefaultCellStyle.BackColor = Color.Yellow
                        row.DefaultCellStyle.ForeColor = Color.Black
                    Case "Past Due"
                        row.DefaultCellStyle.BackColor = Color.Red
                        row.DefaultCellStyle.ForeColor = Color.White
                    Case "Monitored"
                        row.DefaultCellStyle.BackColor = Color.FromArgb(255, 160, 0)
                        row.DefaultCellStyle.ForeColor = Color.Black
                    Case "Closed"
                        row.DefaultCellStyle.BackColor = Color.White
                        row.DefaultCellStyle.ForeColor = Color.Black
                End Select
                ' Values must match the designer's column order: item name, status, violation date
                ' as a short date, violation number.
                row.CreateCells(dgMain, xNullFunctions.sNull(drv("ItemName"), 0, True), xNullFunctions.sNull(drv("Status"), 0, True), CDate(xNullFunctions.dNull(drv("ViolationDate"), 0, True)).ToShortDateString, xNullFunctions.sNull(drv("ViolationNumber"), 0, True))
                dgMain.Rows.Add(row)
            Next
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' With no row selected, DialogResult stays unset and the dialog stays open.
        If dgMain.SelectedRows.Count > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub dgMain_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
        ' Double-click goes through the same selection check as btnSelect.
        Me.btnSelect.PerformClick()
    End Sub

    Private Sub frmViolationHistory_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws a vertical gradient behind the controls on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.LinearVertical)
    End Sub
End Class
