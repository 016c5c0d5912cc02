' Shows the payments recorded against one invoice in a grid, reading them with a stored procedure
' and keeping each row's Payment object in its Tag. Each constructor builds a user and a
' data-access object, either from explicit connection details or from an invoice entry's
' connection. Load fills the grid. Viewing a row opens a payment dialog and then rebuilds the
' grid. After the dialog closes, the caller reads NeedToSaveInvoice and NeedToReloadLineItems to
' decide on follow-up work.
Imports APApplicationLayer
Imports AlmeVo

Public Class frmPaymentHistory

    Private curInvoice As APClasses.Invoice
    ''' <summary>
    ''' Only the first activation clears the grid selection, so the form opens with nothing selected
    ''' and later activations keep the user's selection.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private bNeedToSaveInvoice As Boolean = False
    Private bNeedToReloadLineItems As Boolean = False
    Private DT As CaliberData.Data = Nothing
    Private gUsr As SharedObjects.Usr = Nothing
    Private _PaymentGuid As Guid = Guid.Empty
    ''' <summary>
    ''' Only the second constructor sets this, and btnView_Click picks the frmViewPayment overload
    ''' by whether it is Nothing.
    ''' </summary>
    Private _invoiceEntry As APInvoiceEntry
    Public ReadOnly Property NeedToSaveInvoice As Boolean
        Get
            Return bNeedToSaveInvoice
        End Get
    End Property

    Public ReadOnly Property NeedToReloadLineItems As Boolean
        Get
            Return bNeedToReloadLineItems
        End Get
    End Property

    Public Sub New(ByRef inv As APClasses.Invoice, sConnectionString As String, sWSURL As String, iUserID As Integer, sUsername As String, sPassword As String, eType As AlmeVo.Enums.ConnectionTypes, gFormGuid As Guid)

        Call InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        gUsr = New SharedObjects.Usr(iUserID, 0, sUsername, sPassword)

        DT = New CaliberData.Data(sConnectionString, sWSURL, eType)

        curInvoice = inv
        _PaymentGuid = gFormGuid

    End Sub
    Public Sub New(ByRef oInvoice As APClasses.Invoice, oInvoiceEntry As APInvoiceEntry, gGuid As Guid)

        Call InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        gUsr = New SharedObjects.Usr(oInvoiceEntry.APConn.UserID, 0, oInvoiceEntry.APConn.Username, oInvoiceEntry.APConn.Password)

        DT = New CaliberData.Data(oInvoiceEntry.APConn.ConnectionString, oInvoiceEntry.APConn.WebServiceUrl, oInvoiceEntry.APConn.ConnectionType)

        curInvoice = oInvoice
        _PaymentGuid = gGuid
        _invoiceEntry = oInvoiceEntry

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch on each call, clearing the rows and hiding lblCD, which a
    ''' client-less row turns back on. When curInvoice is Nothing, the grid stays empty.
    ''' </summary>
    Private Sub LoadPayments()

        'Clear the current payment list
        dgMain.Rows.Clear()
        lblCD.Visible = False

        Dim sSQL As String = ""

        If curInvoice IsNot Nothing Then

            Dim ds As New DataSet
            Dim serror As String = ""

            'Load the Payments. Vendor Payments will Load in Grid and Payments need to have the following information
            'Vendor info, PayCode info, Payment Date, Total Amount of Payment dropped down in the Grid. 
            sSQL = "EXEC LoadPaymentsAP " & xNullFunctions.iNull(curInvoice.InvoiceID, 1, True)

            ' The result goes into table "P", which the loop below reads.
            DT.SelectFill(sSQL, "P", ds, serror)

            For Each dr As DataRow In ds.Tables("P").Rows
                Dim ADGVR As New DataGridViewRow

                Dim PT As New APClasses.Payment(dr, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                ADGVR.Tag = PT

                'Show Voided and Non Printed Checks
                ADGVR.Visible = chkShowVoids.Checked Or Not PT.Voided

                ' Voided rows get a yellow background and strikeout text. Non-voided rows that are
                ' not printed turn green, and printed ones keep the default style.
                If PT.Voided Then
                    ADGVR.DefaultCellStyle.BackColor = Color.FromArgb(251, 248, 139)
                    ADGVR.DefaultCellStyle.Font = New Font(dgMain.DefaultCellStyle.Font, FontStyle.Strikeout)
                Else
                    If Not PT.Printed Then ADGVR.DefaultCellStyle.BackColor = Color.DarkSeaGreen
                End If

                Dim sCheckNumber As String = ""

                ' A CheckNumberSeries of -2 shows "On-Line" instead of a number. Otherwise a
                ' missing check number shows as 0.
                If xNullFunctions.iNull(dr("CheckNumberSeries"), 0, True) = -2 Then
                    sCheckNumber = "On-Line"
                Else
                    sCheckNumber = xNullFunctions.iNull64(dr("CheckNumber"), 0, True, Nothing).ToString
                End If

                ' The values must follow the grid's column order: date, check number, memo,
                ' amount. The amount is formatted as currency with a leading digit, so 0.5 shows
                ' as "$0.50" under a US culture.
                ADGVR.CreateCells(dgMain, CDate(xNullFunctions.dNull(dr("PaymentDate"), 0, True)).ToShortDateString, sCheckNumber, xNullFunctions.sNull(dr("Memo"), 0, True), FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), -1))
                ' A ClientID of -1 marks a payment with no client. Such rows are drawn in dark
                ' red, even when selected, and the lblCD label is shown.
                If PT.ClientID = -1 Then
                    ADGVR.DefaultCellStyle.ForeColor = Color.DarkRed
                    ADGVR.DefaultCellStyle.SelectionBackColor = Color.DarkRed
                    lblCD.Visible = True
                End If
                dgMain.Rows.Add(ADGVR)

            Next


        End If

    End Sub

    Private Sub frmPaymentHistory_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If bIsFirst = True Then
            dgMain.ClearSelection()
            bIsFirst = False
        End If
    End Sub

    Private Sub frmPaymentHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        colAmount.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        LoadPayments()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Closing returns Cancel, but the caller can still read both flag properties.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click

        If dgMain.SelectedRows.Count > 0 Then

            ' The Tag holds the Payment that LoadPayments attached, and only the first selected
            ' row is used.
            Dim oPayment As APClasses.Payment = dgMain.SelectedRows(0).Tag
            'Load the Central Disbursing View Payment Form for payments that have no client.
            If oPayment.ClientID = -1 Then
                bNeedToSaveInvoice = False
                Dim f As New frmCDViewPayment(DT, gUsr)
                bNeedToSaveInvoice = False
                f.Payment = dgMain.SelectedRows(0).Tag
                f.LoadPayment(oPayment.PaymentID)
                If f.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    'Do Nothing 
                End If
                f.Dispose()
            Else

                Dim f As frmViewPayment

                ' The invoice entry is passed on when this form was built from one.
                If _invoiceEntry IsNot Nothing Then
                    f = New frmViewPayment(DT, gUsr, _invoiceEntry)
                Else
                    f = New frmViewPayment(DT, gUsr)
                End If
                bNeedToSaveInvoice = False
                f.Invoice = curInvoice
                f.Payment = dgMain.SelectedRows(0).Tag
                f.LoadPayment(oPayment.PaymentID)
                ' The reload flag is written only when the dialog returns OK. Once a void sets it,
                ' it stays True.
                If f.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' bNeedToSaveInvoice is reset to False before each view, so it reflects only
                    ' the most recently viewed payment.
                    bNeedToSaveInvoice = f.NeedToSaveInvoice
                    bNeedToReloadLineItems = bNeedToReloadLineItems Or f.PaymentVoided
                End If
                f.Dispose()

            End If
            ' The grid is rebuilt after either dialog so that changes such as a void show up.
            ' Rows.Clear also drops the selection, which disables View until a new row is picked.
            LoadPayments()
            dgMain.Refresh()
        End If

    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' Double-click reuses the View button's logic, including its check for a selected row.
        btnView.PerformClick()
    End Sub

    Private Sub dgMain_MouseClick(sender As Object, e As MouseEventArgs) Handles dgMain.MouseClick
        ' Clicking an empty area of the grid clears the selection, and SelectionChanged then
        ' disables View.
        If dgMain.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.None Then
            dgMain.ClearSelection()
        End If
    End Sub

    Private Sub dgMain_Paint(sender As Object, e As PaintEventArgs) Handles dgMain.Paint

        Dim ShowEmptyText As Boolean = False

        ' With voids shown, every row is visible, so the row count is enough. Otherwise the loop
        ' looks for any visible row. For example, two voided rows with the box unchecked leave
        ' none visible, so the message is drawn.
        If chkShowVoids.Checked Then
            ShowEmptyText = dgMain.Rows.Count > 0
        Else
            For Each r As DataGridViewRow In dgMain.Rows
                If r.Visible Then
                    ShowEmptyText = True
                    Exit For
                End If
            Next
        End If

        If Not ShowEmptyText Then
            Using fnt As New Font("Tahoma", 10, FontStyle.Regular)
                e.Graphics.DrawString("No Payments Have Been Made On This Invoice", _
                                      fnt, _
                                      Brushes.Blue, 6, 26)
            End Using
        End If

    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        ' View is enabled only while a row is selected.
        btnView.Enabled = dgMain.SelectedRows.Count > 0
    End Sub

    Private Sub chkShowVoids_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowVoids.CheckedChanged
        For Each r As DataGridViewRow In dgMain.Rows
            ' Only visibility changes here, using the same rule as LoadPayments, so no data is
            ' reloaded.
            r.Visible = chkShowVoids.Checked Or Not CType(r.Tag, APClasses.Payment).Voided
        Next
    End Sub

End Class
