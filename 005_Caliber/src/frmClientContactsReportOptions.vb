Imports System
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports Serilog
Imports Serilog.Context
Imports System.ComponentModel
Imports System.IO
Imports System.Resources
Imports System.Windows.Forms
Imports CommonClasses
Imports SharedObjects
Imports Newtonsoft.Json

Public Class frmClientContactsReportOptions
#Region " Class Variables"
    Private arGroups As New List(Of ListItem)
    Private arContacts As New List(Of ClientContact)
#End Region

    ''' <summary>
    ''' Both lists are kept by reference and read at Load and on every group check, so neither may
    ''' be Nothing.
    ''' </summary>
    Public Sub New(ByVal arG As List(Of ListItem), ByVal arC As List(Of ClientContact))

        ' Init components
        InitializeComponent()

        ' Set form icon
        Me.Icon = SharedObjects.Globals.Favicon

        ' Store groups
        arGroups = arG

        ' Store contacts
        arContacts = arC
    End Sub

    ''' <summary>
    ''' LoadSettings must run last. It matches saved groups against the items LoadGroups added, and
    ''' it keeps LoadColumns' rows when no columns were saved.
    ''' </summary>
    Private Sub frmClientContactsReportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Populate Groups list
        LoadGroups()

        ' Populate Columns datagrid
        LoadColumns()

        ' Load any saved settings
        LoadSettings()
    End Sub

