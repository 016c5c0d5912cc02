' Runs the vendor search strip and results grid on the vendor management form, and saves window
' and grid-column settings. Typing in a search box runs Search, which turns each visible, tagged
' text box into a grid filter expression and shows the results panel just below the search panel.
' Picking a result by double-click or Enter calls SelectVendor, which moves the vendor tree to
' that vendor. ConfigureSearchArea decides which boxes are shown, so it must run before Search,
' because Search ignores hidden boxes. Saving a vendor sets the shared bReload flag, which decides
' the dialog result when the embedded vendor control asks the form to close.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports APApplicationLayer
Imports APClasses
Imports LoggingService
Imports Common_Objects
Imports CommonObjects.AP
Imports CommonClasses
Imports AlmeVo
Imports Integrations
Imports SharedObjects

Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    <Serializable()>
    Partial Private Class Settings
        Inherits FormSettings

        Private mGroupVendors As Boolean
        Private mShowSearch As Boolean
        ''' <summary>
        ''' Default window size, used until a saved value replaces it.
        ''' </summary>
        Private mSize As Size = New Size(808, 612)
        Private mLocation As New Point(0, 0)
        Private mMaximized As Boolean = False
        Private mScreen As String
        Private mShowInactive As Boolean = False

        ''' <summary>
        ''' Each setter saves at once by passing the whole object to SaveFormSettings, so setting
        ''' several properties in a row saves several times.
        ''' </summary>
        Public Property GroupVendors() As Boolean
            Get
                Return mGroupVendors
            End Get
            Set(ByVal Value As Boolean)
                mGroupVendors = Value
                SaveFormSettings(Me)
            End Set
        End Property

        Public Property ShowSearch() As Boolean
            Get
                Return mShowSearch
            End Get
            Set(ByVal Value As Boolean)
                mShowSearch = Value
                SaveFormSettings(Me)
            End Set
        End Property

        Public Property Size() As Size
            Get
                Return mSize
            End Get
            Set(ByVal Value As Size)
                mSize = Value
                SaveFormSettings(Me)
            End Set
        End Property

        Public Property Location() As Point
            Get
                Return mLocation
            End Get
            Set(ByVal Value As Point)
                mLocation = Value
                SaveFormSettings(Me)
            End Set
        End Property

        Public Property Maximized() As Boolean
            Get
                Return mMaximized
            End Get
            Set(ByVal Value As Boolean)
                mMaximized = Value
                SaveFormSettings(Me)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Closes the form when the embedded vendor control raises CloseForm, and tells the caller
    ''' whether vendor data changed while the form was open.
    ''' </summary>
    Private Sub uVend_CloseForm() Handles uVend.CloseForm
        ' Every handler uses the same wrapper: log entry, time the body, log and rethrow any
        ' exception, then log the elapsed time. GetMethod with NonPublic or Instance and an empty
        ' parameter array finds this private parameterless method for the logger.
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(uVend_CloseForm), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "AP.Manage Vendors", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' bReload is set only by uVend_Saved. So OK means at least one save added, renamed or
            ' flagged a vendor for reload, and Cancel means nothing needs refreshing.
            If bReload Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            Me.Close()
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(uVend_CloseForm), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(uVend_CloseForm), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Shows only the search boxes named in the vendor search settings, sizes the search panel and
    ''' puts focus in the first shown box.
    ''' </summary>
    Public Sub ConfigureSearchArea()
        ' This method is Public, so the plain GetMethod(name, types) overload finds it; the
        ' private handlers need explicit NonPublic binding flags instead.
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(ConfigureSearchArea), New Type() {}), "AP.Manage Vendors", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rowHeight As Integer
            Dim buttonHeight As Integer
            Dim buttonTop As Integer
            Dim intColumn As Integer

            ' Returns before changing anything when the form has no top-level window above it, so
            ' FirstControl, box visibility and the panel height all keep their old values.
            If Me.TopLevelControl Is Nothing Then
                Exit Sub
            End If

            buttonTop = Me.Width - 22
            rowHeight = 1
            ' Reset so focus goes only to a box shown in this pass, never to one hidden since the
            ' last call.
            FirstControl = Nothing

            ' Settings are created here on first use, under the "frmMain" key, when nothing has
            ' supplied them yet.
            If mVSSettings Is Nothing Then
                mVSSettings = New VendorSearchSettings("frmMain")
            End If

            ' Both boxes are hidden first, so a box dropped from SearchBoxList stays hidden and
            ' Search skips it.
            txtVendor.Visible = False
            lblVendor.Visible = False
            txtActivityType.Visible = False
            lblActivityType.Visible = False

            If mVSSettings IsNot Nothing Then
                For Each FieldName In mVSSettings.SearchBoxList
                    Select Case FieldName
                        Case "Vendor"
                            Me.txtVendor.Visible = True
                            Me.lblVendor.Visible = True
                            ' Vendor always takes focus when it is listed, whatever its place in
                            ' the list.
                            FirstControl = Me.txtVendor
                        Case "ActivityType"
                            Me.txtActivityType.Visible = True
                            Me.lblActivityType.Visible = True
                            ' ActivityType gets focus only when Vendor is absent, so the result
                            ' does not depend on list order.
                            If Not mVSSettings.SearchBoxList.Contains("Vendor") Then FirstControl = Me.txtActivityType
                    End Select
                Next
            End If

            ' rowHeight is fixed at 1, so the height is 64 + (1 - 1) * 36 = 64. Each extra row
            ' would add 36 pixels.
            pnlSearch.Height = 64 + (((rowHeight) - 1) * 36)
            ' The computed height is kept in pnlSearchHeight for other code on this form.
            pnlSearchHeight = Me.pnlSearch.Height
            pnlSearch.Refresh()


            If FirstControl IsNot Nothing Then FirstControl.Focus()

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(ConfigureSearchArea), New Type() {}), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(ConfigureSearchArea), New Type() {}), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Empties every text box on the search panel, then shows the grid's current row count.
    ''' </summary>
    Private Sub ClearFilters()
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(ClearFilters), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "AP.Manage Vendors", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            For Each c As Control In pnlSearch.Controls
                If TypeOf c Is DevExpress.XtraEditors.TextEdit Then
                    ' When the text really changes, this raises the TextChanged handler on the two
                    ' search boxes, which runs Search again.
                    CType(c, DevExpress.XtraEditors.TextEdit).Text = ""
                End If
            Next
            lblRows.Text = "Rows = " & gvMain.RowCount
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(ClearFilters), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(ClearFilters), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the Down arrow move from a search box into the results grid.
    ''' </summary>
    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles txtActivityType.KeyDown, txtVendor.KeyDown
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(TextBox_KeyDown), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(KeyEventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The RowCount check keeps focus in the box when the filter matched nothing, because
            ' there is no row handle 0 to focus.
            If e.KeyCode = Keys.Down AndAlso gvMain.RowCount > 0 Then
                gvMain.Focus()
                gvMain.FocusedRowHandle = 0
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(TextBox_KeyDown), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(KeyEventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(TextBox_KeyDown), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(KeyEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Hides the results panel when focus leaves the vendor box, unless focus went to a grid row or
    ''' to another search box.
    ''' </summary>
    Private Sub txtVendor_LostFocus(sender As Object, e As EventArgs) Handles txtVendor.LostFocus
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(txtVendor_LostFocus), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            'First see if we currently have a vendor selected and no filter set
            Dim bFocus As Boolean
            ' When the grid holds focus on a data row (handle zero or more), the user has moved
            ' into the results. In that case the panel stays open.
            bFocus = (gvMain.FocusedRowHandle >= 0 AndAlso gvMain.GridControl.ContainsFocus)

            'Next, double check that no controls on panel are focused
            If bFocus = False Then
                ' Covers the case where focus moved from the vendor box to the activity-type box.
                ' The panel must stay open so typing there still shows results.
                For Each c As Control In pnlSearch.Controls
                    If TypeOf c Is DevExpress.XtraEditors.TextEdit Then
                        If c.Focused = True Then
                            bFocus = True
                            Exit For
                        End If
                    End If
                Next
            End If

            ' The panel is hidden only when neither the grid rows nor any search box holds focus.
            If bFocus = False Then
                pnlSearchResults.Visible = False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(txtVendor_LostFocus), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(txtVendor_LostFocus), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Re-filters on every keystroke in either search box, then updates the row label from the
    ''' filtered grid.
    ''' </summary>
    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs) Handles txtActivityType.TextChanged, txtVendor.TextChanged
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(TextBox_TextChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Search()
            lblRows.Text = "Rows = " & gvMain.RowCount
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(TextBox_TextChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(TextBox_TextChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter expression from the visible search boxes, applies it to gvMain and shows the
    ''' results panel.
    ''' </summary>
    Private Sub Search()
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(Search), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "AP.Manage Vendors", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' bSuspendSearch lets other code change box text without a filter pass for each
            ' change.
            If bSuspendSearch Then Exit Sub
            ' The results panel is placed directly under the search panel and given the same
            ' width, so it drops down from the boxes.
            pnlSearchResults.Location = New Point(pnlSearch.Left, pnlSearch.Bottom)
            pnlSearchResults.Width = pnlSearch.Width
            ' Fixed height of 250 pixels, whatever the number of matching rows.
            pnlSearchResults.Height = 250
            pnlSearchResults.Visible = True
            pnlSearchResults.BringToFront()


            'Build search filter
            Dim sb As New Text.StringBuilder

            For Each box As Control In pnlSearch.Controls
                ' Hidden boxes are skipped even if they still hold text, so a box removed by
                ' ConfigureSearchArea never filters.
                If TypeOf box Is DevExpress.XtraEditors.TextEdit And box.Visible = True Then
                    ' The Tag holds one or more grid field names separated by "|". A box with no
                    ' Tag never adds to the filter.
                    If box.Tag IsNot Nothing Then
                        If box.Text <> "" Then
                            Dim strValue As String
                            strValue = box.Text
                            ' Doubling each single quote keeps the text inside the quoted LIKE
                            ' literal. For example, O'Neil becomes O''Neil.
                            If strValue.Contains("'") = True Then
                                strValue = strValue.Replace("'", "''")
                            End If
                            Dim arFields() As String
                            arFields = box.Tag.ToString.Split("|"c)

                            'Build filter for a particular box.text
                            Dim sb2 As New Text.StringBuilder

                            ' Example: Tag "Name|Code" with text "ab" gives (Name LIKE '%ab%' OR
                            ' Code LIKE '%ab%'). A single field gives Name LIKE '%ab%' without
                            ' parentheses.
                            For i As Integer = 0 To arFields.Length - 1
                                If sb2.Length = 0 Then
                                    If arFields.Length > 1 Then sb2.Append("(")
                                    sb2.Append(arFields(i) & " LIKE '%" & strValue & "%'")
                                Else
                                    sb2.Append(" OR " & arFields(i) & " LIKE '%" & strValue & "%'")
                                End If
                            Next

                            If sb2.Length > 0 Then
                                If arFields.Length > 1 Then sb2.Append(")")
                                ' Boxes are joined with AND, so a row must match every filled box.
                                ' It may match any field within one box.
                                If sb.Length = 0 Then
                                    sb.Append(sb2.ToString)
                                Else
                                    sb.Append(" AND " & sb2.ToString)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' With every box empty the string is empty, which removes the filter and shows all
            ' rows.
            gvMain.ActiveFilterString = sb.ToString
            gvMain.BestFitColumns()
            ' Clears the selection so SelectVendor acts only on a row picked after this filter was
            ' applied.
            gvMain.ClearSelection()
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(Search), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(Search), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the grid selects the first selected row's vendor. The cast assumes the grid
    ''' rows are DataRowView items.
    ''' </summary>
    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(gvMain_DoubleClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If gvMain.GetSelectedRows().Count > 0 Then
                Dim vRow As System.Data.DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows()(0)), System.Data.DataRowView).Row
                SelectVendor(vRow)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(gvMain_DoubleClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(gvMain_DoubleClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the grid does the same as a double-click. It runs on KeyUp and needs at least one
    ''' selected row.
    ''' </summary>
    Private Sub gvMain_KeyUp(sender As Object, e As KeyEventArgs) Handles gvMain.KeyUp
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(gvMain_KeyUp), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(KeyEventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            If gvMain.GetSelectedRows.Count > 0 And e.KeyCode = Keys.Enter Then
                Dim vRow As System.Data.DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows()(0)), System.Data.DataRowView).Row
                SelectVendor(vRow)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(gvMain_KeyUp), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(KeyEventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(gvMain_KeyUp), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(KeyEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the visible column order whenever the user moves a grid column.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gvMain.ColumnPositionChanged
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(gvMain_ColumnPositionChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' bSuspendColumnPersist lets code rearrange columns without overwriting the saved
            ' layout.
            If bSuspendColumnPersist Then Exit Sub
            If mVSSettings IsNot Nothing Then
                'First, set column settings
                Dim arColumns As New List(Of String)
                ' VisibleColumns lists columns in their on-screen order, and that order is what
                ' gets saved.
                For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.VisibleColumns
                    arColumns.Add(c.FieldName)
                Next
                ' An empty list is never saved, so a moment with no visible columns cannot wipe
                ' the stored layout.
                If arColumns.Count <> 0 Then
                    mVSSettings.ColumnList = arColumns
                    mVSSettings.Save()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(gvMain_ColumnPositionChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(gvMain_ColumnPositionChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the vendor tree to the vendor in the given grid row and closes the results panel.
    ''' </summary>
    Private Sub SelectVendor(row As DataRow)
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(SelectVendor), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(DataRow)}, Nothing), "AP.Manage Vendors", New Object() {row}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            pnlSearchResults.Visible = False

            Dim intVendorID
            ' The row's VendorID value goes through xNullFunctions.iNull before it is used as the
            ' tree lookup key.
            intVendorID = xNullFunctions.iNull(row("VendorID"), 0, True)
            Dim tnSelect As DevExpress.XtraTreeList.Nodes.TreeListNode
            ' The tree is searched by its VendorID field, so the grid and the tree must use the
            ' same ID values.
            tnSelect = tvMain.FindNodeByFieldValue("VendorID", intVendorID)

            tvMain.FocusedNode = tnSelect
            ' Focus moves to the tree, so the search box's LostFocus check finds no focused grid
            ' row or box.
            tvMain.Focus()
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(SelectVendor), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(DataRow)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(SelectVendor), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(DataRow)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the search to show every row and hides the results panel.
    ''' </summary>
    Private Sub pbClear_Click(sender As Object, e As EventArgs) Handles pbClear.Click
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(pbClear_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ClearFilters()
            ' Search runs explicitly because clearing boxes that are already empty raises no
            ' TextChanged, and the empty filter must still be applied.
            Search()
            ' Hidden after Search, because Search always makes the panel visible.
            pnlSearchResults.Visible = False
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(pbClear_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(pbClear_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the search configuration dialog and, on OK, rebuilds the search area and grid from the
    ''' new settings.
    ''' </summary>
    Private Sub pbGear_Click(sender As Object, e As EventArgs) Handles pbGear.Click
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(pbGear_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Using disposes the dialog after its settings have been read.
            Using frm As New frmConfigureVendorSearch(Me.Name)

                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    mVSSettings = frm.Settings
                    gcMain.Text = "Loading data.  Please wait..."
                    ' The order matters: boxes are shown or hidden first, the grid is reloaded
                    ' with the new settings, and Search then re-applies the box text to the fresh
                    ' data.
                    ConfigureSearchArea()
                    LoadDataGrid()
                    ' The loading caption on gcMain is cleared only after LoadDataGrid returns. If
                    ' that call throws, the caption stays.
                    gcMain.Text = ""
                    Search()
                End If
            End Using
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(pbGear_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(pbGear_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window size once, after the user finishes resizing.
    ''' </summary>
    Private Sub frmDXMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(frmDXMain_ResizeEnd), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            'Save the form settings
            fSettings.Size = Me.Size
            fSettings.SaveFormSettings(fSettings)
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(frmDXMain_ResizeEnd), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(frmDXMain_ResizeEnd), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Updates the active-vendor list after a save that adds a vendor, renames one or asks for a
    ''' reload, then rebuilds the vendor list.
    ''' </summary>
    Private Sub uVend_Saved(v As Vendor, bIsNew As Boolean, bNameChanged As Boolean, bNeedsReload As Boolean) Handles uVend.Saved
        MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod(NameOf(uVend_Saved), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Vendor), GetType(Boolean), GetType(Boolean), GetType(Boolean)}, Nothing), "AP.Manage Vendors", New Object() {v, bIsNew, bNameChanged, bNeedsReload}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            'A vendor has been saved.  Update the vendor dropdown list
            If bIsNew Or bNameChanged Or bNeedsReload Then
                ' Active vendors are added only when not already present, so a repeat save makes
                ' no duplicate. Inactive vendors are removed from the list.
                If v.IsActive Then
                    If Not arActiveVendors.Contains(v) Then
                        arActiveVendors.Add(v)
                    End If
                Else
                    arActiveVendors.Remove(v)
                End If

                ' The list is rebuilt from arActiveVendors after the add or remove, so the change
                ' shows at once.
                LoadVendorList(Nothing)

                'set flag that this form should be reloaded
                bReload = True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod(NameOf(uVend_Saved), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Vendor), GetType(Boolean), GetType(Boolean), GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            MethodTimeLogger.Log(GetType(frmDXMain).GetMethod(NameOf(uVend_Saved), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Vendor), GetType(Boolean), GetType(Boolean), GetType(Boolean)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub
End Class
