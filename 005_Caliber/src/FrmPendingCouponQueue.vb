' Shows the pending coupon queue in a grid, lets the user delete one queued item, and turns the
' grid's current rows into a report. The constructor fills the grid once through LoadItems.
' LoadItems runs a stored procedure, converts each returned row to display cells, and keeps the
' row's ID in the grid row's Tag. Deletion and reporting both work from the grid itself, so they
' depend on the Tag values and cell order set at load time.
Imports DevExpress.Utils
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports AlmeVo.Globals
Imports SharedObjects.Globals
Imports ThemeTools.Functions
Imports System.Data.OleDb
Imports CaliberData

Public Class FrmPendingCouponQueue

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = Favicon

        LoadItems()
    End Sub

    Private Sub LoadItems()

        Try

            Dim ds As DataSet
            Dim ms As String

            ds = New DataSet
            ms = ""
            ' SelectFill reports failure through ms rather than by throwing, so on failure the
            ' grid stays empty and only the message is shown.
            If Not DT.SelectFill("EXEC [GetPendingCouponQueueObjects]", "CO", ds, ms) Then
                MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
            Else
                For Each rr As DataRow In ds.Tables("CO").Rows
                    Dim dgr As New DataGridViewRow
                    dgr.CreateCells(dgCoupons, GetDGVRArray(rr))
                    ' The delete handler reads this Tag back as the ID of the queue item to
                    ' remove.
                    dgr.Tag = iNull(rr("ID"))
                    dgCoupons.Rows.Add(dgr)
                Next
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)

        End Try

    End Sub

    ''' <summary>
    ''' Cell order must match the grid's column order: client, account, owner, start date, end date,
    ''' then amount formatted as currency text.
    ''' </summary>
    Private Function GetDGVRArray(ByVal rr As DataRow) As Object()

        Dim parray As New ArrayList
        parray.Add(sNull(rr("Client")))
        parray.Add(sNull(rr("AccountNumber")))
        parray.Add(sNull(rr("OwnerName")))
        parray.Add(CDate(dNull(rr("StartDate"))).ToShortDateString)
        parray.Add(CDate(dNull(rr("EndDate"))).ToShortDateString)
        parray.Add(FormatCurrency(decNull(rr("Amount"))))
        Return parray.ToArray(GetType(Object))

    End Function

    Private Sub llDelete_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked

        If dgCoupons.SelectedRows.Count = 0 Then Exit Sub

        If MsgBox("Are you sure that you wish to permanently delete this item from the queue?", _
                        MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Only the first selected row is used, so at most one item is deleted per click.
        Dim intID As Integer = dgCoupons.SelectedRows(0).Tag
        Dim parray As New ArrayList
        parray.Add(BuildParam(OleDbType.Integer, intID, "@ItemID", ParameterDirection.Input, 0))
        parray.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

        Dim ms As String = ""
        If Not DT.ExecuteSP("RemoveQueuedCoupon", parray.ToArray(GetType(OleDb.OleDbParameter)), ms) Then
            MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        ' The row leaves the grid only after the stored procedure succeeds, so a failed delete
        ' keeps the row visible.
        dgCoupons.Rows.Remove(dgCoupons.SelectedRows(0))

    End Sub

    Private Sub FrmPendingCouponQueue_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        PaintGradient(Me.ClientRectangle, e)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnReportGen_Click(sender As Object, e As EventArgs) Handles btnReportGen.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Dim sTitle As String = "Pending Coupons in Queue"
        ' The report reads dgCoupons directly, so it reflects the rows as currently displayed,
        ' including deletions made earlier in this session.
        Dim rptGen As New Reports.DataGridReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr),
                                                  dgCoupons, sTitle, "", 0)
        Dim s As String = ""
        If Not rptGen.RunReport(s) Then
            MsgBox(s, MsgBoxStyle.Exclamation, gBrandName)
        Else
            ReportGenUtility.Functions.ShowReportViewer(rptGen, False)
        End If
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub
End Class
