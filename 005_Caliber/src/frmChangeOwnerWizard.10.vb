' Drives part of the change-of-owner wizard: it prints the review text as a report, lets the user
' re-describe transactions in the old and new accounting grids, proposes coupon dates, and
' controls reloading of account history. Descriptions are edited on the objects stored in each
' row's Tag, and the grid cell is updated to match. The bloading flag is shared by the history
' reload and the grid row handlers. While it is set, rows added by a reload are not counted as
' manual edits. The mbManuallyAddedRows flag decides whether the full-history checkbox may be
' re-enabled.
Imports BelteLin
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools
Imports System.Drawing.Printing
Imports System.Linq

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Holds two option flags, both False by default, in a type marked Serializable so the
    ''' runtime's serializers accept it.
    ''' </summary>
    <Serializable()>
    Private Class ChangeOfOwnerSettings
        Private mOutputCouponQueue As Boolean = False
        Private mShowAllTransactionHistory As Boolean = False

        Public Property OutputCouponQueue As Boolean
            Get
                Return mOutputCouponQueue
            End Get
            Set(value As Boolean)
                mOutputCouponQueue = value
            End Set
        End Property

        Public Property ShowAllTransactionHistory As Boolean
            Get
                Return mShowAllTransactionHistory
            End Get
            Set(value As Boolean)
                mShowAllTransactionHistory = value
            End Set
        End Property
    End Class

#Region "Private Variables"
#End Region

#Region "Controls"
#End Region

    Private Sub PictureBox1_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                             Handles PictureBox1.Click
        ' Builds a one-column grid with one row per line of the review text, then prints it
        ' through the grid report; any exception in building, running or showing the report is
        ' shown in a message box and not rethrown.
        Try
            'create log report
            Dim dgLog As New DataGridView
            dgLog.Columns.Add("colLog", " ")
            Dim i As Integer
            Dim dgRow As DataGridViewRow

            For i = 0 To txtReview.Lines.Length - 1
                dgRow = New DataGridViewRow()
                ' Each space becomes the HTML non-breaking-space entity, so indentation and runs
                ' of spaces are not collapsed where the text is rendered as HTML.
                dgRow.CreateCells(dgLog, New Object() {Me.txtReview.Lines(i).Replace(" ", "&nbsp;")})
                dgLog.Rows.Add(dgRow)
            Next

            'set up report
            Dim report As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), _
                                                                       dgLog, _
                                                                       "Change of Ownership Log", _
                                                                       "", oldUnitAccount.ClientID)
            'create report 
            Dim msg As String = ""
            report.RunReport(msg)

            'show the report viewer
            ReportGenUtility.ShowReportViewer(report, False)


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub frmChangeOwnerWizard_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

#Region "Accounting"

    ''' <summary>
    ''' Acts only on the first selected row and branches on the type of object in its Tag; any other
    ''' Tag type is ignored.
    ''' </summary>
    Private Sub EditEntryOldAccounting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditEntryOldAccounting.Click
        If dgOldTransactions.SelectedRows.Count > 0 Then
            If TypeOf dgOldTransactions.SelectedRows(0).Tag Is ARTransaction Then
                Dim curArTransaction As ARTransaction = CType(dgOldTransactions.SelectedRows(0).Tag, ARTransaction)
                Dim description As String = ""

                description = InputBox("Enter new description for transaction.", "Description", curArTransaction.Description)
                ' Cancel or a cleared box gives an empty string from InputBox, and an unchanged
                ' text also leaves the transaction untouched.
                If description <> "" And description <> curArTransaction.Description Then
                    curArTransaction.Description = description
                    ' This branch also flags the AR transaction's text as edited; the transfer
                    ' branch below only replaces the nested description.
                    curArTransaction.TextChanged = True
                    ' Column 2 shows the description, so the cell is refreshed to match the edited
                    ' object.
                    dgOldTransactions.SelectedRows(0).Cells(2).Value = curArTransaction.Description
                End If
            ElseIf TypeOf dgOldTransactions.SelectedRows(0).Tag Is TransferTransaction Then
                Dim curTransferTransaction As TransferTransaction = CType(dgOldTransactions.SelectedRows(0).Tag, TransferTransaction)
                Dim description As String = ""
                description = InputBox("Enter new description for transaction.", "Description", curTransferTransaction.ARTransaction.Description)

                If description <> "" And description <> curTransferTransaction.ARTransaction.Description Then
                    curTransferTransaction.ARTransaction.Description = description
                    dgOldTransactions.SelectedRows(0).Cells(2).Value = curTransferTransaction.ARTransaction.Description
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' The new-account grid only supports editing transfer rows; rows holding other Tag types do
    ''' nothing.
    ''' </summary>
    Private Sub EditEntryNewAccounting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditEntryNewAccounting.Click
        If dgNewTransactions.SelectedRows.Count > 0 Then
            If TypeOf dgNewTransactions.SelectedRows(0).Tag Is TransferTransaction Then
                Dim curTransferTransaction As TransferTransaction = CType(dgNewTransactions.SelectedRows(0).Tag, TransferTransaction)
                Dim description As String = ""
                description = InputBox("Enter new description for transaction.", "Description", curTransferTransaction.ARTransaction.Description)

                If description <> "" And description <> curTransferTransaction.ARTransaction.Description Then
                    curTransferTransaction.ARTransaction.Description = description
                    dgNewTransactions.SelectedRows(0).Cells(2).Value = curTransferTransaction.ARTransaction.Description
                End If
            End If
        End If
    End Sub



    ''' <summary>
    ''' Dates are proposed only when the box becomes checked; unchecking leaves the date pickers as
    ''' they are.
    ''' </summary>
    Private Sub chkQueueCoupons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQueueCoupons.CheckedChanged
        If chkQueueCoupons.Checked Then
            SetInitialCouponDates()
        End If
    End Sub
