' Approves checked invoices and manages the invoice grid's display for an invoice viewer control.
' The approve handler walks every checked grid row, uses GenAlert to raise a stage alert and a
' ready-to-pay alert, then runs an approval stored procedure and tallies the successes. RowColors
' highlights held rows, GetColumnIndex maps a secondary-sort setting to a grid column, and the
' menu handlers toggle the balance column or reload the grid. All of these read the DataRow kept
' in each grid row's Tag.
Imports ControlsLib
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports SharedObjects.Globals

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Variables, Methods, & Functions"

#Region "Alert Generating Subs"

    ''' <summary>
    ''' The approval stage comes from GetComboBoxSelectedIndex: 15, 16 and 17 are the stages handled
    ''' here, and the same index is passed as the procedure's first argument.
    ''' </summary>
    Private Sub bbApprove_Click(sender As Object, e As EventArgs) Handles bbApprove.ItemClick
        Try
            Dim iCounter As Integer = 0
            Dim ErMsg As String = ""
            Dim strQuery As String = ""
            Dim Row As DJDataGridViewRow
            Dim DR As DataRow
            Dim Comment As String
            Dim bBoardApproval As Boolean

            For Each Row In dgMain.AllRows
                GCwrap.Collect()
                ' DoEvents lets the window keep repainting and handling input while a long list of
                ' rows is processed.
                Application.DoEvents()
                ' Only rows whose check column is ticked are approved; Row.Tag holds the DataRow
                ' that supplies the invoice fields.
                If dgMain.GetCellValue(Row, colCheck.Index) Then
                    DR = Row.Tag
                    ' The count includes only rows whose database approval call below succeeds.
                    Comment = ""
                    ' The flag is reset for each row so one row's result never carries into the
                    ' next.
                    bBoardApproval = False

                    If GetComboBoxSelectedIndex() = 15 Then 'AP Approval
                        ' Example: with BoardApproval 0 and MgrApproval 0 the flag becomes True;
                        ' if either is non-zero it stays False.
                        If xNullFunctions.iNull(DR("BoardApproval"), 0, True) = 0 And xNullFunctions.iNull(DR("MgrApproval"), 0, True) = 0 Then
                            bBoardApproval = True
                        End If
                        Comment = "An invoice for " & xNullFunctions.sNull(DR("PayeeName"), 0, True) & " in the amount of " & Functions.FormatCurrency(xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " has been AP approved."
                        If Not GenAlert(xNullFunctions.iNull(DR("InvoiceID"), 0, True), AlertEventTypes.Invoice_AP_Approval_Requested, Comment, xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), xNullFunctions.iNull(DR("PayeeID"), 0, True), xNullFunctions.iNull(DR("ClientID"), 0, True), ErMsg) Then
                            ' A failed stage alert only shows its message; the row still goes on
                            ' to the ready-to-pay alert and the database call.
                            MsgBox(ErMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If

                    ElseIf GetComboBoxSelectedIndex() = 16 Then 'Mgr Approval
                        If xNullFunctions.iNull(DR("BoardApproval"), 0, True) = 0 Then
                            bBoardApproval = True
                        End If
                        Comment = "An invoice for " & xNullFunctions.sNull(DR("PayeeName"), 0, True) & " in the amount of " & Functions.FormatCurrency(xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " has been manager approved."
                        If Not GenAlert(xNullFunctions.iNull(DR("InvoiceID"), 0, True), AlertEventTypes.Invoice_Manager_Approval_Requested, Comment, xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), xNullFunctions.iNull(DR("PayeeID"), 0, True), xNullFunctions.iNull(DR("ClientID"), 0, True), ErMsg) Then
                            MsgBox(ErMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If

                    ElseIf GetComboBoxSelectedIndex() = 17 Then 'Board Approval

                        ' At index 17 the flag is set with no check of the row's fields.
                        bBoardApproval = True
                        Comment = "An invoice for " & xNullFunctions.sNull(DR("PayeeName"), 0, True) & " in the amount of " & Functions.FormatCurrency(xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " has been board approved."
                        If Not GenAlert(xNullFunctions.iNull(DR("InvoiceID"), 0, True), AlertEventTypes.Invoice_Board_Approval_Requested, Comment, xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), xNullFunctions.iNull(DR("PayeeID"), 0, True), xNullFunctions.iNull(DR("ClientID"), 0, True), ErMsg) Then
                            MsgBox(ErMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    End If

                    ' The ready-to-pay alert is raised for every checked row, even when the
                    ' selected index is none of 15, 16 or 17.
                    Comment = "An invoice for " & xNullFunctions.sNull(DR("PayeeName"), 0, True) & " in the amount of " & Functions.FormatCurrency(xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & " has been marked as ready to pay."
                    If Not GenAlert(xNullFunctions.iNull(DR("InvoiceID"), 0, True), AlertEventTypes.Invoice_Ready_to_Pay, Comment, xNullFunctions.decNull(DR("Amount"), 0, True, Nothing), xNullFunctions.iNull(DR("PayeeID"), 0, True), xNullFunctions.iNull(DR("ClientID"), 0, True), ErMsg) Then
                        MsgBox(ErMsg, MsgBoxStyle.Exclamation, gBrandName)
                        ' Exit Try leaves the whole handler, so later rows are skipped, the grid
                        ' is not reloaded and no summary is shown.
                        Exit Try
                    End If

                    ' Both procedures get the same six arguments in the same order; only the
                    ' procedure name depends on UseNewAPProcess.
                    If Globals.DT.UseNewAPProcess Then
                        ' Arguments are the stage index, invoice ID, client ID, today's date, the
                        ' board-approval flag and the current user's RefID.
                        strQuery = "EXEC AP_ApproveInvoiceFromViewer " & xNullFunctions.iNull(GetComboBoxSelectedIndex(), 1, True) & ", " &
                        xNullFunctions.iNull(DR("InvoiceID"), 1, True) & ", " &
                        xNullFunctions.iNull(DR("ClientID"), 1, True) & ", " &
                        xNullFunctions.dNull(Today, 1, True) & ", " &
                        xNullFunctions.bNull(bBoardApproval, 1, True) & ", " &
                        xNullFunctions.iNull(gUsr.RefID, 1, True)
                        If Not Globals.DT.ExecuteSQL(strQuery, ErMsg, Nothing) Then
                            MsgBox(ErMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Else
                            iCounter = iCounter + 1
                        End If
                    Else
                        strQuery = "EXEC ApproveInvoice " & xNullFunctions.iNull(GetComboBoxSelectedIndex(), 1, True) & ", " &
                        xNullFunctions.iNull(DR("InvoiceID"), 1, True) & ", " &
                        xNullFunctions.iNull(DR("ClientID"), 1, True) & ", " &
                        xNullFunctions.dNull(Today, 1, True) & ", " &
                        xNullFunctions.bNull(bBoardApproval, 1, True) & ", " &
                        xNullFunctions.iNull(gUsr.RefID, 1, True)

                        If Not Globals.DT.ExecuteSQL(strQuery, ErMsg, Nothing) Then
                            MsgBox(ErMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Else
                            iCounter = iCounter + 1
                        End If
                    End If
                End If
            Next
            ' The grid is reloaded once, after all rows, so the approved rows show their new
            ' state.
            LoadInvoices(False, 0)
            ' Example: a count of 1 gives "1 invoice was approved." and 3 gives "3 invoices were
            ' approved."
            MsgBox(iCounter & " invoice" & IIf(iCounter = 1, " was", "s were") & " approved.", vbInformation, "Approval Complete")
        Catch ex As Exception
            ' An exception stops the loop at the current row and skips the reload and the summary.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an alert from the invoice values and hands it to the global alert engine. Any
    ''' exception is turned into False with its message in erMsg, so callers only need to check the
    ''' return value.
    ''' </summary>
    Private Function GenAlert(ByVal iSourceID As Integer, eType As Enums.AlertEventTypes, sText As String, iAmount As Integer, iPayeeID As Integer, iClientID As Integer, ByRef erMsg As String) As Boolean
        Try

            ' Generate the alert
            Dim newAlert As New Alerts.Alert

            With newAlert
                .AlertDate = DateTime.Now
                .AlertEventType = eType
                .SourceID = iSourceID
                ' The amount parameter is an Integer, so a decimal amount from bbApprove_Click is
                ' rounded on the way in, e.g. 1250.50 becomes 1250 and 1250.51 becomes 1251.
                .Amount = iAmount
                .AlertText = sText
                .ClientID = iClientID
                ' The payee and client IDs are also attached as named parameters that travel with
                ' the alert.
                .AlertParameters.Add(New Alerts.AlertExecuteParameter("PayeeID", iPayeeID))
                .AlertParameters.Add(New Alerts.AlertExecuteParameter("ClientID", iClientID))
                ' ProcessAlert runs inside the Try, so its failures are reported through erMsg as
                ' well.
                Globals.AlertEngine.ProcessAlert(newAlert, False)
            End With

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Cell Formatting Subs"
    Private Sub RowColors()
        Dim DR As DataRow
        Dim Row As DataGridViewRow

        ' Custom drawing is switched on before any colours are set so that the SetCustomColor
        ' calls take effect.
        dgMain.CustomDraw = True


        For Each Row In dgMain.AllRows
            DR = Row.Tag
            ' Only rows flagged InsurancePaymentHold are coloured; other rows keep whatever colour
            ' they already had.
            If xNullFunctions.bNull(DR("InsurancePaymentHold"), 0, True) Then
                dgMain.SetCustomColor(Row, Color.LightSalmon)
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Returns -1 for no secondary sort, otherwise the index of the matching column.
    ''' </summary>
    Private Function GetColumnIndex(ss As InvoiceViewerConfig.InvSecondarySorts) As Integer
        ' An enum value not listed falls out of the Select and returns 0, the Integer default.
        Select Case ss
            Case InvoiceViewerConfig.InvSecondarySorts.None : Return -1
            Case InvoiceViewerConfig.InvSecondarySorts.Payee : Return colPayee.Index
            Case InvoiceViewerConfig.InvSecondarySorts.InvoiceNumber : Return colInvoiceNum.Index
            Case InvoiceViewerConfig.InvSecondarySorts.InvoiceDate : Return colInvoiceDate.Index
            Case InvoiceViewerConfig.InvSecondarySorts.DueDate : Return colDueDate.Index
            Case InvoiceViewerConfig.InvSecondarySorts.PostingDate : Return colPostedDate.Index
            Case InvoiceViewerConfig.InvSecondarySorts.Status : Return colStatus.Index
            Case InvoiceViewerConfig.InvSecondarySorts.Amount : Return colAmount.Index
        End Select
    End Function

#End Region

#Region "Events"

#Region "Menu Events"


    Private Sub bbShowBalances_Click(sender As Object, e As EventArgs) Handles bbShowBalances.ItemClick


        ' The button toggles: when down, the balance column is shown and the invoices are reloaded
        ' before GetBankBalances runs.
        If bbShowBalances.Down Then
            dgMain.SetColumnVisible(colBankBalance.Index, True)
            LoadInvoices(False, 0)
            GetBankBalances(0)
        Else
            ' When released, the column is hidden and the selection cleared without reloading.
            dgMain.SetColumnVisible(colBankBalance.Index, False)
            dgMain.ClearSelection()
        End If


    End Sub


    Private Sub bbRefresh_Click(sender As Object, e As EventArgs) Handles bbRefresh.ItemClick


        Dim mainView As GridView = CType(dgMain.MainView, GridView)
        ' The active filter is captured before the reload and written back after it, so the user's
        ' filter still applies to the refreshed rows.
        Dim filterString As String = mainView.ActiveFilterString

        LoadInvoices(True, 0)
        mainView.ActiveFilterString = filterString

    End Sub

#End Region

#End Region

End Class
