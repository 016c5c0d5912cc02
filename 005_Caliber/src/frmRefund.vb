' Collects a refund of a client's unapplied payments. The constructor loads the allowed refund
' methods, then the unapplied payments for the transaction and unit accounts into a grid, then the
' client's cost centers, and finally totals the grid. Each grid row starts checked, with its apply
' amount equal to its remaining balance. Clicks and edits on the check or apply column rerun the
' total and the label. Save checks the note, method, cost center, total and posting date, and only
' then sets DialogResult to OK; the caller then reads the result through the read-only properties.
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects


Public Class frmRefund
    Private mCurTransAccountID As Integer
    Private mCurUnitAccountID As Integer
    ''' <summary>
    ''' True from construction until the first Activated event, where it gates clearing the grid
    ''' selection.
    ''' </summary>
    Private bIsLoading As Boolean
    ''' <summary>
    ''' Last valid total shown on the label, or 0 while any checked row is over-applied.
    ''' </summary>
    Private mRefundAmount As Decimal
    Private mClientID As Integer
    ''' <summary>
    ''' Set by SetRefundAmount when CalculateRefundTotal returns its -1 error value.
    ''' </summary>
    Private bMathError As Boolean

    Public Sub New(ByVal iClientID As Integer, ByVal iTAcctID As Integer, ByVal iUAID As Integer)
        MyBase.New()
        bIsLoading = True
        mRefundAmount = 0
        mClientID = 0
        bMathError = False
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        'Add any initialization after the InitializeComponent() call.
        mClientID = iClientID
        ' Sorting is off and the grid is editable so users can change the apply column.
        dgMain.DisableSorting()
        dgMain.ReadOnly = False
        dgMain.AllowUserToEditRows = True
        mCurTransAccountID = iTAcctID
        mCurUnitAccountID = iUAID
        dtpPostingDate.Value = Today()
        ' The IDs must be stored before these loads, since each builds its query or parameter from
        ' them. SetRefundAmount runs last so the label reflects the rows just added.
        LoadRefundMethods()
        LoadUnappliedPayments()
        LoadCostCenters()
        dgMain.SetProperties()
        SetRefundAmount()
    End Sub

    ''' <summary>
    ''' Sums the apply column (6) of each checked row, with nulls read as 0, and ignores unchecked
    ''' rows whatever they hold. It returns -1 as soon as a checked row's apply amount exceeds its
    ''' remaining balance (column 5). For example, rows applying 40 of 50 and 30 of 30 give 70, but
    ''' 60 of 50 gives -1.
    ''' </summary>
    Private Function CalculateRefundTotal() As Decimal
        Dim RefundTotal As Decimal = 0


        Dim r As Integer
        For r = 0 To dgMain.AllRows.Count - 1
            If dgMain.GetCellValue(dgMain.AllRows(r), 0) Then
                If (Not (xNullFunctions.decNull(dgMain.GetCellValue(dgMain.AllRows(r), 6), 0, True, Nothing) > (xNullFunctions.decNull(dgMain.GetCellValue(dgMain.AllRows(r), 5), 0, True, Nothing)))) Then
                    RefundTotal += xNullFunctions.decNull(dgMain.GetCellValue(dgMain.AllRows(r), 6), 0, True, Nothing)
                Else
                    RefundTotal = -1
                    Exit For
                End If
            End If
        Next
        Return RefundTotal
    End Function

    Private Sub SetRefundAmount()
        Dim RefundTotal As Decimal = 0


        bMathError = False
        RefundTotal = Me.CalculateRefundTotal

        ' Any total above -1 counts as valid, including 0; btnSave rejects 0 separately.
        If RefundTotal > -1 Then
            lblRefund.Text = "Refund:  " & Functions.FormatCurrency(RefundTotal, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            mRefundAmount = RefundTotal
        Else
            bMathError = True
            lblRefund.Text = "Refund: ERROR"
            mRefundAmount = 0
        End If
    End Sub

#Region " LoadCostCenters "

    Private Sub LoadCostCenters()
        Dim dsAPCC As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(mClientID, 1, True)

        Globals.DT.SelectFill(sSQL, "CC", dsAPCC, sError)

        ' The "None" entry (ID 0) is offered only when the client does not force cost centers.
        ' Otherwise the first real cost center becomes the default below, and btnSave still
        ' rejects an ID of 0 or less.
        If Not SharedObjects.Globals.CCSettings.ForceCostCenters(mClientID) Then cmbCostCenters.Items.Add(New ComboObj(0, "None"))

        For Each drCC As DataRow In dsAPCC.Tables("CC").Rows
            cmbCostCenters.Items.Add(New ComboObj(CInt(xNullFunctions.iNull(drCC("CostCenterID"), 0, True)), xNullFunctions.sNull(drCC("CostCenterNumber"), 0, True) & "-" & xNullFunctions.sNull(drCC("CostCenterName"), 0, True)))
        Next

        If cmbCostCenters.Items.Count > 0 Then
            cmbCostCenters.SelectedIndex = 0
        End If
    End Sub

#End Region


    Private Sub LoadUnappliedPayments()
        Dim dsPR As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""

        ' Both account IDs go into the procedure call as positional arguments, transaction account
        ' first.
        sSQL = "EXEC LoadUnappliedPayments " & xNullFunctions.iNull(Me.mCurTransAccountID, 1, True) & ", " & xNullFunctions.iNull(Me.mCurUnitAccountID, 1, True)
        Globals.DT.SelectFill(sSQL, "UP", dsPR, sError)

        For Each drPR As DataRow In dsPR.Tables("UP").Rows
            Dim oPR As New Common_Objects.ARTransaction(drPR, 1)
            Dim row As New ControlsLib.DJDataGridViewRow
            row.Tag = oPR
            ' Cells are in column order: selected flag (starts True), posting date, posting code,
            ' description, original amount, remaining and apply. Amounts are negated for display,
            ' and remaining is that figure less the applied total. For example, an amount of -100
            ' with 40 applied shows 100, 60 and 60. The ARTransaction rides in the row's Tag for
            ' RefundLines.
            row.CreateCells(dgMain, True, oPR.PostingDate.ToShortDateString, oPR.PostingCode.PostingCode, oPR.Description, Functions.FormatCurrency(-oPR.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                            Functions.FormatCurrency(-oPR.Amount - xNullFunctions.decNull(drPR("Applied"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), Functions.FormatCurrency(-oPR.Amount - xNullFunctions.decNull(drPR("Applied"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        Next

    End Sub

    Private Sub LoadRefundMethods()
        Dim ds As New DataSet
        cboRefundMethod.Items.Clear()

        ' Each item's value starts as the name's position in the PaymentTypes name list. The same
        ' index is later cast to PaymentTypes for the allowed-type check.
        For i As Integer = 0 To System.Enum.GetNames(GetType(AlmeVo.Enums.PaymentTypes)).Length - 1
            Dim sType As String = Enums.GetNameFromEnum(System.Enum.GetNames(GetType(AlmeVo.Enums.PaymentTypes))(i).Replace("PaymentTypes.", ""))

            Dim bIsEFTType As Boolean = sType.Trim.ToLower = AlmeVo.Enums.PaymentTypes.ACH.ToString.ToLower
            Dim bIsIATType As Boolean = sType.Trim.ToLower = AlmeVo.Enums.PaymentTypes.ACHIAT.ToString.ToLower

            Dim oItem As New Common_Objects.ListItem
            oItem.Text = sType
            oItem.Value = i
            If bIsEFTType Then
                oItem.Value = CInt(PaymentTypes.ACH)
            ElseIf bIsIATType Then
                oItem.Value = CInt(PaymentTypes.ACHIAT)
            End If
            Dim bHasCheckInDataBase As Boolean = True
            ' The weekly, daily and monthly NEFTA types and UnitAccountACH are kept only when
            ' UnitAccountACHCount returns a nonzero count for the current unit account.
            If oItem.Value = Enums.PaymentTypes.NEFTAWeekCheck OrElse
                              oItem.Value = Enums.PaymentTypes.NEFTADaily OrElse
                              oItem.Value = Enums.PaymentTypes.NEFTAMonthCheck OrElse oItem.Value = Enums.PaymentTypes.UnitAccountACH Then
                Dim iRowsAffected As Integer

                Dim [paramArray] As System.Data.OleDb.OleDbParameter() =
                        New ArrayList From
                        {
                            BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mCurUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0)
                        }.ToArray(GetType(System.Data.OleDb.OleDbParameter))

                Globals.DT.ExecuteSPScalarInteger("[UnitAccountACHCount]", [paramArray], iRowsAffected, "")
                If iRowsAffected = 0 Then bHasCheckInDataBase = False
            End If
            ' ACH and ACHIAT entries never pass this test, so they are not added here. Every other
            ' type must be allowed for the management company's AP accounts.
            If Not bIsEFTType AndAlso Not bIsIATType AndAlso SharedObjects.Globals.AllowThisAPPaymentType(CType(i, PaymentTypes), SharedObjects.Globals.MgmtCoAllowedAPAccounts) Then
                If bHasCheckInDataBase Then
                    Me.cboRefundMethod.Items.Add(oItem)
                End If
            End If
        Next

        ' Both optional items are inserted at index 0, so when both are enabled the 3rd Party
        ' Vendor item ends up above Central Disbursing.
        If Globals.gCore.CurrentClientFull.EnableCentralDisbursing Then
            Dim oItem2 As New Common_Objects.ListItem
            oItem2.Text = "Central Disbursing"
            oItem2.Value = PaymentTypes.CentralDisbursing
            Me.cboRefundMethod.Items.Insert(0, oItem2)
        End If

        If Globals.gMgmtCO.EnableThirdPartyVendorPayments1 Then
            Dim oItem3 As New Common_Objects.ListItem
            oItem3.Text = "3rd Party Vendor"
            oItem3.Value = PaymentTypes.ThirdPartyVendor
            Me.cboRefundMethod.Items.Insert(0, oItem3)
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid's initial selection only on the first activation, so later activations keep
    ''' the user's selection.
    ''' </summary>
    Private Sub frmRefund_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If bIsLoading Then
            dgMain.ClearSelection()
            bIsLoading = False
        End If
    End Sub

    Private Sub frmRefund_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Clicking the check column resyncs the apply amount: a row that reads unchecked gets 0, and a
    ''' checked row gets its full remaining balance back. The total is recomputed on every click, in
    ''' any column.
    ''' </summary>
    Private Sub dgMain_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.CellMouseClick
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            If Not dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), 0) Then
                dgMain.SetCellValue(dgMain.AllRows(e.RowIndex), 6, 0)
            Else
                dgMain.SetCellValue(dgMain.AllRows(e.RowIndex), 6, dgMain.GetCellValue(dgMain.AllRows(e.RowIndex), 5))
            End If
        End If
        SetRefundAmount()
    End Sub

    ''' <summary>
    ''' Recomputes only for changes to the check or apply columns, the only cells
    ''' CalculateRefundTotal compares and sums besides the remaining balance.
    ''' </summary>
    Private Sub dgMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        If e.ColumnIndex = 0 Or e.ColumnIndex = 6 Then
            SetRefundAmount()
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' #1/1/2000# doubles as the "no date found yet" marker. The first checked row replaces it,
        ' and later rows keep the earliest date.
        Dim dEarliestPostingDate As Date = #1/1/2000#
        Dim dAmount As Decimal = 0

        ' Checks run in order: note, method, cost center, then total and posting date. The first
        ' failure shows a message and leaves the form open.
        If txtNote.Text.Trim = "" Then
            MsgBox("You must enter a note describing the reason for this refund before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If cboRefundMethod.SelectedItem Is Nothing Then
            MsgBox("You must select a refund payment method before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim iRefundCostCenterID As Integer = 0
        If cmbCostCenters.SelectedItem IsNot Nothing Then iRefundCostCenterID = CType(cmbCostCenters.SelectedItem, ComboObj).ID

        If SharedObjects.Globals.CCSettings.ForceCostCenters(mClientID) And iRefundCostCenterID <= 0 Then
            MsgBox("This client requires a cost center selection for all transactions, please select an appropriate cost center before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'check posting dates of items in dgMain to make sure they are not less than posting date of refund
        dAmount = CalculateRefundTotal()
        For Each r As DataGridViewRow In dgMain.AllRows
            If dgMain.GetCellValue(r, 0) Then
                Dim dRefundTransPostingDate As Date = CDate(xNullFunctions.dNull(dgMain.GetCellValue(r, colPostingDate.Index), 0, True))
                If dRefundTransPostingDate < dEarliestPostingDate Or dEarliestPostingDate = #1/1/2000# Then dEarliestPostingDate = dRefundTransPostingDate
            End If
        Next

        ' A negative total here is the -1 error value from CalculateRefundTotal. Zero means
        ' nothing is checked or every apply amount is zero. The date test only runs for a positive
        ' total, so at least one checked row has replaced the marker date.
        If CSng(dAmount) < 0 Then
            MsgBox("You have entered an amount that is higher than the balance for at least one of your entries. Please review your items.")
            Exit Sub
        ElseIf CDbl(dAmount) = 0 Then
            MsgBox("You have not configured an amount to refund, please check your settings and try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        ElseIf Me.dtpPostingDate.Value < dEarliestPostingDate Then
            MsgBox("You are attempting to create a refund prior to a refundable transaction's posting date, please check your settings and try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Setting DialogResult closes the modal form; every failed check exits before this line.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmRefund_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Reflects the last SetRefundAmount run, so it reads 0 while the grid is in error.
    ''' </summary>
    Public ReadOnly Property RefundAmount As Decimal
        Get
            Return Me.mRefundAmount
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each read from checked rows whose apply amount is positive. Each
    ''' RefundLine's Tag is the row's ARTransaction from LoadUnappliedPayments.
    ''' </summary>
    Public ReadOnly Property RefundLines As ArrayList
        Get
            Dim alRL As New ArrayList
            For Each r As DataGridViewRow In dgMain.AllRows
                If dgMain.GetCellValue(r, 0) Then
                    Dim oRL As New RefundLine
                    oRL.Amount = CDec(dgMain.GetCellValue(r, colApply.Index))
                    oRL.Description = CStr(dgMain.GetCellValue(r, colDescription.Index))
                    oRL.Tag = r.Tag


                    If oRL.Amount > 0 Then alRL.Add(oRL)
                End If
            Next
            Return alRL
        End Get
    End Property

    Public ReadOnly Property RefundReason As String
        Get
            Return txtNote.Text.Trim
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 both when nothing is selected and for the "None" entry.
    ''' </summary>
    Public ReadOnly Property CostCenterID As Integer
        Get
            If cmbCostCenters.SelectedItem Is Nothing Then
                Return 0
            Else
                Return CType(cmbCostCenters.SelectedItem, ComboObj).ID
            End If
        End Get
    End Property

    Public ReadOnly Property PostingDate As Date
        Get
            Return dtpPostingDate.Value
        End Get
    End Property

    ''' <summary>
    ''' Casts the selected item directly, so it relies on a method being selected, which btnSave
    ''' enforces before returning OK.
    ''' </summary>
    Public ReadOnly Property RefundMethod As Integer
        Get
            Return CInt(CType(cboRefundMethod.SelectedItem, Common_Objects.ListItem).Value)
        End Get
    End Property


#End Region


End Class
