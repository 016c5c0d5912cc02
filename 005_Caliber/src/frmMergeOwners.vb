' Shows every non-deleted contact linked to a given set of unit accounts, one grid row per
' contact-to-account link, so the user can pick, column by column, which row's value each owner
' should keep. The constructor stores the account IDs, Load builds the query from them and fills
' table "C" of the shared DataSet, and LoadDataGrid turns each DataRow into a row of
' check-and-text cells. Click handlers keep at most one checked row per column within a grid, and
' double-click edits a cell's text. The owner count spinner adds or removes extra tab pages, each
' holding its own grid with cloned columns, reloaded from the same DataSet and wired to the same
' handlers.
Imports CommonClasses
Imports AlmeVo
Imports CaliberData
Imports System.Drawing
Imports Common_Objects
Imports SharedObjects

Public Class frmMergeOwners
    ''' <summary>
    ''' Unit account IDs from the constructor; the list created here is replaced there, and each
    ''' item is read as an Integer when the WHERE clause is built.
    ''' </summary>
    Private arUA As New ArrayList
    Public Sub New(ar As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        arUA = ar

    End Sub
    ''' <summary>
    ''' Makes the clear-selection and row resize run on the first activation only, not each time the
    ''' form regains focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private Sub frmMergeOwners_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeRows()
        End If
    End Sub
    ''' <summary>
    ''' Widens each check-and-text column to its widest cell, never narrowing below the current
    ''' width; the column type is judged from row 0 alone, and nothing happens on an empty grid.
    ''' </summary>
    Private Sub AdjustColumnWidths()
        If dgMain.Rows.Count > 0 Then
            For Each col As DataGridViewColumn In dgMain.Columns
                If TypeOf dgMain.Rows(0).Cells(col.Index) Is DataGridViewCheckAndTextCell Then
                    Dim iMaxWidth As Integer = col.Width
                    For Each row As DataGridViewRow In dgMain.Rows
                        iMaxWidth = Math.Max(iMaxWidth, DirectCast(row.Cells(col.Index), DataGridViewCheckAndTextCell).Width)
                    Next
                    col.Width = iMaxWidth
                End If
            Next
            dgMain.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Table "C" is filled once in Load and reread by LoadDataGrid for every extra owner tab, so
    ''' all grids show the same rows.
    ''' </summary>
    Private ds As New DataSet
    Private Sub frmMergeOwners_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim selstring As String = GetUnitAccountIDString(arUA)
        Dim errstring As String = ""
        Dim sel As String = ""
        ' Address joins Address1 and a non-blank UnitNumber with a comma, e.g. Address1 "12 Main
        ' St" and UnitNumber "4B" give "12 Main St, 4B". A contact linked to two accounts gives
        ' two rows.
        sel = "SELECT c.*, ua.AccountNumber, u.Address1 + CASE WHEN ISNULL(u.UnitNumber, '') <> '' THEN ', ' + u.UnitNumber ELSE '' END AS Address, l.UnitAccountID " _
            & "FROM Contacts c " _
            & "INNER JOIN LinkContactToUnitAccount l ON c.ContactID = l.ContactID " _
            & "INNER JOIN UnitAccounts ua ON l.UnitAccountID = ua.UnitAccountID " _
            & "INNER JOIN Units u ON ua.UnitID = u.UnitID " _
            & "WHERE c.IsDeleted = 0 AND l.IsDeleted = 0" _
            & selstring
        ' If the fill fails the grid stays empty, and AdjustColumnWidths below then does nothing.
        If DT.SelectFill(sel, "C", ds, errstring) Then
            LoadDataGrid(dgMain)
        End If
        AdjustColumnWidths()
    End Sub
    ''' <summary>
    ''' Clears dg and adds one row per DataRow, keeping the DataRow in the row's Tag; dg must
    ''' already have the 28 columns that indexes 0 to 27 address.
    ''' </summary>
    Private Sub LoadDataGrid(ByRef dg As DataGridView)
        Dim x As Int32 = 0
        ' True only while the first row is built, so the first row's cells start checked and act
        ' as the default choice in every column.
        Dim blnColumnsAdded As Boolean = True
        dg.Rows.Clear()
        For Each row As DataRow In ds.Tables("C").Rows
            Dim gridrow As New DataGridViewRow
            ' Only ContactID is set on this object; the phone and email columns are read from it
            ' rather than from the DataRow.
            Dim c As New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
            gridrow.CreateCells(dg)
            gridrow.Tag = row
            c.ContactID = iNull(row("ContactID"))
            gridrow.Cells(0).Value = sNull(row("AccountNumber"))
            gridrow.Cells(1).Value = sNull(row("Address"))
            ' Odd rows (1, 3, 5 and so on) are flagged as alternate; dgMain_Sorted recomputes the
            ' flag after a sort.
            gridrow.Cells(2) = NewCheckboxCell(sNull(row("DisplayName")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(3) = NewCheckboxCell(sNull(row("Title1")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(4) = NewCheckboxCell(sNull(row("FirstName1")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(5) = NewCheckboxCell(sNull(row("MiddleInitial1")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(6) = NewCheckboxCell(sNull(row("LastName1")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(7) = NewCheckboxCell(sNull(row("Suffix1")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(8) = NewCheckboxCell(sNull(row("Title2")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(9) = NewCheckboxCell(sNull(row("FirstName2")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(10) = NewCheckboxCell(sNull(row("MiddleInitial2")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(11) = NewCheckboxCell(sNull(row("LastName2")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(12) = NewCheckboxCell(sNull(row("Suffix2")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(13) = NewCheckboxCell(sNull(row("Entity")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(14) = NewCheckboxCell(sNull(row("InCareOf")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(15) = NewCheckboxCell(sNull(row("Address1")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(16) = NewCheckboxCell(sNull(row("Address2")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(17) = NewCheckboxCell(sNull(row("City")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(18) = NewCheckboxCell(sNull(row("State")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(19) = NewCheckboxCell(sNull(row("ZipCode")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(20) = NewCheckboxCell(sNull(row("Country")), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(21) = NewCheckboxCell(GetPhoneNumberFromType(c, "Home"), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(22) = NewCheckboxCell(GetPhoneNumberFromType(c, "Work"), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(23) = NewCheckboxCell(GetPhoneNumberFromType(c, "Cell"), blnColumnsAdded, x Mod 2 = 1)
            ' The same phone type as the column before, but for the second name.
            gridrow.Cells(24) = NewCheckboxCell(GetPhoneNumberFromType(c, "Cell", Enums.NameOptions.Name2), blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(25) = NewCheckboxCell(GetPhoneNumberFromType(c, "Other"), blnColumnsAdded, x Mod 2 = 1)
            Dim sEmail As String = ""
            Dim sEmail2 As String = ""
            ' Column 26 gets the first Name1 email and column 27 the first Name2 email; later
            ' matches are ignored, and no match leaves the cell blank.
            For Each eml As EmailAddress In c.EmailAddresses
                If eml.NameOption = Enums.NameOptions.Name1 Then
                    sEmail = eml.Email
                    Exit For
                End If
            Next
            For Each eml As EmailAddress In c.EmailAddresses
                If eml.NameOption = Enums.NameOptions.Name2 Then
                    sEmail2 = eml.Email
                    Exit For
                End If
            Next
            gridrow.Cells(26) = NewCheckboxCell(sEmail, blnColumnsAdded, x Mod 2 = 1)
            gridrow.Cells(27) = NewCheckboxCell(sEmail2, blnColumnsAdded, x Mod 2 = 1)
            dg.Rows.Add(gridrow)
            blnColumnsAdded = False
            x += 1
        Next
        dg.ClearSelection()
        dg.AutoResizeRows()
        dg.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' val is the checked state and alt the alternate-row flag; colour and style come from dgMain's
    ''' default cell style.
    ''' </summary>
    Private Function NewCheckboxCell(ByVal txt As String, ByVal val As Boolean, ByVal alt As Boolean) As DataGridViewCheckAndTextCell
        Dim ob As New DataGridViewCheckAndTextCell
        ob.DataGrid = dgMain
        ob.Text = txt
        ob.Color = dgMain.DefaultCellStyle.ForeColor
        ob.Style = dgMain.DefaultCellStyle
        ob.IsAlternateRow = alt
        ob.Enabled = True
        ob.Value = val
        Return ob
    End Function
    ''' <summary>
    ''' Two IDs give " AND (l.UnitAccountID = a OR l.UnitAccountID = b)", each ID formatted through
    ''' iNull. The parentheses keep the ORs from escaping the IsDeleted conditions. An empty list
    ''' returns an empty string, which leaves the query unfiltered by account.
    ''' </summary>
    Private Function GetUnitAccountIDString(ar As ArrayList) As String
        Dim str As String = ""
        For Each i As Integer In ar
            If str = "" Then str = " AND (l.UnitAccountID = " & iNull(i, 1, True) Else str = str & " OR l.UnitAccountID = " & iNull(i, 1, True)
        Next
        ' The closing parenthesis is added only when one was opened.
        If str <> "" Then str = str & ")"
        Return str
    End Function

    ''' <summary>
    ''' Shared by dgMain and every owner-tab grid. A check works like a radio choice within its
    ''' column of that grid; unchecking leaves the column with no checked row.
    ''' </summary>
    Private Sub dgMain_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        If e.RowIndex >= 0 Then
            Dim dg As DataGridView = sender
            ' Commits the pending checkbox edit first so Value below already holds the new state.
            dg.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
            If TypeOf dg.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewCheckAndTextCell Then
                If dg.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                    UncheckOtherRows(e.RowIndex, e.ColumnIndex, dg)
                End If
                dg.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Touches only the given grid, so each owner tab keeps its own choices independent of the
    ''' others.
    ''' </summary>
    Private Sub UncheckOtherRows(ByVal rowIndex As Integer, ByVal colIndex As Integer, ByRef dg As DataGridView)
        For Each row As DataGridViewRow In dg.Rows
            If row.Index <> rowIndex Then
                row.Cells(colIndex).Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' An empty reply (which InputBox also returns on Cancel) or unchanged text is ignored, so a
    ''' value can't be blanked this way; only the cell text changes, not the DataRow in the row's
    ''' Tag.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim dg As DataGridView = sender
            dg.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
            If TypeOf dg.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewCheckAndTextCell Then
                Dim cell As DataGridViewCheckAndTextCell = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex)
                Dim sNewValue As String = InputBox("Please enter a new value:", "Change Value", cell.Text)
                If sNewValue <> "" And sNewValue <> cell.Text Then
                    cell.Text = sNewValue
                    dg.Refresh()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handling DataError, even with an empty body, keeps the grid from showing its default error
    ''' dialog.
    ''' </summary>
    Private Sub dgMain_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgMain.DataError

    End Sub
    ''' <summary>
    ''' Sorting moves rows, but cells keep their old alternate flag, so it is recomputed from the
    ''' new position: row 0 normal, row 1 alternate, and so on.
    ''' </summary>
    Private Sub dgMain_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgMain.Sorted
        Dim i As Integer = 0
        For Each row As DataGridViewRow In dgMain.Rows
            For Each col As DataGridViewColumn In dgMain.Columns
                If TypeOf row.Cells(col.Index) Is DataGridViewCheckAndTextCell Then
                    DirectCast(row.Cells(col.Index), DataGridViewCheckAndTextCell).IsAlternateRow = (i Mod 2 = 1)
                End If
            Next
            i += 1
        Next
        dgMain.Refresh()
    End Sub
    ''' <summary>
    ''' The menu's Tag identifies the grid: 0 means dgMain, and any other value is the tab page
    ''' index whose Tag holds that grid. Every check-and-text cell in the first selected cell's row
    ''' is checked and cleared in the other rows of the same column.
    ''' </summary>
    Private Sub SelectEntireRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectEntireRowToolStripMenuItem.Click
        Dim dg As DataGridView
        Dim iTag As Integer = DirectCast(DirectCast(sender, ToolStripMenuItem).GetCurrentParent, ContextMenuStrip).Tag
        If iTag = 0 Then dg = dgMain Else dg = tabMain.TabPages(iTag).Tag
        Dim row As DataGridViewRow
        row = dg.Rows(dg.SelectedCells(0).RowIndex)
        For Each col As DataGridViewColumn In dg.Columns
            If TypeOf row.Cells(col.Index) Is DataGridViewCheckAndTextCell Then
                row.Cells(col.Index).Value = True
                UncheckOtherRows(row.Index, col.Index, dg)
            End If
        Next
        dg.Refresh()
    End Sub

    ''' <summary>
    ''' Cancelling when nothing is selected guarantees that SelectedCells(0) exists when the menu
    ''' item runs.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim dg As DataGridView
        Dim iTag As Integer = DirectCast(sender, ContextMenuStrip).Tag
        If iTag = 0 Then dg = dgMain Else dg = tabMain.TabPages(iTag).Tag
        If dg.SelectedCells.Count = 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Tab count minus one is the number of extra owner tabs beside the primary one.
    ''' </summary>
    Private Sub nudOwners_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudOwners.ValueChanged
        If nudOwners.Value < tabMain.TabPages.Count - 1 Then
            ' Each pass removes the page at index Value+1, because later pages shift down after a
            ' removal; e.g. with Value 1 and four pages, index 2 is removed twice, leaving two
            ' pages. Handlers are detached before a page is dropped.
            For i As Integer = Convert.ToInt32(nudOwners.Value + 1) To tabMain.TabPages.Count - 1
                Dim tp As TabPage = tabMain.TabPages(Convert.ToInt32(nudOwners.Value + 1))
                With DirectCast(tp.Tag, DataGridView)
                    RemoveHandler .DataError, AddressOf dgMain_DataError
                    RemoveHandler .CellContentClick, AddressOf dgMain_CellContentClick
                    RemoveHandler .ContextMenuStrip.Opening, AddressOf ContextMenuStrip1_Opening
                    RemoveHandler .ContextMenuStrip.Items(0).Click, AddressOf SelectEntireRowToolStripMenuItem_Click
                End With
                tp.Tag = Nothing
                tabMain.TabPages.Remove(tp)
            Next
        ElseIf nudOwners.Value > tabMain.TabPages.Count - 1 Then

            ' E.g. with two pages and Value 3, i runs from 2 to 3 and adds "Owner 3" and "Owner
            ' 4", making the page count Value+1.
            For i As Integer = tabMain.TabPages.Count To Convert.ToInt32(nudOwners.Value)
                Dim tp As New TabPage("Owner " & i + 1)
                Dim dg As New DataGridView
                tp.Padding = tpPrimary.Padding
                tp.UseVisualStyleBackColor = tpPrimary.UseVisualStyleBackColor

                tp.Tag = dg
                AddHandler dg.DataError, AddressOf dgMain_DataError
                AddHandler dg.CellContentClick, AddressOf dgMain_CellContentClick

                With dg
                    .AllowUserToAddRows = dgMain.AllowUserToAddRows
                    .AllowUserToDeleteRows = dgMain.AllowUserToDeleteRows
                    .AllowUserToResizeColumns = dgMain.AllowUserToResizeColumns
                    .AllowUserToResizeRows = dgMain.AllowUserToResizeRows
                    .AlternatingRowsDefaultCellStyle = dgMain.AlternatingRowsDefaultCellStyle
                    .BackgroundColor = dgMain.BackgroundColor
                    .CellBorderStyle = dgMain.CellBorderStyle
                    .ColumnHeadersHeightSizeMode = dgMain.ColumnHeadersHeightSizeMode
                    ' Each grid gets its own one-item menu tagged with its page index i, which
                    ' stays valid because pages are only ever removed from the end.
                    .ContextMenuStrip = New ContextMenuStrip
                    .ContextMenuStrip.Items.Add(SelectEntireRowToolStripMenuItem.Text)
                    .ContextMenuStrip.Tag = i
                    .DefaultCellStyle = dgMain.DefaultCellStyle
                    .Dock = DockStyle.Fill
                    .MultiSelect = dgMain.MultiSelect
                    .RowHeadersVisible = dgMain.RowHeadersVisible
                    .RowTemplate = dgMain.RowTemplate
                    .SelectionMode = dgMain.SelectionMode

                    AddHandler dg.ContextMenuStrip.Opening, AddressOf ContextMenuStrip1_Opening
                    AddHandler dg.ContextMenuStrip.Items(0).Click, AddressOf SelectEntireRowToolStripMenuItem_Click

                    ' Cloned columns give the new grid the layout LoadDataGrid expects; the grid
                    ' is then reloaded, so its first row starts fully checked.
                    For Each col As DataGridViewColumn In dgMain.Columns
                        dg.Columns.Add(col.Clone)
                    Next
                    LoadDataGrid(dg)
                End With

                tp.Controls.Add(dg)
                tabMain.TabPages.Add(tp)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The primary tab maps to dgMain; any other tab holds its grid in Tag.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Dim dg As DataGridView
        If tabMain.SelectedTab Is tpPrimary Then dg = dgMain Else dg = tabMain.SelectedTab.Tag
        dg.ClearSelection()
        dg.AutoResizeRows()
    End Sub
    ''' <summary>
    ''' Nothing is written here; OK only closes a form shown with ShowDialog and reports the result
    ''' to the caller.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Fills the client area with the themed gradient on every repaint.
    ''' </summary>
    Private Sub frmMergeOwners_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
