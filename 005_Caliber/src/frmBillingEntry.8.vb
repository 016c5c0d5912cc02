' Holds per-client cached lookup lists for billing rows and a client-to-payment-ID holder, along
' with part of the billing entry form. The form part covers batch totals, the check-all header
' toggle, the sort dialog, printing the grid, and helpers that read the grid on the UI thread.
' CalculateTotals fills mTotal and mTotalCount, then forces pnlTotals to repaint, and
' pnlTotals_Paint draws those two fields. Row removal and the check-all toggle both recompute the
' totals. A sort change marks each ClientSpecificRowSettings that has accounts loaded for reload,
' then rebuilds the combos of the last grid row. Each _THREADSAFE function re-invokes itself
' through Me.Invoke when called off the UI thread, so grid reads and the deposit-register dialog
' run on the form's thread.
Imports System.ComponentModel
Imports Common_Objects
Imports ControlsLib
Imports CaliberData
Imports AlmeVo

''' <summary>
''' One client's lookup lists for billing rows, keyed by the client ID given at construction. Four
''' of the list properties create an empty list on read when their field is Nothing, so those
''' getters never return Nothing, even after Nothing is assigned through the setter.
''' </summary>
Public Class ClientSpecificRowSettings

#Region "Constructor"
	''' <summary>
	''' ClientID has no setter, so the ID passed here stays fixed for the object's lifetime.
	''' </summary>
	Public Sub New(ByVal iClientID As Integer)
		MyBase.New
		mClientID = iClientID
	End Sub
#End Region

#Region "Class Variables"

	Private arClients As ArrayList = New ArrayList

	Private mArAccounts As ArrayList = New ArrayList
	Private mArOwners As ArrayList = New ArrayList
	Private mArAddresses As ArrayList = New ArrayList
	Private mArUnitNumbers As ArrayList = New ArrayList
	Private mArSTRAccounts As ArrayList = New ArrayList
	Private arTransAccounts As ArrayList = New ArrayList
	Private arPostingCode As ArrayList = New ArrayList
	Private arCostCenters As ArrayList = New ArrayList
	Private arPaymentTypes As ArrayList = New ArrayList

	Private mClientID As Integer = 0
	''' <summary>
	''' Starts False; pbSort_Click sets it True for every client whose OBJAccounts list has at least
	''' one item.
	''' </summary>
	Private mReload As Boolean = False

	''' <summary>
	''' These four fields start as Nothing and are created lazily by their property getters.
	''' mDSArTransactions has no such getter and stays Nothing until assigned.
	''' </summary>
	Private mDelProcesses As ArrayList
	Private mDelStages As ArrayList
	Private mDSArTransactions As DataSet
	Private mArGroupNames As ArrayList
	Private mArGroupCodes As ArrayList

	Private mRentalClient As Boolean = False

#End Region