#Region "Coupon Processing"

    ''' <summary>
    ''' Runs only while the accounting panel is current. It reads the client's fiscal-year start
    ''' month, and if that month is after the current month the fiscal year began last year.
    ''' Example: today 15 March 2024 with start month 7 gives 1 July 2023 to 30 June 2024.
    ''' </summary>
    Private Sub SetInitialCouponDates()
        If curPanel Is pnlAccounting Then
            Dim msg As String = ""
            Dim iFYMonth As Integer
            Dim cid As Integer
            Dim sSQL As String = ""
            Dim dtStart As Date
            Dim dtEnd As Date

            cid = oldUnitAccount.ClientID
            sSQL = ""
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(cid, 1, True)
            ' If the lookup fails the message is shown and neither date picker is changed.
            If Not DT.SelectScalarInteger(sSQL, iFYMonth, msg) Then
                MsgBox(msg, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            Dim ToDatemonth As Integer = Date.Today.Month

            Dim dtCouponStart As Date
            Dim dtCouponEnd As Date
            Dim maxCounponMonths As Integer = 12
            Dim fyStartYear As Integer = Date.Today.Year
            If iFYMonth > Date.Today.Month Then
                fyStartYear -= 1
            End If

            dtStart = New Date(fyStartYear, iFYMonth, 1, 0, 0, 0)

            dtEnd = dtStart.AddYears(1).AddDays(-1)

            Dim oCoupPrint As New BelteLin.CouponPrinting
            Dim alTransactions As New ArrayList
            Dim iSuppressFromAcct As Integer = 0

            sSQL = "EXEC GetDefaultTransAccountIDForClient " & xNullFunctions.iNull(cid, 1, True)
            Call DT.SelectScalarInteger(sSQL, iSuppressFromAcct, msg)

            ' The coupon start is the first of the next month, unless today is the 1st. For
            ' example, 15 March gives 1 April, and 1 March stays 1 March. dtEnd remains the
            ' fiscal-year end.
            dtStart = New Date(Date.Today.Year, Date.Today.Month, 1)
            If dtStart < Date.Today Then
                dtStart = dtStart.AddMonths(1)
            End If

            dtpCouponStart.Value = dtStart

            ' The end picker receives whatever value is left in dtCouponEnd after this call.
            Call oCoupPrint.GetCouponsObjectsOrig(oldUnitAccount.ID, iSuppressFromAcct, dtStart, dtEnd, dtCouponStart, dtCouponEnd, alTransactions, True, msg)

            dtpCouponEnd.Value = dtCouponEnd

        End If


    End Sub

#End Region


#End Region

#Region "Account History"

    ''' <summary>
    ''' Clears the cached transactions so the reload below rebuilds them for the new setting. The
    ''' bloading flag prevents re-entry and keeps the reload's rows from counting as manual edits.
    ''' </summary>
    Private Sub chkLoadAllHistory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoadAllHistory.CheckedChanged
        bLoadAllHistory = chkLoadAllHistory.Checked
        curTAcctTransactions = Nothing

        mARTAcctTransactions = New ArrayList
        If Not bloading Then
            bloading = True
            LoadThisTransactionAccount()
            bloading = False
            ' Every row addition disables this checkbox, including those made by the reload, so it
            ' is re-enabled here unless the user has changed rows manually.
            If Not mbManuallyAddedRows Then
                chkLoadAllHistory.Enabled = True
            End If
            SaveSettings()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Handles both grids. Whichever grid received rows, one of the branches disables the checkbox,
    ''' so every addition disables it. Additions outside a reload also mark the grids as manually
    ''' changed.
    ''' </summary>
    Private Sub dgNewTransactions_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgOldTransactions.RowsAdded, dgNewTransactions.RowsAdded
        If Not bloading Then
            mbManuallyAddedRows = True
        End If
        If dgNewTransactions.Rows.Count > 0 Then
            chkLoadAllHistory.Enabled = False
        Else
            If sender Is dgOldTransactions Then
                chkLoadAllHistory.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removals outside a reload also count as manual changes. The checkbox is enabled again only
    ''' when the new-account grid is empty. A removal from the old grid while new rows remain
    ''' disables it, and a removal from the new grid that leaves rows changes nothing.
    ''' </summary>
    Private Sub dgNewTransactions_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgOldTransactions.RowsRemoved, dgNewTransactions.RowsRemoved
        If Not bloading Then
            mbManuallyAddedRows = True
        End If
        If dgNewTransactions.Rows.Count = 0 Then
            chkLoadAllHistory.Enabled = True
        Else
            If sender Is dgOldTransactions Then
                chkLoadAllHistory.Enabled = False
            End If

        End If
    End Sub

End Class
