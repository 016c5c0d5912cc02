''' <summary>
''' Lists the bulk print job items that failed before printing (account, recipient, template and the
''' reason). Continue (OK) prints the rest; Cancel stops the whole print.
''' </summary>
Public Class frmBulkPrintErrorList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each row's subitems follow the column order set by the constructor's Columns.Add calls.
    ''' </summary>
    Private ReadOnly lvErrors As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .GridLines = True}
    Friend WithEvents btnContinue As New Button With {.Text = "Continue", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal failedItems As List(Of PrintLetterJobItem))
        Text = "Bulk Print Errors"
        Size = New Size(760, 420)
        StartPosition = FormStartPosition.CenterParent
        Icon = SharedObjects.Globals.Favicon
        Dim lblPrompt As New Label With {.Dock = DockStyle.Top, .Height = 36, .Padding = New Padding(6),
            .Text = "The following items could not be prepared and will not be printed. Continue to print the rest, or Cancel to stop the print."}
        lvErrors.Columns.Add("Account", 110)
        lvErrors.Columns.Add("Recipient", 180)
        lvErrors.Columns.Add("Template", 160)
        lvErrors.Columns.Add("Reason", 280)
        For Each item As PrintLetterJobItem In failedItems
            ' The order of the string array must match the columns added above; reordering one
            ' without the other would show data under the wrong heading.
            lvErrors.Items.Add(New ListViewItem(New String() {item.AccountNumber, item.Recipient, item.TemplateName, item.FailureMessage}))
        Next
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnContinue})
        ' Order matters because controls added later are docked first. The bottom panel and the
        ' label claim their edges before the Fill list takes the remaining space.
        Controls.Add(lvErrors)
        Controls.Add(lblPrompt)
        Controls.Add(bottom)
        AcceptButton = btnContinue
        CancelButton = btnCancel
    End Sub
End Class
