Imports DevExpress.XtraEditors

Public Class frmTTReportOptions
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmTTReportOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        deStartDate.EditValue = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0)
        ' One minute before the next month starts keeps the end on the month's last day; for
        ' example, 1 Mar 00:00 gives 31 Mar 23:59.
        dtEndDate.EditValue = deStartDate.EditValue.AddMonths(1).AddMinutes(-1)
    End Sub

    Public ReadOnly Property StartDate() As Date
        Get
            Try
                Dim dteStart = CDate(deStartDate.EditValue)
                dteStart = New Date(dteStart.Year, dteStart.Month, dteStart.Day, 0, 0, 0)
                Return dteStart
            Catch ex As Exception
                Return DateTime.Today
            End Try
        End Get
    End Property
    Public ReadOnly Property EndDate() As Date
        Get
            Try
                Dim dteEnd = CDate(dtEndDate.EditValue)
                ' The time is forced to 23:59:59 so that the whole end day is included.
                dteEnd = New Date(dteEnd.Year, dteEnd.Month, dteEnd.Day, 23, 59, 59)
                Return dteEnd
            Catch ex As Exception
                ' This fallback is today at midnight, not 23:59:59.
                Return DateTime.Today

            End Try
        End Get
    End Property
    Public ReadOnly Property ShowDetail() As Boolean
        Get
            Return chkShowItemDetail.Checked
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