#Region "Properties"
	Public ReadOnly Property ClientID() As Integer
		Get
			Return mClientID
		End Get
	End Property

	Public Property Reload() As Boolean
		Get
			Return mReload
		End Get
		Set(ByVal Value As Boolean)
			mReload = Value
		End Set
	End Property

	''' <summary>
	''' Read-only, so the list object is the one created with the instance, and callers can only
	''' change its contents. pbSort_Click uses its Count to decide whether the client needs a
	''' reload.
	''' </summary>
	Public ReadOnly Property OBJAccounts() As ArrayList
		Get
            Return mArAccounts
        End Get
    End Property

    Public Property OBJOwners() As ArrayList
        Get
            Return mArOwners
        End Get
        Set(ByVal Value As ArrayList)
            mArOwners = Value
        End Set
    End Property

    Public Property OBJAddresses() As ArrayList
        Get
            Return mArAddresses
        End Get
        Set(ByVal Value As ArrayList)
            mArAddresses = Value
        End Set
    End Property

    Public Property OBJUnitNumbers() As ArrayList
        Get
            Return mArUnitNumbers
        End Get
        Set(ByVal Value As ArrayList)
            mArUnitNumbers = Value
        End Set
    End Property

    Public Property RentalClient() As Boolean
        Get
            Return mRentalClient
        End Get
        Set(ByVal Value As Boolean)
            mRentalClient = Value
        End Set
    End Property

    Public Property STRAccounts() As ArrayList
        Get
            Return mArSTRAccounts
        End Get
        Set(ByVal Value As ArrayList)
            mArSTRAccounts = Value
        End Set
    End Property

    Public Property TransAccounts() As ArrayList
        Get
            Return Me.arTransAccounts
        End Get
        Set(ByVal Value As ArrayList)
            Me.arTransAccounts = Value
        End Set
    End Property

    Public Property PostingCodes() As ArrayList
        Get
            Return Me.arPostingCode
        End Get
        Set(ByVal Value As ArrayList)
            Me.arPostingCode = Value
        End Set
    End Property


    Public Property CostCenters() As ArrayList
        Get
            Return Me.arCostCenters
        End Get
        Set(ByVal Value As ArrayList)
            Me.arCostCenters = Value
        End Set
    End Property

    ''' <summary>
    ''' Lazily creates the list on first read, so callers can add to it without a Nothing check.
    ''' </summary>
    Public Property DelinquencyProcesses() As ArrayList
        Get
            If mDelProcesses Is Nothing Then mDelProcesses = New ArrayList
            Return mDelProcesses
        End Get
        Set(ByVal value As ArrayList)
            mDelProcesses = value
        End Set
    End Property

    Public Property DelinquencyStages() As ArrayList
        Get
            If mDelStages Is Nothing Then mDelStages = New ArrayList
            Return mDelStages
        End Get
        Set(ByVal value As ArrayList)
            mDelStages = value
        End Set
    End Property
    Public Property GroupNames As ArrayList
        Get
            If mArGroupNames Is Nothing Then mArGroupNames = New ArrayList
            Return mArGroupNames
        End Get
        Set(value As ArrayList)
            mArGroupNames = value
        End Set
    End Property
    Public Property GroupCodes As ArrayList
        Get
            If mArGroupCodes Is Nothing Then mArGroupCodes = New ArrayList
            Return mArGroupCodes
        End Get
        Set(value As ArrayList)
            mArGroupCodes = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the list properties, this returns Nothing until a DataSet is assigned.
    ''' </summary>
    Public Property ARTransactionsDataSet() As DataSet
		Get
			Return mDSArTransactions
		End Get
		Set(ByVal Value As DataSet)
			mDSArTransactions = Value
		End Set
	End Property


#End Region

End Class

''' <summary>
''' Pairs a client ID with the IDs of payments applied for it. ClientID is 0 after construction, and
''' PaymentIDs is created empty on first read.
''' </summary>
Public Class AppliedPaymentsHolder

    Public Sub New()
        mclientid = 0
    End Sub

    Private marpaymentids As ArrayList
    Private mclientid As Integer

    Public Property PaymentIDs As ArrayList
        Get
            If marpaymentids Is Nothing Then marpaymentids = New ArrayList
            Return marpaymentids
        End Get
        Set(value As ArrayList)
            marpaymentids = value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return mclientid
        End Get
        Set(value As Integer)
            mclientid = value
        End Set
    End Property

End Class


Partial Public Class frmBillingEntry
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Variables"

	''' <summary>
	''' Sort orders passed to frmBESort through mSortType and read back from it when the dialog
	''' returns OK.
	''' </summary>
	Public Enum SortType
		LastName
		Address
		AccountNumber
		DisplayName
	End Enum

	''' <summary>
	''' Orders ARTransaction objects ascending by ClientID, then PostingCodeID, then PostingDate,
	''' then CCID, and returns 0 only when all four match. Example: both ClientID 5, x PostingCodeID
	''' 2 and y PostingCodeID 3 gives -1, so x sorts first. Arguments that are not ARTransaction
	''' fail on the conversion.
	''' </summary>
	Private Class ClientPCSorter
		Implements IComparer

		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
			Dim arTransX As ARTransaction = x
			Dim arTransY As ARTransaction = y

			Dim iReturn As Integer
            If arTransX.ClientID > arTransY.ClientID Then
                iReturn = 1
            ElseIf arTransX.ClientID < arTransY.ClientID Then
                iReturn = -1
            ElseIf arTransX.PostingCodeID > arTransY.PostingCodeID Then
                iReturn = 1
            ElseIf arTransX.PostingCodeID < arTransY.PostingCodeID Then
                iReturn = -1
            ElseIf arTransX.PostingDate > arTransY.PostingDate Then
                iReturn = 1
            ElseIf arTransX.PostingDate < arTransY.PostingDate Then
                iReturn = -1
            ElseIf arTransX.CCID > arTransY.CCID Then
                iReturn = 1
            ElseIf arTransX.CCID < arTransY.CCID Then
                iReturn = -1
            Else
                iReturn = 0
            End If

            Return iReturn
        End Function
    End Class

    ''' <summary>
    ''' Recomputes the batch total and record count from the checked rows only, then repaints the
    ''' totals panel. If anything throws, the error message is shown: mTotal and mTotalCount keep
    ''' their previous values and the panel is not redrawn.
    ''' </summary>
    Private Sub CalculateTotals()
        Try
            Dim dcOutstanding As Decimal = 0
            Dim iCount As Integer = 0
            ' Position of the amount column, looked up once and used for every row.
            Dim iOutIndex As Integer = dgMain.Columns.IndexOf(colAmount)
            For Each dgRow As DataGridViewRow In dgMain.Rows
                ' Only rows whose check cell converts to True add to the total or the count.
                If AlmeVo.xNullFunctions.bNull(dgRow.Cells(colCheck.Index).Value) Then
                    If dgRow.Tag IsNot Nothing Then
                        ' A row whose Tag is True has its amount negated. Example: checked rows of
                        ' 100 and 50, where the 50 row's Tag is True, give a total of 50.
                        If dgRow.Tag Then
                            dcOutstanding += AlmeVo.xNullFunctions.decNull(dgRow.Cells(iOutIndex).Value * -1)
                        Else
                            dcOutstanding += AlmeVo.xNullFunctions.decNull(dgRow.Cells(iOutIndex).Value)
                        End If
                    Else
                        ' Rows with no Tag always add their amount unchanged.
                        dcOutstanding += AlmeVo.xNullFunctions.decNull(dgRow.Cells(iOutIndex).Value)
                    End If

                    ' Count the rows, not including the the new/hidden row
                    If ((dgMain.Rows.IndexOf(dgRow) < dgMain.Rows.Count - 1) And dgMain.AllowUserToAddRows) Or (dgMain.Rows.IndexOf(dgRow) < dgMain.Rows.Count And Not dgMain.AllowUserToAddRows) Then
                        iCount += 1
                    End If
                End If
            Next
            mTotal = dcOutstanding
            mTotalCount = iCount
            ' Invalidate followed by Update repaints the panel at once, so pnlTotals_Paint shows
            ' the new figures before this method returns.
            Me.pnlTotals.Invalidate()
            Me.pnlTotals.Update()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

	''' <summary>
	''' Draws both lines right-aligned, each at x = panel width minus its measured text width minus
	''' 2. The batch total sits at y = 4, and the record count at y = 40 minus its text height minus
	''' 4, using the height set on the first line of every paint.
	''' </summary>
	Private Sub pnlTotals_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTotals.Paint
		pnlTotals.Height = 40
		Dim tString As String = ""
		' Formats mTotal as currency with 2 decimal places and a "$" symbol.
		tString = "Batch Total: " & Functions.FormatCurrency(mTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
		e.Graphics.DrawString(tString, Me.btnPost.Font, Brushes.Black, pnlTotals.Width - e.Graphics.MeasureString(tString, Me.btnPost.Font).Width - 2, 4)

		Dim countstring As String = ""
		countstring = "Record Count: " & mTotalCount.ToString
		e.Graphics.DrawString(countstring, Me.btnPost.Font, Brushes.Black, pnlTotals.Width - e.Graphics.MeasureString(countstring, Me.btnPost.Font).Width - 2, pnlTotals.Height - e.Graphics.MeasureString(countstring, Me.btnPost.Font).Height - 4)
	End Sub

	''' <summary>
	''' Recomputes the totals so deleted rows stop counting toward the batch total and record count.
	''' </summary>
	Private Sub dgMain_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgMain.RowsRemoved
		CalculateTotals()
	End Sub


	Private Sub pbPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPrint.Click
		Try
			Dim strTitle As String = "Billing Entry Report"
			Dim strError As String = ""
			' Builds the report straight from dgMain, with connection details taken from
			' Globals.DT and the current user.
			Dim reportDatagrid As Reports.DataGridReport = New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), Me.dgMain, strTitle, "", 0)
			Cursor.Current = Cursors.WaitCursor
			Application.DoEvents()
			' RunReport returns False and fills strError on failure. Each branch, including the
			' exception path, restores the cursor before showing any message or viewer, and
			' DoEvents lets the cursor change take effect.
			If reportDatagrid.RunReport(strError) = False Then
				Cursor.Current = Cursors.Default
				Application.DoEvents()
				MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			Else
				Cursor.Current = Cursors.Default
				Application.DoEvents()
				ReportGenUtility.Functions.ShowReportViewer(reportDatagrid, False)
			End If
		Catch ex As Exception
			Cursor.Current = Cursors.Default
			Application.DoEvents()
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
		End Try
	End Sub

	''' <summary>
	''' Only clicks on the check column header act. Its ToolTipText holds the toggle state: "Check
	''' All" means this click checks every row and switches the tip to "Uncheck All", and the other
	''' way round. The loop covers every row, including the new row when there is one.
	''' </summary>
	Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
		'=============================================
		'select/unselect all
		'=============================================
		'==========================================================
		'select or unselect all checkboxes
		'==========================================================
		If e.ColumnIndex <> colCheck.Index Then Exit Sub
		If dgMain.Columns(colCheck.Index).ToolTipText = "Check All" Then
			For c As Integer = 0 To dgMain.Rows.Count - 1
				dgMain.Rows(c).Cells(colCheck.Index).Value = True
			Next
			dgMain.Columns(colCheck.Index).ToolTipText = "Uncheck All"
            dgMain.Columns(colCheck.Index).HeaderText = ""
        Else
            For c As Integer = 0 To dgMain.Rows.Count - 1
                dgMain.Rows(c).Cells(colCheck.Index).Value = False
            Next
            dgMain.Columns(colCheck.Index).ToolTipText = "Check All"
            dgMain.Columns(colCheck.Index).HeaderText = ""
        End If
        ' Recomputes totals because every check value may have changed.
        CalculateTotals()
	End Sub

	Private Sub dgMain_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.CurrentCellDirtyStateChanged
		' Commits a pending edit right away, so a checkbox click reaches the cell value
		' immediately instead of waiting until the cell loses focus.
		If dgMain.IsCurrentCellDirty Then
			dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
		End If
	End Sub

	Private Sub dgMain_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgMain.CellValuePushed
	End Sub

	Private Sub pbSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbSort.Click
		' Opens the sort dialog seeded with the current sort. Nothing changes unless the user
		' confirms with OK.
		Using frmSort As New frmBESort(Me.mSortType)
		If frmSort.ShowDialog() = DialogResult.OK Then
            mSortType = frmSort.SortType
            SaveSortSettings()

            ' Mark the loaded clients so their updated data is fetched again.
            For Each client As ClientSpecificRowSettings In Me.mARClientSettings
                ' Clients with no accounts loaded are left as they are.
                If client.OBJAccounts.Count > 0 Then client.Reload = True
			Next

            ' Stays -1 when the last row's client cell is blank or matches no entry in arClients.
            Dim index As Integer = -1
            Dim row As DataGridViewRow = dgMain.Rows(dgMain.Rows.Count - 1)
			' Matches the last grid row's client by code when the code column is shown, otherwise
			' by name when the name column is shown. When neither is shown, index stays -1.
			If colClientCode.Visible Then
                ' Blank or null cells are skipped, so they never match a client.
                If Not AlmeVo.xNullFunctions.sNull(row.Cells(colClientCode.Index).Value, 0, True) = "" Then
                    For i As Integer = 0 To arClients.Count - 1
                        If DirectCast(arClients(i), Common_Objects.Client).Code = row.Cells(colClientCode.Index).Value Then
                            index = i
                            Exit For
                        End If
                    Next
                End If
			ElseIf colClientName.Visible Then
                If Not AlmeVo.xNullFunctions.sNull(row.Cells(colClientName.Index).Value, 0, True) = "" Then
                    For i As Integer = 0 To arClients.Count - 1
                        If DirectCast(arClients(i), Common_Objects.Client).Name = row.Cells(colClientName.Index).Value Then
                            index = i
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Rebuilds the client-based combo lists for the last grid row, passing the matched
            ' client's position in arClients.
            LoadClientBasedCombos(dgMain.Rows.Count - 1, index)
        End If
		End Using
	End Sub

	Private Sub dgMain_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgMain.CellFormatting
		' Applies only to cost center cells with a non-empty value. An empty value is left to
		' default formatting.
		If e.ColumnIndex = colCostCenter.Index Then
			If e.Value <> "" Then
                e.Value = dgMain.Rows(e.RowIndex).Cells(colCostCenter.Index).Value
                ' Setting FormattingApplied tells the grid to show e.Value as it is, without its
                ' own formatting.
                e.FormattingApplied = True
            End If
        End If
	End Sub

	Private Sub dgMain_CellStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellStateChangedEventArgs) Handles dgMain.CellStateChanged
	End Sub

#End Region


#Region "Class Properties and Delegates"

	'-------------------------------------------------
	'  Threadsafe Delegates
	'-------------------------------------------------

	Delegate Function DEL_SelectOpenDepositRegister(ByVal clientID As Integer, ByVal bankAccountID As Integer) As Integer
	''' <summary>
	''' Each delegate matches the signature of one _THREADSAFE function below, so that function can
	''' pass itself to Invoke.
	''' </summary>
	Delegate Function DEL_GetDG(ByVal dg As DataGridView) As DataGridView
	Delegate Function DEL_GetDGRIndex(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow) As Integer
	Delegate Function DEL_GetDGRTag(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow) As Object
	Delegate Function DEL_GetDGCellValue(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow, ByVal index As Integer) As Object
	Delegate Function DEL_GetDGRows(ByVal dg As DataGridView) As DataGridViewRowCollection
	Delegate Function DEL_GetDGCellByIndex(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal index As Integer) As DataGridViewCell
	Delegate Function DEL_GetDGComboCell(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal colName As String) As DataGridViewComboBoxCell
    Delegate Function DEL_GetDGComboCellBYINDEX(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal index As Integer) As DataGridViewComboBoxCell
	Delegate Function DEL_GetDGRow(ByVal dg As DataGridView, ByVal index As Integer) As DataGridViewRow


	'==============================================================
	'  THREAD SAFE FUNCTIONS --------------------------------------
	'==============================================================


	Private Function GetDG_THREADSAFE(ByVal dg As DataGridView) As DataGridView
		' Off the grid's thread, Me.Invoke blocks until this same function runs on the form's
		' thread, where InvokeRequired is False, and hands back its result. The functions below
		' all follow this pattern.
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDG(AddressOf GetDG_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg})
		Else
			Return dg
		End If
	End Function

	Private Function GetDGRIndex_THREADSAFE(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow) As Integer
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGRIndex(AddressOf GetDGRIndex_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg, dgr})
		Else
			' Returns -1 when dgr is not in dg's rows.
			Return dg.Rows.IndexOf(dgr)
		End If
	End Function

	Private Function GetDGRTag_THREADSAFE(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow) As Object
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGRTag(AddressOf GetDGRTag_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg, dgr})
		Else
			Return dgr.Tag
		End If
	End Function

	Private Function GetDGCellValue_THREADSAFE(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow, ByVal index As Integer) As Object
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGCellValue(AddressOf GetDGCellValue_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg, dgr, index})
		Else
			Return dgr.Cells(index).Value
		End If
	End Function

	Private Function GetDGRows_THREADSAFE(ByVal dg As DataGridView) As DataGridViewRowCollection
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGRows(AddressOf GetDGRows_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg})
		Else
			Return dg.Rows
		End If
	End Function

	Private Function GetDGCellByIndex_THREADSAFE(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal index As Integer) As DataGridViewCell
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGCellByIndex(AddressOf GetDGCellByIndex_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg, dgrow, index})
		Else
			Return dgrow.Cells(index)
		End If
	End Function

	Private Function GetDGComboCell_THREADSAFE(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal colName As String) As DataGridViewComboBoxCell
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGComboCell(AddressOf GetDGComboCell_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg, dgrow, colName})
		Else
			' The column name is resolved against dgMain, not dg. The cast fails if that cell is
			' not a combo box cell.
			Return CType(dgrow.Cells(dgMain.Columns(colName).Index), DataGridViewComboBoxCell)
		End If
    End Function
    Private Function GetDGComboCellBYINDEX_THREADSAFE(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal index As Integer) As DataGridViewComboBoxCell
        If dg.InvokeRequired Then
            Dim d As New DEL_GetDGComboCellBYINDEX(AddressOf GetDGComboCellBYINDEX_THREADSAFE)
            Return Me.Invoke(d, New Object() {dg, dgrow, index})
        Else
            ' The cast fails if the cell at index is not a combo box cell.
            Return CType(dgrow.Cells(index), DataGridViewComboBoxCell)
        End If
    End Function
    Private Function GetDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal index As Integer) As DataGridViewRow
		If dg.InvokeRequired Then
			Dim d As New DEL_GetDGRow(AddressOf GetDGRow_THREADSAFE)
			Return Me.Invoke(d, New Object() {dg, index})
		Else
			Return dg.Rows(index)
		End If
	End Function

    ''' <summary>
    ''' Checks the form's own InvokeRequired, so the modal dialog is always created and shown on the
    ''' form's thread.
    ''' </summary>
    Private Function SelectOpenDepositRegister_THREADSAFE(ByVal clientID As Integer, ByVal bankAccountID As Integer) As Integer
        If Me.InvokeRequired Then
            Dim d As New DEL_SelectOpenDepositRegister(AddressOf SelectOpenDepositRegister_THREADSAFE)
            Return Me.Invoke(d, New Object() {clientID, bankAccountID})
        Else
            Using frmODR As New frmSelectOpenDepositRegister(clientID, bankAccountID, 0)
                ' Returns the deposit chosen in the dialog, or 0 when the user closes it without
                ' OK.
                If frmODR.ShowDialog() = DialogResult.OK Then
                    Return frmODR.DepositID
                Else
                    Return 0
                End If
            End Using
        End If
    End Function

    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint
        ' Fills the panel's client area with the theme gradient on each paint.
        ThemeTools.Functions.PaintGradient(Me.pnlMain.ClientRectangle, e)
    End Sub

    Private Sub frmBillingEntry_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Same gradient fill for the form's own client area.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
	End Sub

#End Region

End Class