#Region " Class Subroutines and Functions"

    ''' <summary>
    ''' The "No Group Assigned" item is always last and has value 0. Settings store groups by Text,
    ''' so this caption is what gets saved for it.
    ''' </summary>
    Private Sub LoadGroups()
        ' Clear group list
        clstGroups.Items.Clear()

        ' Loop through group collection
        For Each lItem As ListItem In arGroups
            ' Add group to list
            clstGroups.Items.Add(lItem)
        Next

        ' Add no group option
        clstGroups.Items.Add(New ListItem("No Group Assigned", 0))
    End Sub

    ''' <summary>
    ''' Default rows, all checked, in the default report order. The second cell is the column key
    ''' written to and matched in saved settings. The third cell is the editable header text.
    ''' </summary>
    Private Sub LoadColumns()
        ' Clear columns datagrid
        dgMain.Rows.Clear()

        ' Create new row
        Dim row As New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Name", "Name")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Title", "Title")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "MgmtCoAddress", "Management Company Address")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Address", "Mailing Address")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Office", "Work Phone")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Home", "Home Phone")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Cell", "Cell")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "Email", "Email")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "StartDate", "Date Taking Office")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)

        ' Create new row
        row = New DataGridViewRow()

        ' Add cells to row
        row.CreateCells(dgMain, True, "EndDate", "Term Expire Date")

        ' Add row to datagrid view
        dgMain.Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Rebuilds the titles list from scratch and keeps earlier checks by text. It runs from
    ''' ItemCheck, before the clicked group's state changes, so GetItemChecked still reports the old
    ''' state for that group. The index from ItemCheck marks the changing item, and newValue is
    ''' used for it instead. Titles from every contact in arContacts are listed only when at least
    ''' one group counts as checked, with each distinct text listed once. An empty title and a
    ''' contact in no group both show as "[Blank Title]". A title checked before the rebuild stays
    ''' checked only if the same text is listed again.
    ''' </summary>
    Private Sub LoadTitles(ByVal changingIndex As Integer, ByVal newValue As Boolean)
        ' Create list of old checked items
        Dim arOldItems As New ArrayList

        ' Loop through list box items
        For a As Integer = 0 To clstTitles.Items.Count - 1
            ' Check if item is selected
            If clstTitles.GetItemChecked(a) = True Then
                ' Add item to array if checked
                arOldItems.Add(clstTitles.Items.Item(a).ToString)
            End If
        Next

        ' Clear items from titles list box
        clstTitles.Items.Clear()

        ' Loop through list box items
        For c As Integer = 0 To clstGroups.Items.Count - 1
            ' Check if item is selected
            If ((clstGroups.GetItemChecked(c) = True) And (changingIndex <> c)) Or ((changingIndex = c) And (newValue = True)) Then
                ' Loop through contacts
                For Each mContact In arContacts
                    ' loop through groups
                    For Each gMembership In mContact.MemberOf
                        ' Check if title is blank
                        Dim titleText As String = IIf(gMembership.Title = "", "[Blank Title]", gMembership.Title)

                        ' Check if entry is already in the list
                        If Not clstTitles.Items.Contains(titleText) Then
                            ' Add title to list box
                            clstTitles.Items.Add(titleText)
                        End If
                    Next

                    ' Check if contact belongs to no groups
                    If (mContact.MemberOf.Count = 0) And (clstTitles.Items.Contains("[Blank Title]") = False) Then
                        ' Add blank title item to list
                        clstTitles.Items.Add("[Blank Title]")
                    End If
                Next
            End If
        Next

        ' Loop through old items array
        For d As Integer = 0 To arOldItems.Count - 1
            ' Loop through titles collection
            For e As Integer = 0 To clstTitles.Items.Count - 1
                ' Check for matching value
                If arOldItems.Contains(clstTitles.Items.Item(e).ToString) Then
                    ' Set checked value
                    clstTitles.SetItemChecked(e, True)
                End If
            Next
        Next
    End Sub

#Region " Button Handlers"
    ''' <summary>
    ''' ItemCheck is raised before the new state is applied, so the new value has to be passed in.
    ''' SetItemChecked in LoadSettings raises it as well.
    ''' </summary>
    Private Sub clstGroups_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstGroups.ItemCheck
        ' Refresh titles list removing any unchecked items
        ' and adding any newly checked groups
        LoadTitles(e.Index, CBool(e.NewValue))
    End Sub

    ''' <summary>
    ''' DialogResult is set only after SaveSettings returns, so a failed write never closes the
    ''' dialog with OK.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Verify at least one group is selected
        If clstGroups.CheckedItems.Count = 0 Then
            ' Only groups are required. An empty titles selection or no checked columns still
            ' passes.
            MsgBox("You have not selected any groups to display, no report data will exist in this configuration. Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Save settings
        SaveSettings()

        ' Set exit value
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Set exit value
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so Cancel and blank input are both ignored and a
    ''' header never becomes empty. Renaming a header also ticks the row's include box.
    ''' </summary>
    Private Sub ChangeColumnHeaderTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChangeColumnHeaderTextToolStripMenuItem.Click
        ' Make sure a selection has been made
        If dgMain.SelectedRows.Count > 0 Then
            ' Store selected row
            Dim row As DataGridViewRow = dgMain.SelectedRows(0)

            ' Prompt user for new header text
            Dim strText As String = InputBox("What is the new column header text?", "Enter New Header Text", row.Cells(colLabel.Index).Value)

            ' Update label and refresh grid
            If (strText <> "") And (strText <> row.Cells(colLabel.Index).Value) Then
                ' Update label text
                row.Cells(colLabel.Index).Value = strText

                ' Select row
                row.Cells(colCheck.Index).Value = True

                ' Refresh grid
                dgMain.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same bounds as dgMain_SelectionChanged. The move handlers do no index checks of
    ''' their own and rely on these items being disabled on the top and bottom rows.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Disable move up/down toolstrip items
        MoveUpToolStripMenuItem.Enabled = False
        MoveDownToolStripMenuItem.Enabled = False

        ' Check if a row is selected
        If dgMain.SelectedRows.Count > 0 Then
            ' Enable move up button if row not at top
            If dgMain.SelectedRows(0).Index > 0 Then
                MoveUpToolStripMenuItem.Enabled = True
            End If

            ' Enable move down button if row not at bottom
            If dgMain.SelectedRows(0).Index < (dgMain.Rows.Count - 1) Then
                MoveDownToolStripMenuItem.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Assumes the selected row is not the first; at index 0 the insert position would be -1.
    ''' </summary>
    Private Sub MoveUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuItem.Click
        ' Check if row is selected
        If dgMain.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Get row object
        Dim row = dgMain.SelectedRows.Item(0)

        ' Get row index
        Dim index As Integer = row.Index

        ' Remove row
        dgMain.Rows.Remove(row)

        ' Insert row
        dgMain.Rows.Insert(index - 1, row)
    End Sub

    ''' <summary>
    ''' Assumes the selected row is not the last, which the Opening handler ensures by disabling
    ''' this item there.
    ''' </summary>
    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        ' Check if row is selected
        If dgMain.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Get row object
        Dim row = dgMain.SelectedRows.Item(0)

        ' store the calculated row index
        Dim index As Integer = row.Index

        ' Remove existing row
        dgMain.Rows.Remove(row)

        ' Insert row
        dgMain.Rows.Insert(index + 1, row)
    End Sub

    ''' <summary>
    ''' Guarded only by btnUp being disabled on the top row. Reselecting the moved row raises
    ''' SelectionChanged, which sets the arrows for its new position.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        ' Make sure at least one row is selected
        If dgMain.SelectedRows.Count > 0 Then
            ' Get selected row
            Dim oRow As DataGridViewRow = dgMain.SelectedRows(0)

            ' store the calculated row index
            Dim iRowIndex As Integer = oRow.Index

            ' Remove existing row
            dgMain.Rows.Remove(oRow)

            ' Insert row
            dgMain.Rows.Insert(iRowIndex - 1, oRow)

            ' Refresh datagrid
            dgMain.Refresh()

            ' Reset row selection
            oRow.Cells(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Guarded only by btnDown being disabled on the bottom row.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        ' Make sure at least one row is selected
        If dgMain.SelectedRows.Count > 0 Then
            ' Get selected row
            Dim oRow As DataGridViewRow = dgMain.SelectedRows(0)

            ' store the calculated row index
            Dim iRowIndex As Integer = oRow.Index

            ' Remove existing row
            dgMain.Rows.Remove(oRow)

            ' Insert row
            dgMain.Rows.Insert(iRowIndex + 1, oRow)

            ' Refresh datagrid
            dgMain.Refresh()

            ' Reset row selection
            oRow.Cells(0).Selected = True
        End If
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        ' Disable move up/down buttons
        btnUp.Enabled = False
        btnDown.Enabled = False

        ' Check if a row is selected
        If dgMain.SelectedRows.Count > 0 Then
            ' Enable move up button if row not at top
            If dgMain.SelectedRows(0).Index > 0 Then
                btnUp.Enabled = True
            End If

            ' Enable move down button if row not at bottom
            If dgMain.SelectedRows(0).Index < (dgMain.Rows.Count - 1) Then
                btnDown.Enabled = True
            End If

        End If
    End Sub
#End Region

#Region " Load/Save Settings"
    ''' <summary>
    ''' Writes JSON to ccro.bin in the user settings folder and replaces the file each time. Groups
    ''' are stored by display Text and titles by their text, which is how LoadSettings looks them
    ''' up. Each column is stored as name|header|check in grid order, for example Office|Work Phone
    ''' followed by its check value. A "|" in the header text makes that entry get skipped on load.
    ''' </summary>
    Private Sub SaveSettings()
        ' Create settings object
        Dim clientContactSettings = New ClientContactReportOptions

        ' Loop through groups checked list box
        For a As Integer = 0 To clstGroups.Items.Count - 1
            ' Check if group is selected
            If clstGroups.GetItemChecked(a) AndAlso TypeOf clstGroups.Items(a) Is ListItem Then
                ' Add group title to collection
                clientContactSettings.Groups.Add(CType(clstGroups.Items(a), ListItem).Text)
            End If
        Next

        ' Loop through title checked list box
        For a As Integer = 0 To clstTitles.Items.Count - 1
            ' Check if title is selected
            If clstTitles.GetItemChecked(a) Then
                ' Add title to collection
                clientContactSettings.Titles.Add(clstTitles.Items.Item(a).ToString)
            End If
        Next

        ' Add columns to settings
        For Each row As DataGridViewRow In dgMain.Rows
            ' Create column settings profile and add it to collection
            clientContactSettings.Columns.Add((row.Cells(colColumnName.Index).Value & "|" & row.Cells(colLabel.Index).Value & "|" & bNull(row.Cells(colCheck.Index).Value, 0)))
        Next

        ' Add report title to profile
        clientContactSettings.ReportTitle = txtReportTitle.Text

        ' Add client name preference to profile
        clientContactSettings.ShowClientName = chkShowClientName.Checked

        ' Add sub title preference to profile
        clientContactSettings.ShowSubTitle = chkSubTitle.Checked

        ' Add sub title text to profile
        clientContactSettings.SubTitle = txtSubTitle.Text

        ' Add show date value to profile
        clientContactSettings.ShowDate = chkShowDate.Checked

        ' Add show summary value to profile
        clientContactSettings.ShowSummary = chkShowSummary.Checked

        ' Clear report title when client name is shown instead
        If chkShowClientName.Checked = True Then
            ' Saved empty when the client name takes the title's place; on load the flag, not this
            ' text, decides what is shown.
            clientContactSettings.ReportTitle = ""
        End If

        ' Clear sub title text when sub title is not shown
        If chkSubTitle.Checked = False Then
            clientContactSettings.SubTitle = ""
        End If

        ' Create a stream to hold the serialized information
        Dim fs As New FileStream(Globals.gUserSettingsPath & "ccro.bin", FileMode.Create)

        ' Create writer object
        Dim sw As New StreamWriter(fs)

        ' Write setting values to stream
        sw.Write(JsonConvert.SerializeObject(clientContactSettings))

        ' Close the stream
        sw.Close()
    End Sub

    Private Sub LoadSettings()
        ' file stream
        Dim fsRead As FileStream = Nothing

        ' contact settings object
        Dim clientContactSettings As ClientContactReportOptions = Nothing

        ' Check if file exists
        If File.Exists(Globals.gUserSettingsPath & "ccro.bin") Then
            ' Attempt to open file
            Try
                ' set the filestream to the settings file in read mode
                fsRead = New FileStream(Globals.gUserSettingsPath & "ccro.bin", FileMode.Open)

                ' load our preferences object from the settings file
                Dim srRead As New StreamReader(fsRead)
                ' Malformed JSON or a failed read lands in the catch before any control is
                ' touched, so the form keeps the defaults set up by Load.
                clientContactSettings = JsonConvert.DeserializeObject(Of ClientContactReportOptions)(srRead.ReadToEnd())

                ' close and remove the filestream buffer
                fsRead.Flush()
                fsRead.Close()

                ' Uncheck all groups
                For a As Integer = 0 To clstGroups.Items.Count - 1
                    clstGroups.SetItemChecked(a, False)
                Next

                ' Uncheck all titles
                For a As Integer = 0 To clstTitles.Items.Count - 1
                    clstTitles.SetItemChecked(a, False)
                Next

                ' Loop through group collection
                For a As Integer = 0 To clientContactSettings.Groups.Count - 1
                    ' Loop through groups listbox
                    For b As Integer = 0 To clstGroups.Items.Count - 1
                        ' Check if item matches stored groups
                        If CType(clstGroups.Items.Item(b), ListItem).Text = clientContactSettings.Groups.Item(a).ToString Then
                            ' Select and check item
                            clstGroups.SelectedIndex = b
                            ' The ItemCheck raised here passes index b, so LoadTitles treats this
                            ' item as the changing one and reads its new value rather than its stale
                            ' state. Groups are matched by Text, and saved names with no matching
                            ' item are ignored. Groups must be restored before titles, because the
                            ' titles list is only filled by these rebuilds.
                            clstGroups.SetItemChecked(b, True)

                            ' Exit for loop
                            Exit For
                        End If
                    Next
                Next

                ' Loop through title collection
                For a As Integer = 0 To clientContactSettings.Titles.Count - 1
                    ' Loop through titles listbox
                    For b As Integer = 0 To clstTitles.Items.Count - 1
                        ' Check if item matches stored titles
                        If clstTitles.Items(b).ToString = clientContactSettings.Titles(a).ToString Then
                            ' Select and check item
                            clstTitles.SetItemChecked(b, True)

                            ' Exit for loop
                            Exit For
                        End If
                    Next
                Next

                ' Init new datagrid row
                Dim row As DataGridViewRow = Nothing

                ' check if columns are saved in settings file
                If clientContactSettings.Columns.Count > 0 Then
                    ' Clear datagrid
                    dgMain.Rows.Clear()

                    ' Loop through column settings
                    For a As Integer = 0 To clientContactSettings.Columns.Count - 1
                        ' Parse column settings
                        Dim columnSettings() As String = clientContactSettings.Columns(a).ToString.Split("|")

                        ' Make sure there are three settings (column name, column label, column selection)
                        If columnSettings.Length = 3 Then
                            ' Once saved columns exist they replace the default rows entirely.
                            ' Order, headers and check marks then come from the file, and a column
                            ' missing from it is not shown. A Fax entry is dropped, ignoring case
                            ' and surrounding spaces. Entries that do not split into exactly three
                            ' parts are skipped, including any whose header text contains "|".
                            If sNull(columnSettings(0), , True).Trim.ToLower <> "fax" Then
                                ' Save settings to datagrid
                                row = New DataGridViewRow
                                ' Cell order follows the grid's column order (check, column name,
                                ' header text), the same as in LoadColumns.
                                row.CreateCells(dgMain, bNull(columnSettings(2), , True), sNull(columnSettings(0), , True), sNull(columnSettings(1), , True))
                                dgMain.Rows.Add(row)
                            End If
                        End If
                    Next
                End If

                ' Set report title option
                If clientContactSettings.ShowClientName = True Then
                    chkShowClientName.Checked = True
                    txtReportTitle.Text = ""
                Else
                    chkShowClientName.Checked = False
                    txtReportTitle.Text = clientContactSettings.ReportTitle
                    ' The box starts disabled in the designer. It is enabled only here and when
                    ' the client name option is cleared.
                    txtReportTitle.Enabled = True

                    ' Make sure txt box isn't empty
                    If txtReportTitle.Text = "" Then
                        ' An empty saved title is replaced by this default whenever the client
                        ' name option is off, so an empty title does not carry over between
                        ' sessions.
                        txtReportTitle.Text = "Client Contact Report"
                    End If
                End If

                ' Set sub title option
                chkSubTitle.Checked = clientContactSettings.ShowSubTitle
                If clientContactSettings.ShowSubTitle = True Then
                    txtSubTitle.Text = clientContactSettings.SubTitle
                Else
                    ' The designer's default subtitle text survives only when no settings have
                    ' been loaded, since a hidden subtitle is also saved empty.
                    txtSubTitle.Text = ""
                End If

                ' Set show date option
                chkShowDate.Checked = clientContactSettings.ShowDate

                ' Set show summary option
                chkShowSummary.Checked = clientContactSettings.ShowSummary
            Catch ex As Exception
                If fsRead IsNot Nothing Then
                    fsRead.Flush()
                    fsRead.Close()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clearing the option re-enables the box but does not restore earlier text. An empty title is
    ''' saved as is and replaced by the default on the next load.
    ''' </summary>
    Private Sub chkShowClientName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowClientName.Click
        ' Check state of show client name option
        If chkShowClientName.Checked Then
            txtReportTitle.Enabled = False
            txtReportTitle.Text = ""
        Else
            txtReportTitle.Enabled = True
        End If
    End Sub
#End Region
#End Region

    Private Sub frmClientContactsReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' The box starts checked in the designer and is forced back to checked, so it keeps looking
    ''' checked and each change acts as a check-all command.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        ' Check all items
        clstGroups.CheckAll()

        ' Check the check all box
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Starts unchecked and is forced back to unchecked, so each change acts as an uncheck-all
    ''' command.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        ' Uncheck all items
        clstGroups.UnCheckAll()

        ' Uncheck the uncheck all box
        chkUncheckAll.Checked = False
    End Sub

    ''' <summary>
    ''' Same pattern as chkCheckAll, applied to the titles list.
    ''' </summary>
    Private Sub chkTitleCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitleCheckAll.CheckedChanged
        ' Check all items
        clstTitles.CheckAll()

        ' Check the check all box
        chkTitleCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Same pattern as chkUncheckAll, applied to the titles list.
    ''' </summary>
    Private Sub chkTitleUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkTitleUncheckAll.CheckedChanged
        ' Uncheck all items
        clstTitles.UnCheckAll()

        ' Uncheck the uncheck all box
        chkTitleUncheckAll.Checked = False
    End Sub
End Class
