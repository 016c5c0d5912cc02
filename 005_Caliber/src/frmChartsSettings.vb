' Edits the chart settings held by the shared ChartsSettings.Instance: which charts are shown,
' which invoice statuses are shown (at most five), and the day counts for Architecture and
' Invoices. The constructor copies the stored values into two checked lists and two text boxes.
' The Save handler checks the inputs, writes them back to the same instance and calls Save before
' closing with OK. A checking handler enforces the five-status limit, and the Paint handler keeps
' the window height matched to whether the invoice group is shown.
Imports DevExpress.XtraEditors.Controls
Imports AlmeVo.Enums

Public Class frmChartsSettings
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        ' The extra 48 pixels of height apply only when this one skin is active.
        If LookAndFeel IsNot Nothing AndAlso LookAndFeel.ActiveSkinName = "melribexskin" Then
            Height += 48
        End If

        clbVisibleCharts.Items.Add("Violations", ChartsSettings.Instance.ListVisibleCharts.Contains("Violations"))
        clbVisibleCharts.Items.Add("Maintenance", ChartsSettings.Instance.ListVisibleCharts.Contains("Maintenance"))
        clbVisibleCharts.Items.Add("Architecture", ChartsSettings.Instance.ListVisibleCharts.Contains("Architecture"))

        ' Delinquencies and Invoices are listed only when ShouldChartBeVisible allows them, so the
        ' list can hold three, four or five entries.
        If ChartsSettings.ShouldChartBeVisible("Delinquencies") Then
            clbVisibleCharts.Items.Add("Delinquencies", ChartsSettings.Instance.ListVisibleCharts.Contains("Delinquencies"))
        End If

        If ChartsSettings.ShouldChartBeVisible("Invoices") Then
            ' The invoice status group starts hidden and is shown only here; the Paint handler
            ' reads this flag to size the window.
            gbInvoices.Visible = True
            clbVisibleCharts.Items.Add("Invoices", ChartsSettings.Instance.ListVisibleCharts.Contains("Invoices"))
        End If

        ' Each status is checked by testing the stored list for a literal number from 1 to 17, in
        ' this order. The Save handler stores CInt(GetStatus(text)) instead, so the two sides
        ' agree only if each status converts to the number used here.
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.NEW_), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(1))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.TODO), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(2))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.CONTACT), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(3))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.REQUEST), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(4))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.POTENTIAL), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(5))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.INVOICE), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(6))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.PROOFING), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(7))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.PROOFING2), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(8))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.VERIFY), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(9))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.RECAP), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(10))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.UNPROCESSED), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(11))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.TO_PAGES), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(12))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.PRINT), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(13))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.PRINTED), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(14))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.CONFIRM), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(15))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.SEND), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(16))
        clbInvoiceStatuses.Items.Add(frmInvoiceViewer.GetStatusString(InvoiceStatuses.NO_CONTACT), ChartsSettings.Instance.ListVisibleInvoiceStatuses.Contains(17))

        txtDaysAR.Text = CStr(ChartsSettings.Instance.Days)
        txtDaysIV.Text = CStr(ChartsSettings.Instance.DaysIV)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Thanks to OrElse, the confirmation is asked only when no chart is checked, and any
        ' answer except No continues.
        If clbVisibleCharts.CheckedItems.Count <> 0 OrElse MsgBox("Are you sure you want to disable all charts?", MsgBoxStyle.YesNo) <> MsgBoxResult.No Then
            ' IIf evaluates both arguments; an empty box becomes "0", so it fails the zero check
            ' below instead of being read as empty.
            txtDaysAR.Text = CStr(IIf(String.IsNullOrEmpty(txtDaysAR.Text), "0", txtDaysAR.Text))
            If txtDaysAR.IntegerText = 0 Then
                ' Nothing is saved and the form stays open; the answer to this message is not
                ' read.
                MsgBox("The number of days for Architecture should be greater than zero.", MsgBoxStyle.YesNo)

            Else
                ' Days is written to the shared instance before the invoice days are checked. If
                ' that check fails, this value stays changed in memory, but Save is not called.
                ChartsSettings.Instance.Days = txtDaysAR.IntegerText

                txtDaysIV.Text = CStr(IIf(String.IsNullOrEmpty(txtDaysIV.Text), "0", txtDaysIV.Text))
                If txtDaysIV.IntegerText = 0 Then
                    MsgBox("The number of days for Invoices should be greater than zero.", MsgBoxStyle.YesNo)
                Else
                    ChartsSettings.Instance.DaysIV = txtDaysIV.IntegerText

                    ' Only the chart names this dialog manages are removed, so any other entries
                    ' in the shared list survive. The checked items are then added back.
                    ChartsSettings.Instance.ListVisibleCharts.Remove("Violations")
                    ChartsSettings.Instance.ListVisibleCharts.Remove("Maintenance")
                    ChartsSettings.Instance.ListVisibleCharts.Remove("Architecture")

                    ' A chart that was not offered keeps its stored entry, because it was never
                    ' listed and could not be re-added.
                    If ChartsSettings.ShouldChartBeVisible("Delinquencies") Then
                        ChartsSettings.Instance.ListVisibleCharts.Remove("Delinquencies")
                    End If

                    If ChartsSettings.ShouldChartBeVisible("Invoices") Then
                        ChartsSettings.Instance.ListVisibleCharts.Remove("Invoices")
                    End If

                    For Each value As String In clbVisibleCharts.CheckedItems
                        ChartsSettings.Instance.ListVisibleCharts.Add(value)
                    Next

                    ' The status list is rebuilt only when the Invoices group was offered;
                    ' otherwise the stored statuses are left as they were.
                    If ChartsSettings.ShouldChartBeVisible("Invoices") Then
                        ChartsSettings.Instance.ListVisibleInvoiceStatuses.Clear()
                        For Each value As String In clbInvoiceStatuses.CheckedItems
                            ChartsSettings.Instance.ListVisibleInvoiceStatuses.Add(CInt(frmInvoiceViewer.GetStatus(value)))
                        Next
                    End If

                    ChartsSettings.Instance.Save()
                    ' OK tells the caller the settings were saved, while the Close button returns
                    ' Cancel without writing anything.
                    DialogResult = System.Windows.Forms.DialogResult.OK
                    Close()
                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub clbInvoiceStatuses_ItemChecking(sender As Object, e As ItemCheckingEventArgs) Handles clbInvoiceStatuses.ItemChecking
        ' The limit counts items already checked. With five checked, checking a sixth is
        ' cancelled, but unchecking is always allowed.
        If clbInvoiceStatuses.CheckedItems.Count = 5 AndAlso e.NewValue = CheckState.Checked Then
            MsgBox("You can select max 5 statuses")
            e.Cancel = True
        End If
    End Sub
    Private Sub frmChartsSettings_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The width stays at 341. The height is 428 with the invoice group shown, or 428 minus the
        ' group's height when hidden; for a group 120 high, that gives 308.
        ClientSize = New Size(341, CInt(428 - IIf(gbInvoices.Visible, 0, gbInvoices.Height)))
    End Sub
End Class
