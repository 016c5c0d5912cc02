' Shows a client picker and a filterable grid of that client's accounts, and hands the chosen
' account row to the host through AccountSelected. ConfigureSearchArea fills the client list. Each
' change of client raises ClientChanged and runs LoadCOA, which calls LoadData (runs a stored
' procedure into the COA table of mDS), then LoadDataGrid (sets column order and visibility and
' restores the saved layout), then Search (builds a LIKE filter from tagged text boxes in pnlGL).
' Column choices and the code-versus-name style come from a GLSearchSettings object built from the
' top-level control's name. The shared flags bIsLoading and bSuspendSearch stop grid events and
' text changes from re-running saving or filtering while the control updates itself.
Imports System.Text
Imports System.IO
Imports Common_Objects
Imports AlmeVo


Public Class ucSearchGL
    ''' <summary>
    ''' Zero means no client is chosen; LoadData then runs no query and the grid is left empty.
    ''' </summary>
    Private ClientID As Integer = 0

    ''' <summary>
    ''' Holds the COA table from the last LoadData; it is replaced by a new DataSet on every load.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Result of the last LoadData; it is True as well when no client is chosen and nothing was
    ''' queried.
    ''' </summary>
    Private bSuccess As Boolean = False
    ''' <summary>
    ''' While True, Search exits at once, so text written by the code does not refilter the grid.
    ''' </summary>
    Private bSuspendSearch As Boolean = False
    Private mGLSettings As GLSearchSettings
    ''' <summary>
    ''' Set after Enter raises AccountSelected, so that gvMain_KeyUp swallows the next key release
    ''' in the grid.
    ''' </summary>
    Private bEnterHandled As Boolean = False
    ''' <summary>
    ''' True during LoadDataGrid; it mutes focused-row handling, layout saving and the client-style
    ''' switch while the grid is rebuilt.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Subfolder under the user's ApplicationData folder where grid layouts are stored; see
    ''' GetViewName.
    ''' </summary>
    Private mViewSettingsFolder As String = "Caliber"

    ''' <summary>
    ''' Carries the underlying DataRow of the first selected grid row, not the DataRowView.
    ''' </summary>
    Public Event AccountSelected(ByVal dgr As DataRow)
    Public Event ClearedFilters()
    Public Event ClientChanged()

    Public Sub ConfigureSearchArea()
        ' Settings are created only once here. The fallback name is used when the control is not
        ' yet inside a form, so the settings key still has a value.
        If mGLSettings Is Nothing Then
            If mGLSettings Is Nothing Then
                If Me.TopLevelControl Is Nothing Then
                    mGLSettings = New GLSearchSettings("frmDepositEntry")
                Else
                    mGLSettings = New GLSearchSettings(Me.TopLevelControl.Name)
                End If
            End If
        End If

        Try
            LoadClients()
            cboClients.Focus()

            ' The switch is inverted against the setting: on means names are shown, off means
            ' client codes are shown.
            If mGLSettings.UseClientCode Then
                lblClient.Text = "Client Code:"
                switchClientStyle.IsOn = False
            Else
                lblClient.Text = "Client:"
                switchClientStyle.IsOn = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the client lookup from gCore.Clients, keeping only active clients. The display text
    ''' is the code or the name, as UseClientCode decides. A SelectedClientID above zero is selected
    ''' again after the rebind.
    ''' </summary>
    Private Sub LoadClients(Optional SelectedClientID As Integer = 0)
        Try
            cboClients.Properties.DataSource = Nothing

            Dim dtClients As DataTable = New DataTable()
            dtClients.Columns.Add(New DataColumn("ClientID", GetType(Integer)))
            dtClients.Columns.Add(New DataColumn("Name", GetType(String)))
            dtClients.AcceptChanges()

            ' Without settings and without a host form, nothing is bound and the combo stays
            ' empty.
            If mGLSettings Is Nothing Then
                If Me.TopLevelControl Is Nothing Then
                    Return
                Else
                    mGLSettings = New GLSearchSettings(Me.TopLevelControl.Name)
                End If
            End If

            For Each oClient As Client In gCore.Clients
                If oClient.IsActive = True Then
                    Dim dr As DataRow = dtClients.NewRow()
                    dr("ClientID") = oClient.ClientID
                    If mGLSettings.UseClientCode Then
                        dr("Name") = oClient.Code
                    Else
                        dr("Name") = oClient.Name
                    End If
                    dtClients.Rows.Add(dr)
                End If
            Next

            dtClients.AcceptChanges()

            cboClients.Properties.DataSource = dtClients
            cboClients.Properties.DisplayMember = "Name"
            cboClients.Properties.ValueMember = "ClientID"

            ' Builds the dropdown columns from the bound table; ClientID is then hidden so only
            ' the display text shows.
            Me.cboClients.Properties.PopulateColumns()

            cboClients.Properties.Columns("ClientID").Visible = False

            If SelectedClientID > 0 Then
                cboClients.EditValue = SelectedClientID
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboClients_EditValueChanged(sender As Object, e As EventArgs) Handles cboClients.EditValueChanged
        ' ClientChanged fires before the accounts reload, so handlers run while the grid still
        ' shows the previous client.
        RaiseEvent ClientChanged()
        LoadCOA()
    End Sub

    ''' <summary>
    ''' Turns the combo value into ClientID (0 when empty) and then runs the full load, bind and
    ''' filter sequence.
    ''' </summary>
    Private Sub LoadCOA()
        If cboClients.EditValue IsNot Nothing Then
            ClientID = xNullFunctions.iNull(cboClients.EditValue, 0, True)
        Else
            ClientID = 0
        End If

        gcMain.Text = "Loading data.  Please wait..."

        LoadData()
        LoadDataGrid()
        Search()
    End Sub

    Private Sub cboClients_Enter(sender As Object, e As EventArgs) Handles cboClients.Enter
        Me.cboClients.SelectAll()
    End Sub

    ''' <summary>
    ''' Shared by the credit box and the client combo. Down arrow moves focus to the first grid row
    ''' when rows exist, and the key is marked handled in either case.
    ''' </summary>
    Private Sub txtCredit_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCredit.KeyDown, cboClients.KeyDown
        If e.KeyCode = Keys.Down Then
            If gvMain.RowCount > 0 Then
                gvMain.Focus()
                gvMain.FocusedRowHandle = 0
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub txtCredit_TextChanged(sender As Object, e As EventArgs) Handles txtCredit.TextChanged
        Search()

        lblRows.Text = "Rows = " & gvMain.RowCount
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        ' bSuspendSearch is raised around gvMainItemChanged because writing txtCredit fires
        ' TextChanged, which would otherwise refilter the grid down to the row just focused.
        If Not bIsLoading Then
            bSuspendSearch = True
            gvMainItemChanged()
            bSuspendSearch = False
        End If
    End Sub

    Private Sub gvMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvMain.SelectionChanged
    End Sub

    Private Sub gvMainItemChanged()
        If gvMain.SelectedRowsCount > 0 Then
            Dim dr As DataRow = DirectCast(gvMain.GetRow(gvMain.GetSelectedRows()(0)), DataRowView).Row

            ' Shows "AccountNumber - AccountName". When the account number is empty, the dash
            ' prefix is left out, so only the name appears.
            txtCredit.Text = IIf(xNullFunctions.sNull(dr("AccountNumber"), 0, True) <> "", xNullFunctions.sNull(dr("AccountNumber"), 0, True) & " - ", "") & xNullFunctions.sNull(dr("AccountName"), 0, True)
        End If
    End Sub

    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        If gvMain.SelectedRowsCount > 0 Then
            RaiseEvent AccountSelected(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows()(0)), DataRowView).Row)
        End If
    End Sub

    ''' <summary>
    ''' The first key release after an Enter selection is consumed and clears the flag. Only a later
    ''' Enter raises AccountSelected again.
    ''' </summary>
    Private Sub gvMain_KeyUp(sender As Object, e As KeyEventArgs) Handles gvMain.KeyUp
        If bEnterHandled Then
            bEnterHandled = False
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter And gvMain.SelectedRowsCount > 0 Then
            RaiseEvent AccountSelected(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows()(0)), DataRowView).Row)

            bEnterHandled = True
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces mGLSettings with a new GLSearchSettings for the top-level control's name on every
    ''' call. It does nothing when the control has no host form.
    ''' </summary>
    Public Sub LoadData()
        If Me.TopLevelControl Is Nothing Then
            Exit Sub
        End If


        Dim sError As String = ""
        Dim sSQL As String = ""

        mGLSettings = New GLSearchSettings(Me.TopLevelControl.Name)

        mDS = New DataSet

        ' The stored procedure is called only for a real client, and its result is stored as table
        ' COA.
        If ClientID > 0 Then
            sSQL = "EXEC LoadSearchData_GLAccounts " & ClientID

            bSuccess = DT.SelectFill(sSQL, "COA", mDS, sError)
        Else
            bSuccess = True
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the grid from mDS. With no COA table, for example when ClientID is 0, the grid is
    ''' left unbound with no caption.
    ''' </summary>
    Public Sub LoadDataGrid()
        gcMain.DataSource = Nothing
        gvMain.ActiveFilterString = ""

        ' Raised before any binding, so FocusedRowChanged and ColumnPositionChanged do not react
        ' to the rebuild.
        bIsLoading = True

        txtCredit.Text = ""

        If bSuccess And mDS.Tables("COA") IsNot Nothing Then

            gcMain.Text = "Loading data.  Please wait..."
            Application.DoEvents()

            Dim dt As DataTable = mDS.Tables("COA")

            ' Moves each configured column to its index in ColumnList; names not in the table are
            ' skipped by the null-conditional call.
            For i As Integer = 0 To mGLSettings.ColumnList.Count - 1
                Dim col As DataColumn = dt.Columns(mGLSettings.ColumnList(i))

                col?.SetOrdinal(i)

            Next

            dt.AcceptChanges()

            gcMain.DataSource = dt

            For Each cl As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                cl.Visible = mGLSettings.ColumnList.Contains(cl.FieldName)
            Next

            If gvMain.RowCount > 0 Then
                gcMain.Text = ""
            Else
                gcMain.Text = "No data to display"
            End If

            ' Sizes the columns to their content before a saved layout, if any, replaces the
            ' widths.
            gvMain.BestFitColumns()
        Else
            gcMain.Text = ""
        End If

        gvMain.ClearSelection()
        gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        lblRows.Text = "Rows = " & gvMain.RowCount

        ' A saved layout wins over the order and widths set above; visibility follows ColumnList.
        LoadViewSettings()

        If bSuccess And mDS.Tables("COA") IsNot Nothing Then
            For Each cl As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                cl.Visible = mGLSettings.ColumnList.Contains(cl.FieldName)
            Next
        End If

        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Builds the grid filter from visible TextBox or TextEdit controls in pnlGL that have a Tag
    ''' and non-empty text. Each Tag lists column names separated by "|", and only names in
    ''' ColumnList are used. Columns within one box are OR-ed and boxes are AND-ed. Example: Tag
    ''' "AccountNumber|AccountName" with text "Cash" gives "(AccountNumber LIKE '%Cash%' OR
    ''' AccountName LIKE '%Cash%')".
    ''' </summary>
    Private Sub Search()
        If bSuspendSearch Or mGLSettings Is Nothing Then Exit Sub

        Dim sb As StringBuilder = New StringBuilder

        For Each ctrl As Control In pnlGL.Controls
            ' And binds tighter than Or, so this reads as (visible TextBox) or (visible TextEdit).
            If ctrl.Visible And TypeOf ctrl Is TextBox Or TypeOf ctrl Is DevExpress.XtraEditors.TextEdit And ctrl.Visible Then
                If ctrl.Tag IsNot Nothing Then
                    If ctrl.Text <> "" Then

                        Dim tags() As String = ctrl.Tag.ToString.Split("|")
                        Dim sbColsFilter As StringBuilder = New StringBuilder
                        ' Single quotes are doubled so the text stays inside the quoted LIKE
                        ' pattern; O'Neil becomes O''Neil.
                        Dim sText As String = ctrl.Text.Replace("'", "''")

                        For i As Integer = 0 To tags.Length - 1
                            If mGLSettings.ColumnList.Contains(tags(i)) Then
                                If sbColsFilter.Length = 0 Then
                                    ' Parentheses are added whenever the Tag names more than one
                                    ' column, even if only one of them passes the ColumnList
                                    ' check.
                                    If tags.Length > 1 Then
                                        sbColsFilter.Append("(")
                                    End If
                                    sbColsFilter.Append(tags(i) & " LIKE '%" & sText & "%'")
                                Else
                                    sbColsFilter.Append(" OR " & tags(i) & " LIKE '%" & sText & "%'")
                                End If
                            End If
                        Next

                        If sbColsFilter.Length > 0 Then
                            If tags.Length > 1 Then
                                sbColsFilter.Append(")")
                            End If
                            If sb.Length = 0 Then
                                sb.Append(sbColsFilter.ToString)
                            Else
                                sb.Append(" AND " & sbColsFilter.ToString)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        gvMain.ActiveFilterString = sb.ToString()
        gvMain.BestFitColumns()
        gvMain.ClearSelection()
    End Sub

    ''' <summary>
    ''' Opens the settings dialog for this form. On OK it adopts the returned settings, rebuilds the
    ''' client list and reloads the grid for the current client.
    ''' </summary>
    Private Sub pbGear_Click(sender As Object, e As EventArgs) Handles pbGear.Click


        Dim fr As frmConfigureGLSearch = New frmConfigureGLSearch(Me.TopLevelControl.Name)

        If fr.ShowDialog() = DialogResult.OK Then
            mGLSettings = fr.Settings

            gcMain.Text = "Loading data.  Please wait..."

            ConfigureSearchArea()

            If cboClients.EditValue IsNot Nothing Then
                ClientID = cboClients.EditValue
            Else
                ClientID = 0
            End If

            LoadData()
            LoadDataGrid()

            Search()
        End If
    End Sub

    Private Sub pbClear_Click(sender As Object, e As EventArgs) Handles pbClear.Click
        ClearFilters()
        cboClients.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing unless bClearFilters is True.
    ''' </summary>
    Public Sub StartOver(bClearFilters As Boolean)
        If bClearFilters Then
            ClearFilters()
            Me.txtCredit.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Setting EditValue to a different client raises EditValueChanged and reloads the grid before
    ''' the scan. The scan covers only rows that pass the current filter, and it selects and focuses
    ''' the first row whose AccountID matches.
    ''' </summary>
    Public Sub FindEntry(ByVal ClientID As Integer, ByVal AccountID As Integer)
        If ClientID > 0 Then
            cboClients.EditValue = ClientID
        Else
            cboClients.EditValue = Nothing
        End If

        For i As Integer = 0 To gvMain.RowCount - 1
            If gvMain.GetDataRow(i)("AccountID") = AccountID Then
                gvMain.SelectRow(i)
                gvMain.FocusedRowHandle = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' bSuspendSearch stays on while every box is emptied. Clearing the combo still reloads an
    ''' empty grid through LoadCOA, but its Search call returns early. One Search runs at the end.
    ''' </summary>
    Private Sub ClearFilters()
        bSuspendSearch = True
        For Each ctrl As Control In pnlGL.Controls
            ' Only plain TextBox controls are cleared in the loop; txtCredit is cleared on its own
            ' below.
            If TypeOf ctrl Is TextBox Then
                CType(ctrl, TextBox).Text = ""
            End If
        Next

        cboClients.EditValue = Nothing
        txtCredit.Text = ""

        bSuspendSearch = False

        RaiseEvent ClearedFilters()

        Search()

        lblRows.Text = "Rows = " & gvMain.RowCount
    End Sub

    Public Sub FocusControl()
        cboClients.Focus()
    End Sub

    ''' <summary>
    ''' The focused-row highlight is shown only while the grid itself has focus.
    ''' </summary>
    Private Sub gvMain_GotFocus(sender As Object, e As EventArgs) Handles gvMain.GotFocus
        gvMain.OptionsSelection.EnableAppearanceFocusedRow = True
    End Sub

    Private Sub gvMain_LostFocus(sender As Object, e As EventArgs) Handles gvMain.LostFocus
        gvMain.OptionsSelection.EnableAppearanceFocusedRow = False
    End Sub

    Private Sub txtCredit_EditValueChanged(sender As Object, e As EventArgs) Handles txtCredit.EditValueChanged

    End Sub

#Region "View Settings"

    ''' <summary>
    ''' Looks for the layout file named with the extra suffix, and falls back to the file without a
    ''' suffix when the first is missing. Errors are written to the console and the grid keeps its
    ''' current layout.
    ''' </summary>
    Public Sub LoadViewSettings()
        Try
            If gvMain IsNot Nothing Then
                Dim sPathName As String = ""
                Dim sFileName As String = ""
                Dim sExtraViewSettingString As String = ""

                GetViewName(sPathName, sFileName, sExtraViewSettingString)

                If Directory.Exists(sPathName) Then
                    If Not File.Exists(sPathName & sFileName) Then
                        GetViewName(sPathName, sFileName, "")
                    End If
                End If

                If Directory.Exists(sPathName) Then
                    If File.Exists(sPathName & sFileName) Then
                        gvMain.RestoreLayoutFromXml(sPathName & sFileName)
                    End If
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the layout to the suffixed file, creating the folder if needed. When a suffix is in
    ''' use, the unsuffixed default is also written, but only if it does not exist yet. Errors go to
    ''' the console.
    ''' </summary>
    Public Sub SaveViewSettings()
        Try
            If gvMain IsNot Nothing Then
                Dim sPathName As String = ""
                Dim sFileName As String = ""
                Dim sExtraViewSettingString As String = ""

                GetViewName(sPathName, sFileName, sExtraViewSettingString)

                If Not Directory.Exists(sPathName) Then
                    Directory.CreateDirectory(sPathName)
                End If

                If Directory.Exists(sPathName) Then
                    gvMain.SaveLayoutToXml(sPathName & sFileName)
                End If

                'Save default
                If sExtraViewSettingString <> "" Then
                    GetViewName(sPathName, sFileName, "")
                    If Not File.Exists(sPathName & sFileName) Then
                        gvMain.SaveLayoutToXml(sPathName & sFileName)
                    End If
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the folder and file as separate ByRef outputs. For example, an empty suffix gives
    ''' "ucSearchGL_gvMain_ViewSettings.xml" under ApplicationData\Caliber\ViewSettings\.
    ''' </summary>
    Private Sub GetViewName(ByRef sPathName As String, ByRef sFileName As String, sExtraViewSettingString As String)

        Dim sFolderPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\" + mViewSettingsFolder + "\ViewSettings\"

        Dim sViewFile As String = "_ViewSettings.xml"

        Dim sName As String = String.Format("{0}_{1}{2}{3}", "ucSearchGL", "gvMain", sExtraViewSettingString, sViewFile)

        sPathName = sFolderPath
        sFileName = sName
    End Sub

    'Recursively get the parent of the current control
    Private Sub GetParent(ByRef oPrnt As Object)
        Try

            If oPrnt Is Nothing Then
                oPrnt = Me.Parent
            Else
                'Stop at the first Form or XtraForm or UserControl you find
                If Not TypeOf oPrnt Is Form And Not TypeOf oPrnt Is DevExpress.XtraEditors.XtraForm And Not TypeOf oPrnt Is UserControl Then
                    GetParent(oPrnt)
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

    End Sub


    Private Sub gvMain_Layout(sender As Object, e As EventArgs) Handles gvMain.Layout

    End Sub

    ''' <summary>
    ''' Saves the layout after each user column move; moves made during LoadDataGrid are ignored
    ''' through bIsLoading.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gvMain.ColumnPositionChanged
        If Not bIsLoading Then
            SaveViewSettings()
        End If
    End Sub

#End Region
    Private Sub pbGear_EditValueChanged(sender As Object, e As EventArgs) Handles pbGear.EditValueChanged

    End Sub

    ''' <summary>
    ''' Stores the chosen style in the settings and calls Save. It then rebuilds the client list so
    ''' the display text switches between code and name, and reloads the grid for the selected
    ''' client. Any exception is swallowed.
    ''' </summary>
    Private Sub switchClientStyle_Toggled(sender As Object, e As EventArgs) Handles switchClientStyle.Toggled
        Try

            If bIsLoading Then
                Exit Sub
            End If

            If mGLSettings Is Nothing Then
                mGLSettings = New GLSearchSettings(Me.TopLevelControl.Name)
            End If

            If switchClientStyle.IsOn Then
                mGLSettings.UseClientCode = False
            Else
                mGLSettings.UseClientCode = True
            End If

            mGLSettings.Save()

            gcMain.Text = "Loading data.  Please wait..."

            ConfigureSearchArea()

            If cboClients.EditValue IsNot Nothing Then
                ClientID = cboClients.EditValue
            Else
                ClientID = 0
            End If

            LoadData()
            LoadDataGrid()

            gcMain.Text = ""

            Search()
        Catch ex As Exception

        End Try
    End Sub
End Class
