' Shows the rows of the DataSet's Interest table in a checkbox grid so the user can pick which
' interest charges to keep, then trims that table in place to the checked rows. The constructor
' stores the inputs and loads or builds per-column display settings. The Load handler adds one
' grid row per DataRow and keeps the DataRow in the row's Tag. The Run Process button uses those
' tags to remove unchecked rows before closing with OK, and callers read the result through the
' DataSet property. Column visibility, order and a sort column live in a serializable settings
' object that the configure dialog edits and saves, and SetVisibleColumnsAndOrder applies it to
' the grid.
Imports CaliberData
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects

Public Class frmInterestList
#Region "inner class"
    ''' <summary>
    ''' Persisted per-form settings, read and written through the base class's LoadFormSettings and
    ''' SaveFormSettings. VisibleColumns holds DisplayColumn entries for every configurable column,
    ''' hidden ones included, not just the visible ones.
    ''' </summary>
    <Serializable()> _
    Private Class InterestListSettings
        Inherits CommonClasses.FormSettings

        Private mVisibleColumns As ArrayList
        Private mSortString As String = ""


        Public Property VisibleColumns() As ArrayList
            Get
                ' Created on first read, so callers can use Count or Add without a null check,
                ' even after the setter stored Nothing.
                If mVisibleColumns Is Nothing Then
                    mVisibleColumns = New ArrayList()
                End If
                Return mVisibleColumns
            End Get
            Set(ByVal value As ArrayList)
                mVisibleColumns = value
            End Set
        End Property

        ''' <summary>
        ''' Header text of the column to sort ascending on; an empty string means no sort is
        ''' applied.
        ''' </summary>
        Public Property SortString() As String
            Get
                Return mSortString
            End Get
            Set(ByVal value As String)
                mSortString = value
            End Set
        End Property
    End Class
#End Region


    ''' <summary>
    ''' The same DataSet the caller passed in; the Run Process button removes rows from its Interest
    ''' table, so the caller sees the filtered result.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The run date, as-of date and client name are used only when building the printed report.
    ''' </summary>
    Private mRunDate As Date
    Private mASOfDate As Date
    Private mClientName As String = ""
    Private mFormSettings As InterestListSettings = Nothing
    ''' <summary>
    ''' State of the header-click toggle on the check column: the value the next click writes to
    ''' every row. It starts False, so the first click unchecks all rows.
    ''' </summary>
    Private bChecked As Boolean = False

    Public Sub New(ByVal ds As DataSet, ByVal RunDate As Date, ByVal ASofDate As Date, ByVal sClientName As String, Optional ByVal bShowClientColumn As Boolean = False)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        mDS = ds
        mRunDate = RunDate
        mASOfDate = ASofDate
        mClientName = sClientName


        pbConfigure.Image = ImageList2.Images(0)


        ' The check column's header text is emptied and given only a tooltip; the header-click
        ' handler keeps that tooltip in step with the toggle.
        dgInterest.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgInterest.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgInterest.Columns(0).HeaderText = ""
        dgInterest.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

        ' SetVisibleColumnsAndOrder later overwrites Visible for any column whose header matches a
        ' saved setting, so this value holds only for a column without one.
        colClient.Visible = bShowClientColumn

        mFormSettings = New InterestListSettings
        mFormSettings.LoadFormSettings(mFormSettings)
        ' No saved settings, so build defaults: every column except the check and filler columns
        ' gets an entry. Display order is its grid index plus one, leaving display slot 0 for the
        ' check column. It is visible only if its header is in this list.
        If mFormSettings.VisibleColumns.Count = 0 Then
            Dim AlwaysShowedColumnsInit As ArrayList = New ArrayList
            If bShowClientColumn Then
                AlwaysShowedColumnsInit.Add("Client")
            End If

            AlwaysShowedColumnsInit.Add("Account Number")
            AlwaysShowedColumnsInit.Add("Charge Date")
            AlwaysShowedColumnsInit.Add("Charge")
            AlwaysShowedColumnsInit.Add("Charge Amount")
            AlwaysShowedColumnsInit.Add("Unpaid Balance")
            AlwaysShowedColumnsInit.Add("Interest Amount")
            AlwaysShowedColumnsInit.Add("Transaction Account")

            For i As Integer = 0 To dgInterest.Columns.Count - 1
                Dim Column As DataGridViewColumn = dgInterest.Columns(i)
                If Column IsNot colProcess And Column IsNot colFill Then
                    Dim bIsAlwaysVis As Boolean = AlwaysShowedColumnsInit.Contains(Column.HeaderText)
                    Dim ColSetting As New DisplayColumn(Column.HeaderText, i + 1, bIsAlwaysVis)
                    mFormSettings.VisibleColumns.Add(ColSetting)
                End If
            Next
        End If

        ' Reconciles saved settings with the grid, since settings are matched to columns only by
        ' header text. A grid column with no saved entry (for example a newly added or renamed
        ' header) is appended as visible at its index plus one. A saved entry whose header no
        ' longer exists is simply never matched.
        Dim NoDisplayColumns As Integer = dgInterest.Columns.Count - 1
        For i As Integer = 0 To NoDisplayColumns
            Dim ColumnExists As Boolean = False
            Dim col As DataGridViewColumn = dgInterest.Columns(i)
            For Each currentCol As DisplayColumn In mFormSettings.VisibleColumns
                If currentCol.ColumnName = col.HeaderText Then
                    ColumnExists = True
                    Exit For
                End If
            Next

            If Not ColumnExists And col IsNot colFill And col IsNot colProcess Then
                mFormSettings.VisibleColumns.Add(New DisplayColumn(col.HeaderText, dgInterest.Columns.IndexOf(col) + 1, True))
            End If
        Next

        SetVisibleColumnsAndOrder()
    End Sub

    Public ReadOnly Property DataSet() As DataSet
        Get
            Return mDS
        End Get
    End Property


    ''' <summary>
    ''' Fills the grid from the Interest table. If any row fails to build, the message is shown and
    ''' loading stops, so later DataRows never reach the grid. The Run Process button removes those
    ''' unloaded rows as well.
    ''' </summary>
    Private Sub frmLateFeeList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            dgInterest.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            For Each dr As DataRow In mDS.Tables("Interest").Rows
                Try
                    Dim tempr As New DataGridViewRow
                    tempr.CreateCells(dgInterest, LoadParams(dr))
                    ' Rows for which xNullFunctions.bNull of IsCurrent yields False are drawn in
                    ' dark red.
                    If Not xNullFunctions.bNull(dr("IsCurrent")) Then tempr.DefaultCellStyle.ForeColor = Color.DarkRed
                    ' The Tag links the grid row back to its DataRow; the Run Process button
                    ' relies on it to delete the right rows.
                    tempr.Tag = dr
                    dgInterest.Rows.Add(tempr)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit For
                End Try
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cell values in grid column order, because CreateCells fills cells positionally:
    ''' 16 values, starting with the check cell and the client. Adding, removing or reordering a
    ''' grid column requires the same change here.
    ''' </summary>
    Private Function LoadParams(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {dr}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            Dim results As ArrayList = New ArrayList
            ' Every row starts checked, so doing nothing keeps all charges.
            results.Add(True)
            If dr.Table.Columns.Contains("Client") Then
                results.Add(xNullFunctions.sNull(dr("Client")))
            Else
                ' A table without a Client column still needs a placeholder so the later values
                ' keep their positions.
                results.Add("")
            End If

            results.Add(xNullFunctions.sNull(dr("LastName1")))
            results.Add(xNullFunctions.sNull(dr("FirstName1")))
            results.Add(xNullFunctions.sNull(dr("DisplayName")))
            results.Add(xNullFunctions.sNull(dr("Address1")))
            results.Add(xNullFunctions.sNull(dr("LotNumber")))
            results.Add(xNullFunctions.sNull(dr("Unit")))
            results.Add(xNullFunctions.sNull(dr("AccountNumber")))
            results.Add(xNullFunctions.sNull(dr("ChargeDate")))
            results.Add(xNullFunctions.sNull(dr("ChargeDescription")))
            results.Add(xNullFunctions.sNull(dr("ChargeAmount")))
            results.Add(xNullFunctions.sNull(dr("OpenBalance")))
            ' Only the interest amount is formatted as currency text; the sort handler strips the
            ' dollar sign before comparing such cells.
            results.Add(Functions.FormatCurrency(xNullFunctions.decNull(dr("Amount"))))
            results.Add(xNullFunctions.sNull(dr("TAcctName")))
            results.Add(xNullFunctions.sNull(dr("DelinquencyStatus")))
            Return results.ToArray
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Function

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunProcess.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            ' Remove all unchecked rows from the table
            Try
                ' Unchecked rows are removed from the DataTable through their Tag. Only the table
                ' changes here, so iterating the grid rows stays valid.
                For Each row As DataGridViewRow In dgInterest.Rows
                    If Not CType(row.Cells(0), DataGridViewCheckBoxCell).Value = True Then
                        mDS.Tables("Interest").Rows.Remove(row.Tag)
                    End If
                Next
                ' Rows that never reached the grid were not chosen either.
                Dim ShownRows As New ArrayList
                For Each row As DataGridViewRow In dgInterest.Rows
                    ShownRows.Add(row.Tag)
                Next
                ' Select returns an array, so rows can be removed from the table while looping
                ' over it. Contains compares the DataRow objects stored in the grid tags.
                For Each dr As DataRow In mDS.Tables("Interest").Select()
                    If Not ShownRows.Contains(dr) Then mDS.Tables("Interest").Rows.Remove(dr)
                Next
                ' Commits the table's pending state so the caller receives only the kept rows with
                ' no outstanding changes.
                mDS.Tables("Interest").AcceptChanges()
            Catch ex As Exception
                ' On failure the dialog stays open without a result, and any rows already removed
                ' stay removed.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try

            ' Setting a non-None DialogResult closes the modal form and reports OK to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelProcess.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the check column's header flips every row to the toggle value and then inverts the
    ''' toggle. Example: the first click writes False to all rows and leaves the toggle True with
    ''' tooltip Check All; the second writes True and switches back to Uncheck All. Clicks on other
    ''' headers only refresh the tooltip.
    ''' </summary>
    Private Sub dgInterest_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgInterest.ColumnHeaderMouseClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try

            dgInterest.ClearSelection()
            If e.ColumnIndex = 0 Then
                If e.RowIndex = -1 Then
                    For Each row As DataGridViewRow In dgInterest.Rows
                        row.Cells(0).Value = bChecked
                    Next
                End If
                bChecked = Not bChecked
            End If
            dgInterest.ClearSelection()
            If bChecked = True Then
                dgInterest.Columns(colProcess.Index).ToolTipText = "Check All"
            Else
                dgInterest.Columns(colProcess.Index).ToolTipText = "Uncheck All"
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            ' The report reads the grid itself, not the DataSet, so it reflects the current
            ' visible columns, order, sort and check state.
            Dim r As Reports.InterestReport = New Reports.InterestReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgInterest, mRunDate, mASOfDate, mClientName)
            Dim ReportName As String = ""
            r.RunReport(ReportName)
            ' Resetting DialogResult to None keeps the modal form open after the report viewer is
            ' shown.
            Me.DialogResult = Windows.Forms.DialogResult.None
            ReportGenUtility.Functions.ShowReportViewer(r)
            Me.DialogResult = Windows.Forms.DialogResult.None
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Gives the currency and charge-date columns a value-based comparison instead of text order.
    ''' Other columns are left to the grid's default comparison. Example: "$9.00" versus "$10.00"
    ''' compares 9 with 10 and returns -1, where text order would put "$10.00" first.
    ''' </summary>
    Private Sub dgInterest_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgInterest.SortCompare
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            Try
                If (e.Column Is colAmount) Or (e.Column Is colOpenBalance) Or (e.Column Is colGroup) Then
                    Dim dec1 As Decimal
                    Dim dec2 As Decimal
                    Dim bOk1 As Boolean = TryCellDecimal(e.CellValue1, dec1)
                    Dim bOk2 As Boolean = TryCellDecimal(e.CellValue2, dec2)

                    ' Blank or unreadable cells sort before all values.
                    If Not (bOk1 And bOk2) Then
                        ' Boolean CompareTo ranks False below True, so an unreadable value against
                        ' a readable one gives -1 (example: "" versus "$5.00"). Two unreadable
                        ' values give 0.
                        e.SortResult = bOk1.CompareTo(bOk2)
                    ElseIf dec1 > dec2 Then
                        e.SortResult = 1
                    ElseIf dec1 < dec2 Then
                        e.SortResult = -1
                    Else
                        e.SortResult = 0
                    End If
                    e.Handled = True
                ElseIf e.Column Is colChargeDate Then
                    Dim dt1 As Date
                    Dim dt2 As Date
                    Dim bOk1 As Boolean = TryCellDate(e.CellValue1, dt1)
                    Dim bOk2 As Boolean = TryCellDate(e.CellValue2, dt2)
                    If bOk1 And bOk2 Then
                        e.SortResult = Date.Compare(dt1, dt2)
                    Else
                        ' Same rule as the numeric columns: a cell that cannot be read as a date
                        ' sorts before one that can.
                        e.SortResult = bOk1.CompareTo(bOk2)
                    End If
                    e.Handled = True
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Removes dollar signs, then converts with CDec under the current culture. A null cell throws
    ''' on ToString and, like any failed conversion, returns False with the result left unset.
    ''' </summary>
    Private Function TryCellDecimal(ByVal value As Object, ByRef result As Decimal) As Boolean
        Try
            result = CDec(value.ToString.Replace("$", ""))
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Charge dates are stored as text in LoadParams, so CDate parses the string under the current
    ''' culture; any conversion error returns False.
    ''' </summary>
    Private Function TryCellDate(ByVal value As Object, ByRef result As Date) As Boolean
        Try
            result = CDate(value)
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub frmInterestList_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Edits a copy of the settings in the column dialog. On OK the new columns and sort replace
    ''' the old, are saved, and are applied at once; cancelling leaves the grid and saved settings
    ''' unchanged.
    ''' </summary>
    Private Sub pbConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbConfigure.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            If mFormSettings IsNot Nothing Then
                Using dlg As frmInterestListColumnConfig = New frmInterestListColumnConfig(mFormSettings.VisibleColumns, mFormSettings.SortString)
                    If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        mFormSettings.VisibleColumns = dlg.ColumnSettings
                        mFormSettings.SortString = dlg.SortString
                        mFormSettings.SaveFormSettings(mFormSettings)
                        SetVisibleColumnsAndOrder()
                    End If
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the settings: the check column goes to display slot 0, each matched column gets its
    ''' saved visibility and DisplayOrder, and the filler column is forced last. Because setting one
    ''' DisplayIndex shifts the others, the final order follows the sequence of the settings list.
    ''' </summary>
    Private Sub SetVisibleColumnsAndOrder()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            For Each Setting As DisplayColumn In mFormSettings.VisibleColumns
                For Each col As DataGridViewColumn In dgInterest.Columns
                    If col Is colProcess Then
                        col.DisplayIndex = 0
                    ElseIf col Is colFill Then
                        col.DisplayIndex = dgInterest.DisplayedColumnCount(True)
                    Else
                        If Setting.ColumnName = col.HeaderText Then
                            col.Visible = Setting.Visible
                            col.DisplayIndex = Setting.DisplayOrder
                        End If
                    End If
                Next
            Next
            ' Placing the filler column after the loop makes it last, whatever the intermediate
            ' positions set inside the loop.
            colFill.DisplayIndex = dgInterest.Columns.Count - 1

            Dim SortColumn As DataGridViewColumn = Nothing
            ' If several headers share the sort text, the last matching column wins. Sorting goes
            ' through the SortCompare handler, so currency and date columns sort by value.
            If mFormSettings.SortString <> "" Then
                For Each col As DataGridViewColumn In dgInterest.Columns
                    If col.HeaderText = mFormSettings.SortString Then
                        SortColumn = col
                    End If
                Next
                If SortColumn IsNot Nothing Then
                    dgInterest.Sort(SortColumn, System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same check state to every grid row's check cell; it does not touch the header
    ''' toggle field.
    ''' </summary>
    Private Sub SetAllChecked(bChecked As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {bChecked}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            For Each row As DataGridViewRow In dgInterest.Rows
                row.Cells(colProcess.Index).Value = bChecked
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Any change to this box checks every row, then forces the box back to checked. If the user
    ''' had unchecked it, forcing it back raises this event once more, which repeats the same work
    ''' and leaves the box checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            SetAllChecked(True)
            chkCheckAll.Checked = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the Check All box: any change unchecks every row, and the box itself is forced
    ''' back to checked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Accounting.Interest", New Object() {sender, e}, False)
        Dim stp As Stopwatch = Stopwatch.StartNew
        Try
            SetAllChecked(False)
            chkUncheckAll.Checked = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stp.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Sub
End Class
