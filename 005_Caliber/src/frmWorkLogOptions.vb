' Lets the user pick clients, maintenance-company employees, report columns and a grouping, then
' builds and shows a grouped work log report. On load, the client and employee lists are filled
' from stored procedures with every entry checked. The column list's order and check states are
' restored from a per-user binary settings file. btnNext_Click first saves those settings, which
' also refreshes DisplayedColumns. It then turns the selections into SQL fragments (select list,
' grouping expression and an extra filter) that become string parameters of the
' LoadMaintCoWorkLogReport procedure behind the report definition. The up and down buttons reorder
' columns, and that order becomes the report's column order.
Imports System.IO
Imports AlmeVo

Public Class frmWorkLogOptions
    ''' <summary>
    ''' Pipe-joined names of the checked columns, in list order. SaveSettings fills it and
    ''' btnNext_Click splits it, so it only reflects the form once SaveSettings has run.
    ''' </summary>
    Public DisplayedColumns As String = ""
    Private Sub frmWorkLogOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Load the clients and employees that will be displayed in the List boxes
        LoadClients()
        LoadEmployees()

        'Load the last settings the user selected
        LoadSettings()

        'Default this to <none>
        cboGroupBy.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Fills clstClients with one ListItem per row of LoadAllClients, showing ClientName and
    ''' carrying ClientID as its value. If SelectFill fails, the list stays empty because it was
    ''' cleared first.
    ''' </summary>
    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim sMessage As String = ""
        Dim sSQL As String = ""

        clstClients.Items.Clear()

        sSQL = "EXEC LoadAllClients"

        If Globals.DT.SelectFill(sSQL, "C", ds, sMessage) Then
            For Each dr As DataRow In ds.Tables("C").Rows
                Dim li As New Common_Objects.ListItem(xNullFunctions.sNull(dr("ClientName"), 0, True), xNullFunctions.iNull(dr("ClientID"), 0, True))
                ' Keeps the whole row on the item so other code can reach the client's fields.
                li.Tag = dr
                ' Items are added checked, so every client is selected by default.
                clstClients.Items.Add(li, True)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills clstEmployees the same way LoadClients fills clients, from
    ''' LoadMaintenanceCompanyEmployees, using Name for display and ID as the value, with every
    ''' entry initially checked.
    ''' </summary>
    Private Sub LoadEmployees()
        Dim ds As New DataSet
        Dim sMessage As String = ""
        Dim sSQL As String = ""

        clstEmployees.Items.Clear()

        sSQL = "EXEC LoadMaintenanceCompanyEmployees"

        If Globals.DT.SelectFill(sSQL, "E", ds, sMessage) Then
            For Each dr As DataRow In ds.Tables("E").Rows
                Dim li As New Common_Objects.ListItem(xNullFunctions.sNull(dr("Name"), 0, True), xNullFunctions.iNull(dr("ID"), 0, True))
                li.Tag = dr
                clstEmployees.Items.Add(li, True)
            Next
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        'This procedure will build the report based on selected options

        'Save the current options to the settings file
        SaveSettings()

        'Variables for the report
        Dim ReportTitle As String = "Work Log"
        ' SortBy is both the grouping expression sent as @GroupBy and, when set, the first
        ' select-list column.
        Dim SortBy As String = ""
        Dim ClientSQL As String = ""
        Dim ColumsSQL As String = ""
        Dim EmpIDValueSQL As String = ""
        Dim GroupListColSel As Integer = 0
        Dim StaticTitle As String = ""

        'This string array is for the clistcolumns
        Dim aColumns() As String

        'Determine the Group By column to use for the report query
        Select Case cboGroupBy.SelectedItem.ToString
            ' Each grouping expression matches the expression of the same-named column below, so
            ' group values read the same as the column text.
            Case "Client"
                SortBy = "c.ClientName"
            Case "Group"
                SortBy = "g.GroupName"
            Case "Category"
                SortBy = "kbc.CategoryName"
            Case "Item"
                SortBy = "kbi.ItemName"
            Case "Assigned To"
                SortBy = "vc.Name"
            Case "Vendor"
                SortBy = "v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + v.Location ELSE '' END"
            Case "Status"
                SortBy = "CASE WHEN p.Status = 0 THEN 'Open' WHEN p.Status = 1 THEN 'Closed' WHEN p.Status = 2 THEN 'Monitored' WHEN p.Status = 3 THEN 'Service Request' ELSE '' END"
            Case "Deadline"
                SortBy = "p.DeadlineDate"
                ' Only deadline grouping passes a static title to the report.
                StaticTitle = "Deadline:  "
            Case Else
                SortBy = ""
        End Select

        'Put the group column first and set the GroupListColSel variable to identify which column to use to group the data
        If SortBy <> "" Then
            ColumsSQL = SortBy
            ' Tells the report to group on the first column, which is the unaliased SortBy
            ' expression added just above.
            GroupListColSel = 1
        End If

        'Build the columns SQL
        aColumns = DisplayedColumns.Split("|"c)
        For intIndex As Integer = 0 To aColumns.Length - 1
            Dim ClientColumnValue As String = ""
            Select Case aColumns(intIndex)


                ' Both the compact and the spaced spellings map to the same column.
                Case "WorkOrderNumber", "Work Order Number"
                    ClientColumnValue = "p.WorkOrderNumber AS [Work Order #]"
                Case "Client"
                    ClientColumnValue = "c.ClientName AS Client"
                Case "Group"
                    ClientColumnValue = "g.GroupName AS [Group]"
                Case "Date"
                    ClientColumnValue = "p.ProblemDate AS [Date]"
                Case "Category"
                    ClientColumnValue = "kbc.CategoryName AS [Category]"
                Case "Item"
                    ClientColumnValue = "kbi.ItemName AS [Item]"
                Case "AssignedTo", "Assigned To"
                    ClientColumnValue = "vc.Name AS [Assigned To]"
                Case "Vendor"
                    ClientColumnValue = "v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + v.Location ELSE '' END AS Vendor"
                Case "Status"
                    ClientColumnValue = "CASE WHEN p.Status = 0 THEN 'Open' WHEN p.Status = 1 THEN 'Closed' WHEN p.Status = 2 THEN 'Monitored' WHEN p.Status = 3 THEN 'Service Request' ELSE '' END AS Status"
                Case "Notes"
                    ClientColumnValue = "dbo.GetProblemNotes(p.ProblemID) AS Notes"
                Case "Deadline"
                    ClientColumnValue = "p.DeadlineDate AS [Deadline]"
                Case Else
                    ' Any other name is read from the v alias as a bracketed identifier, with ]
                    ' doubled so the name stays inside the brackets. "A]B" becomes v.[A]]B].
                    ClientColumnValue = "v.[" & aColumns(intIndex).Replace("]", "]]") & "]"
            End Select

            If ColumsSQL = "" Then
                ColumsSQL = ClientColumnValue
            Else
                ColumsSQL += ", " & ClientColumnValue
            End If
        Next


        'Build the Client SQL
        For intIndex As Integer = 0 To clstClients.Items.Count - 1
            If clstClients.GetItemChecked(intIndex) Then
                If ClientSQL = "" Then
                    ' Checked clients become one parenthesised OR list. With clients 3 and 7
                    ' checked, the result is " AND (c.ClientID = 3 OR c.ClientID = 7)". With none
                    ' checked it stays empty and adds no client condition.
                    ClientSQL = " AND (c.ClientID = " & xNullFunctions.iNull(CType(clstClients.Items.Item(intIndex), Common_Objects.ListItem).Value, 1, True)
                Else
                    ClientSQL &= " OR " & "c.ClientID = " & xNullFunctions.iNull(CType(clstClients.Items.Item(intIndex), Common_Objects.ListItem).Value, 1, True)
                End If
            End If
        Next

        If ClientSQL <> "" Then
            ClientSQL &= ")"
        End If

        'Build the Maint. Cos. Employees SQL
        For intIndex As Integer = 0 To clstEmployees.Items.Count - 1
            If clstEmployees.GetItemChecked(intIndex) Then
                If EmpIDValueSQL = "" Then
                    ' Employee IDs are matched against vc.VContactID and built the same way as the
                    ' client list.
                    EmpIDValueSQL = " AND (vc.VContactID = " & xNullFunctions.iNull(CType(clstEmployees.Items.Item(intIndex), Common_Objects.ListItem).Value, 1, True)
                Else
                    EmpIDValueSQL &= " OR " & "vc.VContactID = " & xNullFunctions.iNull(CType(clstEmployees.Items.Item(intIndex), Common_Objects.ListItem).Value, 1, True)
                End If
            End If
        Next

        If EmpIDValueSQL <> "" Then
            EmpIDValueSQL &= ")"
        Else
            ' With no employee checked, the appended condition can never be true, so the report
            ' returns no rows.
            EmpIDValueSQL = " AND 1 = 2"

        End If

        'Build the parameters
        Dim alParams As New ArrayList
        Dim cmdParams() As System.Data.OleDb.OleDbParameter = Nothing

        ' The client and employee fragments travel together in the single @ClientIDs parameter,
        ' client part first.
        alParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, ClientSQL & EmpIDValueSQL, "@ClientIDs", ParameterDirection.Input, 0))
        alParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, SortBy, "@GroupBy", ParameterDirection.Input, 0))
        alParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, ColumsSQL, "@Columns", ParameterDirection.Input, 0))

        ' Converts the ArrayList into the typed OleDbParameter array the report definition takes.
        cmdParams = CType(alParams.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())

        '**********************************************
        ' Build the report definition and run the report
        '**********************************************
        Dim wlDefinition As New Reports.DataGridReportGroupedWithDetailLine(
            New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), "LoadMaintCoWorkLogReport",
            cmdParams, ReportTitle, SortBy, StaticTitle, Nothing, True, False, GroupListColSel,
            "Notes", chkPageBreak.Checked)

        Dim err As String = ""
        ' RunReport reports failure through err. A non-empty message is shown and the viewer is
        ' not opened.
        wlDefinition.RunReport(err)
        If err <> "" Then
            MessageBox.Show(err, ReportTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ReportGenUtility.Functions.ShowReportViewer(wlDefinition, False)


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboGroupBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGroupBy.SelectedIndexChanged
        ' Page breaks are offered only when a grouping other than the first entry is chosen.
        chkPageBreak.Enabled = cboGroupBy.SelectedIndex > 0
    End Sub

    ''' <summary>
    ''' Rebuilds clstColumns from the saved "name,True|name,False" string. Each record's index
    ''' matches its item index because the list is cleared first. With no file or an empty string,
    ''' the list keeps its existing items.
    ''' </summary>
    Private Sub LoadSettings()
        If File.Exists(Globals.gUserSettingsPath & "wloptions.bin") Then

            Dim f As New FileStream(Globals.gUserSettingsPath & "wloptions.bin", FileMode.Open)

            Dim b As New BinaryReader(f)
            Dim ColumnOptions As String = ""

            'Skip the stream header and the string record header
            f.Seek(22, SeekOrigin.Begin)
            ColumnOptions = b.ReadString()
            f.Close()

            If ColumnOptions <> "" Then
                Dim aColumns() As String
                Dim aDispCol() As String

                clstColumns.Items.Clear()
                aColumns = ColumnOptions.Split("|"c)

                For intLoop As Integer = 0 To aColumns.Length - 1
                    aDispCol = aColumns(intLoop).Split(","c)
                    clstColumns.Items.Add(aDispCol(0))
                    ' CBool reads back the "True"/"False" text that SaveSettings produced from
                    ' Boolean concatenation.
                    clstColumns.SetItemChecked(intLoop, CBool(aDispCol(1)))
                Next
            End If


        End If
    End Sub

    ''' <summary>
    ''' Writes every column with its checked state, in display order, and rebuilds DisplayedColumns
    ''' from the checked ones. FileMode.Create replaces any earlier file.
    ''' </summary>
    Private Sub SaveSettings()
        Dim f As New FileStream(Globals.gUserSettingsPath & "wloptions.bin", FileMode.Create)

        Dim b As New BinaryWriter(f)
        Dim ColumnOptions As String = ""
        DisplayedColumns = ""

        For intLoop As Integer = 0 To clstColumns.Items.Count - 1
            ' Booleans concatenate as "True" or "False", which is the text LoadSettings expects
            ' after each comma.
            If ColumnOptions = "" Then ColumnOptions = clstColumns.Items(intLoop).ToString & "," & clstColumns.GetItemChecked(intLoop) Else ColumnOptions &= "|" & clstColumns.Items(intLoop).ToString & "," & clstColumns.GetItemChecked(intLoop)
            If clstColumns.GetItemChecked(intLoop) Then
                If DisplayedColumns = "" Then
                    DisplayedColumns = clstColumns.Items.Item(intLoop).ToString
                Else
                    DisplayedColumns += "|" & clstColumns.Items.Item(intLoop).ToString
                End If
            End If
        Next

        'Write the options as a single serialized string record
        b.Write(New Byte() {0, 1, 0, 0, 0, 255, 255, 255, 255, 1, 0, 0, 0, 0, 0, 0, 0, 6, 1, 0, 0, 0})
        ' BinaryWriter writes the string with a length prefix, which BinaryReader.ReadString in
        ' LoadSettings depends on.
        b.Write(ColumnOptions)
        b.Write(CByte(11))

        f.Close()
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstColumns.SelectedIndexChanged
        ' Keeps Up disabled on the first row and Down disabled on the last, so the move handlers
        ' never step past either end.
        btnUp.Enabled = clstColumns.SelectedIndex > 0
        btnDown.Enabled = clstColumns.SelectedIndex < clstColumns.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Removing and re-inserting an item loses its check mark, so the state is captured first and
    ''' reapplied at the new position.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Dim idx As Integer = clstColumns.SelectedIndex
        Dim checkstate As Boolean = clstColumns.GetItemChecked(idx)
        Dim col As String = clstColumns.Items(idx).ToString

        clstColumns.Items.RemoveAt(idx)
        clstColumns.Items.Insert(idx - 1, col)
        clstColumns.SetItemChecked(idx - 1, checkstate)
        ' Reselecting the moved item raises SelectedIndexChanged, which refreshes the Up and Down
        ' buttons.
        clstColumns.SelectedIndex = idx - 1
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click, moving the selected column one place down while keeping its check
    ''' state.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Dim idx As Integer = clstColumns.SelectedIndex
        Dim checkstate As Boolean = clstColumns.GetItemChecked(idx)
        Dim col As String = clstColumns.Items(idx).ToString

        clstColumns.Items.RemoveAt(idx)
        clstColumns.Items.Insert(idx + 1, col)
        clstColumns.SetItemChecked(idx + 1, checkstate)
        clstColumns.SelectedIndex = idx + 1
    End Sub

    Private Sub frmWorkLogOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' paint background for this form
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkCheckAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAllClients.CheckedChanged
        ' Forcing the box back to checked makes every click re-run CheckAll. The forced change can
        ' raise this handler once more, which only repeats CheckAll.
        clstClients.CheckAll()
        chkCheckAllClients.Checked = True
    End Sub

    Private Sub chkUncheckAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllClients.CheckedChanged
        ' Forcing the box back to unchecked makes every click clear all clients instead of
        ' toggling.
        clstClients.UnCheckAll()
        chkUncheckAllClients.Checked = False
    End Sub

    Private Sub chkCheckAllCol_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAllCol.CheckedChanged
        ' Same pattern for columns: any click checks every column.
        clstColumns.CheckAll()
        chkCheckAllCol.Checked = True
    End Sub

    Private Sub chkUncheckAllCol_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllCol.CheckedChanged
        ' Any click clears every column check.
        clstColumns.UnCheckAll()
        chkUncheckAllCol.Checked = False
    End Sub

    Private Sub chkCheckAllEmp_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAllEmp.CheckedChanged
        ' Any click checks every employee.
        clstEmployees.CheckAll()
        chkCheckAllEmp.Checked = True
    End Sub

    Private Sub chkUncheckAllEmp_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllEmp.CheckedChanged
        ' Any click clears every employee. With none checked, the report's filter matches no rows.
        clstEmployees.UnCheckAll()
        chkUncheckAllEmp.Checked = False
    End Sub
End Class
