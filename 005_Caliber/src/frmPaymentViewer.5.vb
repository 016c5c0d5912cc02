' Loads accounts-payable payments on a background worker and fills the payment grid with them. The
' DoWork handler calls LoadPayments on the worker thread and stores the returned DataSet in the
' shared mDtPayments field. LoadPayments builds its query from the account and client selections,
' the date fields and the voids checkbox. RunWorkerCompleted then reads that field, rebuilds the
' grid rows and updates the record count. Each method wraps its body in MethodTimeLogger enter,
' fault and elapsed-time logging, and rethrows any exception.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports SharedObjects
Imports AlmeVo
Imports LoggingService
Partial Class frmPaymentViewer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Delegates"
#End Region

#Region "Load Form Items"

    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Payment Viewer", New Object() {sender, e}, True)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try

            ' The result reaches the completed handler only through this field, which is Nothing
            ' when the current selections do not allow a query.
            mDtPayments = LoadPayments()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' Rethrowing lets the BackgroundWorker place the exception in e.Error, which the
            ' completed handler reports to the user.
            Throw
        Finally
            st.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Payment Viewer", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try

            Dim c As Integer
            c = 0
            ' On a worker error the field is cleared, so the grid ends up empty and the label
            ' reads "0 records".
            If e.Error IsNot Nothing Then
                mDtPayments = Nothing
                XtraMessageBox.Show(Me, e.Error.Message)
            End If
            ' The grid is hidden while its rows are cleared and re-added, and is shown again once
            ' the count is set.
            dgMain.Visible = False
            dgMain.Rows.Clear()
            If mDtPayments IsNot Nothing Then
                ' These columns are shown while rows are added, and the all-accounts and
                ' all-clients checkboxes then decide which stay visible.
                colClient.Visible = True
                colAccount.Visible = True
                colVoided.Visible = True

                For Each r As DataRow In mDtPayments.Tables("Payments").Rows

                    ' Each row carries a Payment object in its Tag, built from the data row, the
                    ' connection settings and the current user's RefID.
                    Dim p As New APClasses.Payment(r, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                    Dim dR As New DataGridViewRow
                    dR.Tag = p
                    ' Cell values must follow the grid's column order: date, client, account,
                    ' check number, payee, formatted amount, voided, reconciled. Null fields are
                    ' replaced through the xNullFunctions helpers.
                    dR.CreateCells(Me.dgMain, xNullFunctions.dNull(r("PaymentDate"), 0, True).ToShortDateString, _
                                                                    xNullFunctions.sNull(r("ClientName"), 0, True), _
                                                                    xNullFunctions.sNull(r.Item("AccountName"), 0, True), _
                                                                    xNullFunctions.iNull64(r("CheckNumber"), 0, True, Nothing), _
                                                                    xNullFunctions.sNull(r("PayeeName"), 0, True), _
                                                                    Functions.FormatCurrency(xNullFunctions.decNull(r("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), _
                                                                    xNullFunctions.bNull(r("Voided"), 0, True), _
                                                                    xNullFunctions.bNull(r("Reconciled"), 0, True))

                    Me.dgMain.Rows.Add(dR)

                    ' Only rows that are visible after being added are counted.
                    If dR.Visible Then
                        c += 1
                    End If
                Next

                colAccount.Visible = chkAAll.Checked
                colClient.Visible = chkCAll.Checked
            Else
                colAccount.Visible = False
                colClient.Visible = False

            End If
            ' For example, a count of 1 gives "1 record" and a count of 3 gives "3 records".
            Me.lblRecordCount.Text = c & " record" & IIf(c = 1, "", "s")

            Me.dgMain.Visible = True
            ' The status form, if one is open, is closed once the grid is ready.
            If fStatus IsNot Nothing Then fStatus.Close()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Sub

#End Region

    Private Function LoadPayments() As DataSet
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Payment Viewer", True)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try

            ' A query runs only when an account is selected, or all clients are checked, or all
            ' accounts are checked with a client selected. Otherwise the method returns Nothing.
            If Me.cboAccounts.SelectedItem IsNot Nothing _
                    Or Me.chkCAll.Checked _
                    Or (Me.chkAAll.Checked And Me.cboClients.SelectedItem IsNot Nothing) Then

                Dim ds As New DataSet
                Dim msg As String = ""
                Dim clientid As Integer = 0
                Dim accountid As Integer = 0

                Dim sql As String = ""

                ' The client ID stays 0 unless all accounts are checked, all clients are not, and
                ' a client is selected.
                If Not Me.chkCAll.Checked And Me.chkAAll.Checked And Me.cboClients.SelectedItem IsNot Nothing Then
                    clientid = CType(Me.cboClients.SelectedItem, Common_Objects.Client).ClientID
                End If

                ' The account ID stays 0 when no account is selected.
                If Me.cboAccounts.SelectedItem IsNot Nothing Then
                    accountid = CType(Me.cboAccounts.SelectedItem, Common_Objects.Account).AccountID
                End If

                ' Values are joined into the statement text in the procedure's parameter order.
                ' That order is account, all-dates flag, start, end, all-clients flag, client,
                ' all-accounts flag, show voids, user, and reordering these would shift the
                ' arguments.
                sql = "EXEC LoadAllPaymentsAP " & AlmeVo.xNullFunctions.iNull(accountid, 1, True) & _
                                                            ", " & xNullFunctions.bNull(dt_All, 1, True) & _
                                                            ", " & xNullFunctions.dNull(dt_Start, 1, True) & _
                                                            ", " & xNullFunctions.dNull(dt_End, 1, True) & _
                                                            ", " & xNullFunctions.bNull(Me.chkCAll.Checked, 1, True) & _
                                                            ", " & xNullFunctions.iNull(clientid, 1, True) & _
                                                            ", " & xNullFunctions.bNull(Me.chkAAll.Checked, 1, True) & _
                                                            ", " & xNullFunctions.bNull(Me.chkShowVoids.Checked, 1, True) & _
                                                            ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)

                ' A failed fill raises its message so the worker finishes with the error.
                If Not DT.SelectFill(sql, "Payments", ds, msg) Then Throw New Exception(msg)
                Return ds

            End If

            ' The completed handler treats Nothing as "no data" and hides the client and account
            ' columns.
            Return Nothing

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "AP.Payment Viewer")
        End Try
    End Function

End Class
