' Event handlers for the recurring-invoice form. Closing the date picker reloads the list, and
' Close cancels the dialog. Generate asks once for a workflow level and then a posting date, then
' runs every checked grid row's Invoice, held in the row Tag, through GenerateThisInvoice. If any
' row was checked, the list is then reloaded and a summary is shown when at least one invoice
' succeeded.
Imports AlmeVo
Imports AlmeVo.Globals
Imports APClasses
Imports Caliber.APLink
Imports APClasses.VendorRoutines
Imports ControlsLib
Imports SharedObjects.SharedSettings

Partial Public Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub dpLastUsedBefore_CloseUp(sender As Object, e As EventArgs) Handles dpLastUsedBefore.CloseUp
        LoadRecurringInvoices()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnGenerateInvoices_Click(sender As Object, e As EventArgs) Handles btnGenerateInvoices.Click
        Dim bAnyInvoices As Boolean = False
        Dim strWorkFLowLevel As String = ""
        Dim frm As New frmSelectWorkFlowLevel
        Dim dtePostDate As Date = Today

        Dim dlg As New SharedObjects.frmSelectDate("Please select the Invoice/Posting Date")

        Dim nNumberOfInvoicesGenerate As Integer = 0

        ' Declining either dialog ends the handler before any row is touched.
        If frm.ShowDialog = DialogResult.OK Then
            strWorkFLowLevel = frm.cboWorkflowLevels.SelectedItem.ToString()

            If dlg.ShowDialog = DialogResult.OK Then
                dtePostDate = dlg.SelectedDate

                Dim strReturnMessage As String = ""
                For Each dr As DataGridViewRow In dgMain.AllRows
                    ' Only ticked rows are processed; the chosen level and date apply to every one
                    ' of them.
                    If xNullFunctions.bNull(dgMain.GetCellValue(dr, colCheck.Index), 0, True) Then
                        Dim invRecurring As Invoice = dr.Tag
                        Dim WorkFlowLevel As String = strWorkFLowLevel
                        ' Starts from the invoice's own setting; a Yes below overrides it for this
                        ' run only.
                        Dim bUsePrevAmt As Boolean = invRecurring.UsePrevAmounts

                        If Not invRecurring.UsePrevAmounts Then
                            Dim res = MsgBox("This memorized invoice has been set to not automatically use the previous amount for online payments. Do you wish to use the previous amount " & FormatCurrency(invRecurring.Amount) & " this time?", MsgBoxStyle.YesNoCancel)
                            If res = MsgBoxResult.Yes Then
                                bUsePrevAmt = True
                            ElseIf res <> MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If

                        If Not GenerateThisInvoice(invRecurring, WorkFlowLevel, dtePostDate, bUsePrevAmt, strReturnMessage) Then
                            ' A failure is reported and the loop goes on to the next checked row.
                            MsgBox("There was an error generating an invoice: " & strReturnMessage, MsgBoxStyle.Exclamation, gBrandName)
                        Else
                            nNumberOfInvoicesGenerate += 1
                        End If

                        ' Set for every attempted row, even failed ones, so the list reloads when
                        ' all attempts fail.
                        bAnyInvoices = True
                    End If
                Next

                If bAnyInvoices Then
                    LoadRecurringInvoices()
                    If nNumberOfInvoicesGenerate > 0 Then
                        ' One success gives "This invoice has been generated."; three give "These
                        ' invoices have…".
                        MsgBox(IIf(nNumberOfInvoicesGenerate = 1, "This invoice has", "These invoices have") & " been generated.", MsgBoxStyle.Information, "Generate Invoices Complete")
                    End If
                End If
            End If
        End If
    End Sub
End Class
