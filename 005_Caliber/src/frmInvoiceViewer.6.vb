' Manages an invoice list grid: it paints a placeholder message when the grid is empty, and it
' reacts to the status filter by reloading invoices and enabling toolbar buttons. Button states
' depend on the filter index, on whether any row is checked and on the user's role properties. New
' and View open invoice entry screens, and a hidden key chord on View first runs a diagnostic pass
' over paid invoices that are not GL posted. State such as curIVC, mAtHome, mExcludeAutoLoad,
' _invoiceEntry and fInv is shared with the rest of the partial class.
Option Explicit On


Imports System.Windows.Forms
Imports System.Data.OleDb

Imports ControlsLib.DGExtensions
Imports ControlsLib
Imports APApplicationLayer
Imports ZalnoTia
Imports Serilog
Imports ApprovalHandler
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Members"

#End Region

#Region "Properties"
#End Region

#Region "Form Events"


    ''' <summary>
    ''' The message is drawn only when the grid has no rows, and its text comes from the status
    ''' filter and the auto-load flags; for example, filter "AllUnpaid" with curIVC.TurnOfAutoLoad
    ''' True gives "AUTO-LOADING DISABLED: There are no unpaid invoices."
    ''' </summary>
    Private Sub dgMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgMain.Paint
        Try
            If dgMain.AllRows.Count = 0 Then
                Dim fnt As Font = New System.Drawing.Font("Tahoma", 11, FontStyle.Regular)
                Dim p As System.Drawing.SolidBrush
                p = New System.Drawing.SolidBrush(Me.ForeColor)
                Dim s As String
                Dim st As String
                st = GetStatusString(CType(Me.GetComboBoxSelectedIndex(), AlmeVo.Enums.InvoiceStatuses))
                Dim IsAutoLoading As Boolean = True
                ' IsAutoLoading starts True, so when curIVC is Nothing the grid is treated as
                ' auto-loading.
                If curIVC IsNot Nothing Then
                    If curIVC.TurnOfAutoLoad Then
                        IsAutoLoading = False
                    End If
                End If
                s = ""
                ' At the home dashboard with auto-load excluded, this text replaces every
                ' status-based text.
                If mAtHome And mExcludeAutoLoad Then
                    s = "AUTO-LOADING DISABLED AT HOME DASHBOARD."
                Else
                    If st = "All" Or st = "" Then
                        s = IIf(IsAutoLoading = False, "AUTO-LOADING DISABLED: ", "") & "There are no invoices."
                    ElseIf st = "AllUnpaid" Then
                        s = IIf(IsAutoLoading = False, "AUTO-LOADING DISABLED: ", "") & "There are no unpaid invoices."
                    Else
                        s = IIf(IsAutoLoading = False, "AUTO-LOADING DISABLED: ", "") & "There are no invoices that are '" & st & "'."
                    End If
                End If

                ' The text is painted at offset (4, 23) in the control's ForeColor.
                e.Graphics.DrawString(s, fnt, p, 4, 23)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Handles EditValueChanged despite the name. The order matters: the balance column is set
    ''' first, then invoices reload, then the check column is shown or hidden, and finally the
    ''' buttons are enabled from the reloaded rows.
    ''' </summary>
    Private Sub bbcboFilters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbcboFilters.EditValueChanged
        Dim HasCheckedInvoices As Boolean
        Dim R As ControlsLib.DJDataGridViewRow
        HasCheckedInvoices = False

        ' The bank balance column is only offered for index 9; on any other filter the toggle is
        ' released so the column stays hidden when 9 is chosen again.
        If GetComboBoxSelectedIndex() = 9 Then 'UNPAID
            Me.bbShowBalances.Enabled = True
            colBankBalance.Visible = Me.bbShowBalances.Down
        Else
            Me.bbShowBalances.Enabled = False
            colBankBalance.Visible = False
            Me.bbShowBalances.Down = False
            dgMain.SetColumnVisible(colBankBalance.Index, False)
        End If

        Me.LoadInvoices(False, 0)

        ' The check column is visible for indices 0, 9, 12, 15, 16, 17 and 18, and Check All and
        ' Uncheck All follow it.
        Me.colCheck.Visible = Me.GetComboBoxSelectedIndex() = 0 Or Me.GetComboBoxSelectedIndex() = 9 Or Me.GetComboBoxSelectedIndex() = 18 Or Me.GetComboBoxSelectedIndex() = 15 Or Me.GetComboBoxSelectedIndex() = 16 Or Me.GetComboBoxSelectedIndex() = 17 Or Me.GetComboBoxSelectedIndex() = 12

        bbCheckAll.Enabled = Me.colCheck.Visible
        bbUncheckAll.Enabled = Me.colCheck.Visible

        For Each R In dgMain.AllRows
            ' Cell 0 is read as the check flag, with null read as 0 (False), and the scan stops at
            ' the first checked row.
            If xNullFunctions.bNull(dgMain.GetCellValue(R, 0), 0) Then
                HasCheckedInvoices = True
                Exit For
            End If
        Next

        bbPayInvoices.Enabled = Me.dgMain.AllRows.Count > 0 And (HasCheckedInvoices Or Me.GetComboBoxSelectedIndex() = 9)

        bbPayInvoices.Enabled = False

        ' Pay is enabled only when a row is checked, the filter is 9 or 12 and the user has the
        ' "Pay Invoices" role property.
        If HasCheckedInvoices Then
            If (Me.GetComboBoxSelectedIndex() = 9 Or Me.GetComboBoxSelectedIndex() = 12) And gUsr.CheckRoleProperty("Pay Invoices") Then
                bbPayInvoices.Enabled = True
            End If
        End If

        bbApprove.Enabled = False

        ' Indices 15, 17 and 16 are each paired with one approval role property, and any one match
        ' enables Approve.
        If Me.dgMain.AllRows.Count > 0 Then
            If HasCheckedInvoices Then
                If Me.GetComboBoxSelectedIndex() = 15 And gUsr.CheckRoleProperty("Approve Invoices as AP") Then
                    bbApprove.Enabled = True
                End If
                If Me.GetComboBoxSelectedIndex() = 17 And gUsr.CheckRoleProperty("Approve Invoices as Board Member") Then
                    bbApprove.Enabled = True
                End If
                If Me.GetComboBoxSelectedIndex() = 16 And gUsr.CheckRoleProperty("Approve Invoices as Manager") Then
                    bbApprove.Enabled = True
                End If
            End If
        End If

        tsbPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

        dgMain.Refresh()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler; it just raises
    ''' ToolboxClosed.
    ''' </summary>
    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        RaiseEvent ToolboxClosed()
    End Sub

    ''' <summary>
    ''' The button is disabled under a wait cursor, and Finally restores both, including after Exit
    ''' Try when the date dialog is cancelled.
    ''' </summary>
    Private Sub bbView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbView.ItemClick
        Try
            Dim uiSIV As Boolean = False

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Application.DoEvents()
            bbView.Enabled = False
            Dim UseBaseDate = False

            ' Only the exact Ctrl+Shift+Alt chord enters the diagnostic path, and it always sets
            ' UseBaseDate too, so the date-based procedure is the one run.
            If Control.ModifierKeys = (Keys.Control + Keys.Shift + Keys.Alt) Then uiSIV = True : UseBaseDate = True


            If uiSIV Then
                Dim DS As New DataSet

                Dim em As String = ""
                If UseBaseDate Then
                    ' The date picker defaults to one month before today.
                    Dim sd As New frmSelectDate(Date.Today.AddMonths(-1))
                    If sd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Try
                    Dim sqlParams As OleDbParameter() = New ArrayList From {
                    AlmeVo.BuildParam.BuildParam _
                    (OleDb.OleDbType.Date, sd.SelectedDate, "@BaseDate")}.ToArray(GetType(OleDbParameter))
                    Globals.DT.ExecuteSPFill("[DIAG_GetPaidInvoiceThatArentGLPostedByDate]", sqlParams, "INV", DS, em)
                Else
                    Globals.DT.SelectFill("EXEC [DIAG_GetPaidInvoiceThatArentGLPosted]", "INV", DS, em)
                End If


                Dim InvID As Integer
                Dim c As Integer = 0
                Dim DT As DataTable
                ' When the procedure returns two tables, the second one holds the rows.
                If DS.Tables.Count = 1 Then DT = DS.Tables(0)
                If DS.Tables.Count = 2 Then DT = DS.Tables(1)

                For Each DR As DataRow In DT.Rows

                    ' Each InvoiceID opens a modal entry form with RunTelleVanAutomatedFix set,
                    ' and c counts the forms shown, which is reported as the repaired total.
                    InvID = CInt(xNullFunctions.iNull(DR("InvoiceID")))

                    Dim InvEntry As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, InvID, gUsr, False, Nothing)
                    InvEntry.RunTelleVanAutomatedFix = True
                    InvEntry.ShowDialog()
                    c = c + 1
                Next

                MsgBox(c.ToString & " repaired")
                Dim str As New System.Collections.ArrayList

            End If

            Dim InvGuid As Guid = Guid.Empty

            ' Whether or not the diagnostic ran, OpenSelectedInvoice is called with Guid.Empty.
            OpenSelectedInvoice(InvGuid)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Application.DoEvents()
            bbView.Enabled = True
        End Try
    End Sub


    Private Sub bbNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbNew.ItemClick
        Try
            Dim LoadBlank As Boolean = False
            ' Only Ctrl pressed alone counts, and it resets the legacy form's size and location.
            If System.Windows.Forms.Control.ModifierKeys = Keys.Control Then LoadBlank = True
            ' UseNewAPProcess chooses between the modeless legacy form, kept in fInv, and a modal
            ' form built from _invoiceEntry that is disposed once it closes.
            If Not Globals.DT.UseNewAPProcess() Then
                fInv = New AP___Invoice_Entry.frmInvoiceEntry(0, 0, 0, gUsr, False, Nothing)

                If LoadBlank Then fInv.ResetSizeAndLoc()

                fInv.Show()
                fInv.BringToFront()


            Else
                ' new process:
                Dim entryForm As APForms.Forms.frmAPInvoiceEntry
                If _invoiceEntry IsNot Nothing Then
                    entryForm = New APForms.Forms.frmAPInvoiceEntry(_invoiceEntry)
                Else
                    ' This is caught below and shown as a message box instead of opening a form.
                    Throw New Exception("Cannot open invoice because the application is unavailable (null).")
                End If

                entryForm.ShowDialog()
                entryForm.Dispose()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub
#End Region

End Class
