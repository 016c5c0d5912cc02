' Shows a pick list of rental contacts, lets the user filter it by typing, and returns the chosen
' row's unit account ID as a dialog result. The caller's dataset is read once: LoadSearchDataGrid
' copies its OWNERS rows into a new table held in mDS, binds that table to the grid, and records
' the searchable column names in txtSearch.Tag. Each text change then calls Search, which builds a
' RowFilter from the Tag and the typed text and applies it to that table's DefaultView. Select or
' a double-click reads UnitAccountID from the selected row into mSelectedItemID, which callers
' read through SelectedItem.
Imports ControlsLib
Imports AlmeVo

Public Class frmSearchRentalContacts

    ''' <summary>
    ''' Holds the single flattened OWNERS table bound to the grid; Search filters this copy, so the
    ''' caller's dataset is never filtered.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' When True, Search returns at once and leaves the current filter in place.
    ''' </summary>
    Private bSuspendSearch As Boolean = False
    ''' <summary>
    ''' Stays 0 until btnSelect_Click stores the chosen row's UnitAccountID.
    ''' </summary>
    Private mSelectedItemID As Integer = 0


    Public Sub New(ByVal ds As DataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        mDS = New DataSet
        ' mDS must exist before this call because LoadSearchDataGrid clears and refills its Tables
        ' collection.
        LoadSearchDataGrid(ds)

    End Sub

    Public Sub LoadSearchDataGrid(ByVal ds As DataSet)
        ' Each handler follows the same pattern: log entry, time the body, log and rethrow any
        ' exception, and log the elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ds}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' Resetting the Tag matters because the column list below is built by appending to it;
            ' reloading without this would repeat every field name.
            txtSearch.Tag = "" ' Clear out the tag field.

            ' When ds is Nothing or has no OWNERS table, the grid is left unbound and the Tag
            ' stays empty, so later searches build no clause.
            If ds IsNot Nothing AndAlso ds.Tables("OWNERS") IsNot Nothing Then

                Dim row As DataRow
                Dim nrow As DataRow

                'Create the datatable to show in the dropdown
                Dim dt As New DataTable
                dt.Columns.Add("Account Number", GetType(String))
                dt.Columns.Add("Contact Name", GetType(String))
                dt.Columns.Add("Address1", GetType(String))
                dt.Columns.Add("Address2", GetType(String))
                dt.Columns.Add("Lot Number", GetType(String))
                dt.Columns.Add("Unit Number", GetType(String))
                dt.Columns.Add("Rental Identifier", GetType(String))
                dt.Columns.Add("UnitAccountID", GetType(String))
                dt.Columns.Add("Tenant", GetType(Integer))


                For Each row In ds.Tables("OWNERS").Rows
                    nrow = dt.NewRow
                    ' Each source row becomes one list row for either the tenant or the owner. A
                    ' row whose TenantUnitAccountID yields 0 from the null helper takes the RO
                    ' columns and Tenant 0; a row with TenantUnitAccountID 57 takes the Tenant
                    ' columns, UnitAccountID 57 and Tenant 1.
                    If xNullFunctions.iNull(row("TenantUnitAccountID"), 0, True) = 0 Then
                        nrow("Account Number") = xNullFunctions.sNull(row("ROAccountNumber"), 0, True)
                        nrow("Contact Name") = xNullFunctions.sNull(row("RODisplayName"), 0, True)
                        nrow("UnitAccountID") = xNullFunctions.iNull(row("ROUnitAccountID"), 0, True)
                        nrow("Tenant") = 0
                    Else
                        nrow("Account Number") = xNullFunctions.sNull(row("TenantAccountNumber"), 0, True)
                        nrow("Contact Name") = xNullFunctions.sNull(row("TenantDisplayName"), 0, True)
                        nrow("UnitAccountID") = xNullFunctions.iNull(row("TenantUnitAccountID"), 0, True)
                        nrow("Tenant") = 1
                    End If

                    ' The address, lot, unit and rental identifier columns come from the same
                    ' source columns in both cases.
                    nrow("Address1") = xNullFunctions.sNull(row("Address1"), 0, True)
                    nrow("Address2") = xNullFunctions.sNull(row("Address2"), 0, True)
                    nrow("Lot Number") = xNullFunctions.sNull(row("LotNumber"), 0, True)
                    nrow("Unit Number") = xNullFunctions.sNull(row("UnitNumber"), 0, True)
                    nrow("Rental Identifier") = xNullFunctions.sNull(row("RentalIdentifier"), 0, True)

                    dt.Rows.Add(nrow)
                Next

                ' Only one table is kept, so a second load replaces the first rather than adding
                ' beside it.
                mDS.Tables.Clear()
                dt.TableName = "OWNERS"
                mDS.Tables.Add(dt)

                Me.dgSearch.Visible = True
                ' Clearing the data source first detaches the previous table before the new one is
                ' bound.
                Me.dgSearch.DataSource = Nothing
                dgSearch.Refresh()
                If mDS.Tables("OWNERS") IsNot Nothing Then

                    Dim tbl As DataTable = mDS.Tables("OWNERS")

                    ' Set other visible properties
                    dgSearch.DataSource = tbl

                    ' Hiding matches on col.FieldName. Only columns left visible are added to the
                    ' search list, so UnitAccountID and Tenant are never searched.
                    For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvSearch.Columns

                        Select Case col.FieldName
                            Case "UnitAccountID"
                                col.Visible = False
                            Case "Tenant"
                                col.Visible = False
                        End Select

                        If col.Visible = True Then
                            ' Tag ends up as a pipe-delimited list of the visible columns' FieldNames,
                            ' each followed by "|". For example, columns A and B give "A|B|".
                            ' Search splits on "|" and skips the empty last entry.
                            txtSearch.Tag = txtSearch.Tag.ToString & col.FieldName & "|"
                        End If
                    Next

                End If

            End If    'If Not ds Is Nothing Then


            ' Puts the caret in the search box so typing starts filtering immediately.
            txtSearch.Focus()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' Up or Down in the search box moves focus into the grid and selects row handle 0, the
            ' first row of the current filtered view; with no visible rows the key is left to the
            ' text box.
            If e.KeyCode = Windows.Forms.Keys.Down Or e.KeyCode = Windows.Forms.Keys.Up Then
                'Allow the arrow keys to move up and down in the lookup.
                If Me.gvSearch.RowCount > 0 Then
                    dgSearch.Focus()
                    Me.gvSearch.SelectRow(0)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub


    Private Sub txtSearchVendor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.LostFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' The focus result is computed but not passed anywhere, so this handler changes no
            ' state.
            Dim hasFocus As Boolean = dgSearch.Focused
            If Not hasFocus Then
                If txtSearch.Focused Then
                    hasFocus = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' Runs on every keystroke, so the grid narrows as the user types; clearing the box
            ' gives an empty filter and shows every row again.
            Search()
            Me.dgSearch.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    'Use this function to setup a WHERE filter for our search.
    Private Sub Search()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            If bSuspendSearch Then
                Exit Sub
            End If

            Dim sSearchSQL As New Text.StringBuilder

            Try
                'Get the search fields
                If txtSearch.Tag IsNot Nothing AndAlso Not txtSearch.Text = "" Then
                    ' Single quotes are doubled so the typed text stays inside the quoted LIKE
                    ' literal; O'Ne becomes O''Ne.
                    Dim sSearchText As String = Me.txtSearch.Text

                    If sSearchText.Contains("'") Then
                        sSearchText = sSearchText.Replace("'", "''")
                    End If

                    ' With the seven visible columns the split gives eight entries, the last one
                    ' empty and skipped below.
                    Dim sSearchFields() As String = txtSearch.Tag.ToString.Split("|"c)
                    Dim sSearchFieldSQL As New Text.StringBuilder

                    For i As Integer = 0 To sSearchFields.Length - 1
                        If Not xNullFunctions.sNull(sSearchFields(i), 0, True) = "" Then
                            If sSearchFieldSQL.Length = 0 Then
                                ' Parentheses are added when the split has more than one entry,
                                ' which holds for any Tag ending in a pipe, so the OR group stays
                                ' one unit.
                                If sSearchFields.Length > 1 Then
                                    sSearchFieldSQL.Append("(")
                                End If
                                ' Brackets let names with spaces, such as Account Number, be used
                                ' in the filter. For text ab the result is ([Account Number] LIKE
                                ' '%ab%' OR [Contact Name] LIKE '%ab%' ... ), one term per visible
                                ' column.
                                sSearchFieldSQL.Append("[" & sSearchFields(i) & "] LIKE '%" & sSearchText & "%'")
                            Else
                                sSearchFieldSQL.Append(" OR [" & sSearchFields(i) & "] LIKE '%" & sSearchText & "%'")
                            End If
                        End If
                    Next

                    If sSearchFieldSQL.Length > 0 Then
                        If sSearchFields.Length > 1 Then
                            sSearchFieldSQL.Append(")")
                        End If
                        ' sSearchSQL is still empty when this is reached here, so the field clause
                        ' becomes the whole filter.
                        If sSearchSQL.Length = 0 Then
                            sSearchSQL.Append(sSearchFieldSQL.ToString)
                        Else
                            sSearchSQL.Append(" AND " & sSearchFieldSQL.ToString)
                        End If
                    End If


                End If

                If mDS.Tables("OWNERS") IsNot Nothing Then
                    ' The grid is bound to this table, so it shows the rows of this DefaultView,
                    ' and changing RowFilter updates the grid without rebinding.
                    mDS.Tables("OWNERS").DefaultView.RowFilter = sSearchSQL.ToString
                End If

            Catch ex As Exception
                ' Errors while building or applying the filter, such as an expression RowFilter
                ' rejects, are shown to the user instead of being rethrown, so typing can
                ' continue.
                MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub


    Private Sub gvSearch_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvSearch.RowStyle
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub dgSearch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSearch.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' A double-click takes the same path as the Select button, including its message when
            ' no row is selected.
            btnSelect.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            If gvSearch.SelectedRowsCount > 0 Then
                ' Only the first selected row is used. UnitAccountID is a String column filled
                ' from a numeric value, and it is converted to the Integer field on assignment.
                mSelectedItemID = gvSearch.GetDataRow(gvSearch.GetSelectedRows(0))("UnitAccountID")
                ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the
                ' caller, which can then read SelectedItem.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MsgBox("You have not selected an item.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfTimer As Stopwatch = Stopwatch.StartNew
        Try
            ' mSelectedItemID is left unchanged, so the caller should check for Cancel before
            ' reading SelectedItem.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the Integer unit account ID as Object: 0 until a row has been selected, otherwise
    ''' the value from the row chosen last.
    ''' </summary>
    Public ReadOnly Property SelectedItem() As Object
        Get
            Return mSelectedItemID
        End Get
    End Property

End Class
