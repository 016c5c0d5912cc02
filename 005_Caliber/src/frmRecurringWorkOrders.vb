''' <summary>
''' Lets the user filter recurring maintenance items by client, category, last-used date and
''' schedule window, and turn chosen items into new dated maintenance items. LoadLists fills the two
''' checked lists at load. LoadRecurringWO then rebuilds the grid from the lists' check states and
''' the two option boxes, passing one combined SQL filter fragment to LoadAllRecurringWOs, and each
''' filter change calls it again. Generating copies a listed item into a new recurring record with a
''' fresh work order number, clears the recurring flag on the source and copies its recurring notes,
''' so the new record takes the source's place in the list. The fields bIsLoading, bCheckChange,
''' curCIdx and curCatIdx coordinate the list check events with LoadRecurringWO.
''' </summary>
Public Class frmRecurringWorkOrders

    ''' <summary>
    ''' True until Load finishes and again while the check-all handlers set items, so the ItemCheck
    ''' handler skips reloading the grid during those times.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Makes the Activated handler run its grid setup only on the first activation.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Value the next click on the checkbox column header writes to every row; it starts False, so
    ''' the first click unchecks all rows, matching the initial "Uncheck All" tooltip.
    ''' </summary>
    Private bSelect As Boolean = False
    ''' <summary>
    ''' Index of the client item whose check is changing, or -1; LoadRecurringWO reads that item's
    ''' state inverted, because ItemCheck fires before the new state is stored.
    ''' </summary>
    Private curCIdx As Integer = -1
    Private curCatIdx As Integer = -1
    ''' <summary>
    ''' Set only while the check-all and uncheck-all handlers reload, when every item already holds
    ''' its new state, so LoadRecurringWO takes all states as they stand.
    ''' </summary>
    Private bCheckChange As Boolean = False

    Private Sub frmRecurringWorkOrders_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            dgMain.ClearSelection()

            dgMain.AutoResizeColumns()

            dgMain.Focus()

            bIsFirst = False
        End If
    End Sub

    Private Sub frmRecurringWorkOrders_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Column 0 is the row check box column; its header shows one symbol-font character and
        ' works as a check/uncheck-all toggle through dgMain_ColumnHeaderMouseClick.
        dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "£"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

        ' Lists must be filled before LoadRecurringWO, which builds its filter from their check
        ' states; with no checked items the grid would come up empty.
        LoadLists()
        LoadRecurringWO()

        ' The cut-off defaults to the first day of the current month; it only filters when
        ' chkLastUsedBefore is checked.
        dpLastUsedBefore.Value = New Date(Now.Year, Now.Month, 1)

        ' From here on, list checks and filter changes reload the grid.
        bIsLoading = False
    End Sub

    Private Sub LoadLists()
        Dim ds As New DataSet
        Dim sCount As String = ""
        Dim sSQL As String = ""


        clstClients.Items.Clear()
        clstCategories.Items.Clear()

        ' Clients come from LoadAllAssignedClients for the current user; each is added checked, so
        ' by default every assigned client is in the filter.
        sSQL = "EXEC [LoadAllAssignedClients] " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

        If Globals.DT.SelectFill(sSQL, "Clients", ds, sCount) Then
            For Each r As DataRow In ds.Tables("Clients").Rows
                Dim li As Common_Objects.ListItem = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(r("ClientName"), 0, True), AlmeVo.xNullFunctions.iNull(r("ClientID"), 0, True))
                ' The source row is kept on the item; LoadRecurringWO only reads its Value.
                li.Tag = r
                clstClients.Items.Add(li, True)
            Next
        End If

        sSQL = "EXEC LoadRecurringWOCategories"
        ' The same DataSet holds both results under separate table names.
        If Globals.DT.SelectFill(sSQL, "Cat", ds, sCount) Then
            For Each r As DataRow In ds.Tables("Cat").Rows
                Dim li As Common_Objects.ListItem = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(r("Category"), 0, True), AlmeVo.xNullFunctions.iNull(r("CategoryID"), 0, True))
                clstCategories.Items.Add(li, True)
            Next
        End If

        ' Value 0 stands for items with no category: LoadRecurringWO matches it against
        ' RecInvCategoryID = 0 and IS NULL.
        Dim k As Common_Objects.ListItem = New Common_Objects.ListItem("<none>", 0)
        clstCategories.Items.Add(k, True)
    End Sub


    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' Writes bSelect to every row, then flips it, so the tooltip names what the next click
            ' will do; e.g. the first click sets all to False and the tooltip becomes Check All.
            For Each row As DataGridViewRow In dgMain.AllRows
                dgMain.SetCellValue(row, 0, bSelect)
            Next
            bSelect = Not bSelect
            dgMain.SetColHeaderTag(0, bSelect)
            If bSelect = True Then
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If

        End If
    End Sub

    Private Sub LoadRecurringWO()

        Dim sClientWhere As String = ""
        Dim sCatWhere As String = ""
        Dim sLastUsedWhere As String = ""
        Dim sAbbrev As String = ""
        Dim ds As New DataSet
        Dim sCount As String = ""
        Dim sSQL As String = ""

        dgMain.ClearDG()

        ' An item counts as checked when it shows checked and is not the item being toggled, or
        ' when it is the toggled item and still shows unchecked, because ItemCheck runs before the
        ' list stores the new state; bCheckChange turns this off after bulk changes. E.g. client 2
        ' checked and client 5 being checked now give " AND (p.ClientID = 2 OR p.ClientID = 5)".
        For i As Integer = 0 To clstClients.Items.Count - 1
            If (clstClients.GetItemChecked(i) = True And (curCIdx <> i Or bCheckChange = True)) Or (clstClients.GetItemChecked(i) = False And (curCIdx = i And bCheckChange = False)) Then
                With CType(clstClients.Items.Item(i), Common_Objects.ListItem)
                    If sClientWhere = "" Then
                        sClientWhere = " AND (p.ClientID = " & AlmeVo.xNullFunctions.iNull(.Value, 1, True)
                    Else
                        sClientWhere = sClientWhere & " OR p.ClientID = " & AlmeVo.xNullFunctions.iNull(.Value, 1, True)
                    End If
                End With
            End If
        Next


        If sClientWhere <> "" Then
            sClientWhere = sClientWhere & ")"
        Else
            ' No client selected yields a condition that is never true, so the grid comes up empty
            ' rather than unfiltered.
            sClientWhere = " AND 1 = 2"
        End If

        For i As Integer = 0 To clstCategories.Items.Count - 1
            If (clstCategories.GetItemChecked(i) = True And (curCatIdx <> i Or bCheckChange = True)) Or (clstCategories.GetItemChecked(i) = False And (curCatIdx = i And bCheckChange = False)) Then
                With CType(clstCategories.Items.Item(i), Common_Objects.ListItem)
                    If sCatWhere = "" Then
                        sCatWhere = " AND (p.RecInvCategoryID = " & AlmeVo.xNullFunctions.iNull(.Value, 1, True)
                    Else
                        sCatWhere = sCatWhere & " OR p.RecInvCategoryID = " & AlmeVo.xNullFunctions.iNull(.Value, 1, True)
                    End If
                    If .Value = 0 Then
                        sCatWhere = sCatWhere & " OR p.RecInvCategoryID IS NULL"
                    End If
                End With
            End If
        Next

        If sCatWhere <> "" Then
            sCatWhere = sCatWhere & ")"
        Else
            sCatWhere = " AND 1 = 2"
        End If

        If chkLastUsedBefore.Checked = True Then
            ' Generated items get the posting date as ProblemDate, so this keeps items last
            ' generated before the cut-off.
            sLastUsedWhere = " AND p.ProblemDate < " & AlmeVo.xNullFunctions.dNull(dpLastUsedBefore.Value, 1, True)
        End If

        If chkSchedule.Checked = True Then
            ' Keeps items with no schedule start (null or on/before 1/1/2000) and those for which
            ' the database function IsTodayInScheduleWindow returns 1.
            sAbbrev = " AND (ISNULL(p.SchStartDate, '1/1/2000') <= '1/1/2000' OR (SELECT dbo.IsTodayInScheduleWindow(p.SchFrequency, p.SchStartDate, p.SchEndType, p.SchEndDate, p.ProblemDate)) = 1)"
        End If

        ' All fragments are joined into one string and passed as the procedure's single argument.
        sSQL = "EXEC LoadAllRecurringWOs " & AlmeVo.xNullFunctions.sNull(sClientWhere & sCatWhere & sLastUsedWhere & sAbbrev, 1, True)

        If Globals.DT.SelectFill(sSQL, "Inv", ds, sCount) Then
            For Each r As DataRow In ds.Tables("Inv").Rows
                Dim row As New ControlsLib.DJDataGridViewRow
                ' Each grid row carries its MaintenanceProblem in Tag; the remove and generate
                ' actions read it from there.
                Dim l As New Common_Objects.MaintenanceProblem(r)
                row.Tag = l

                ' The leading True fills column 0, so every loaded row starts checked for
                ' btnGenerateInvoices.
                row.CreateCells(dgMain, True, AlmeVo.xNullFunctions.sNull(r("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(r("Location"), 0, True), AlmeVo.xNullFunctions.sNull(r("KBCatName"), 0, True), AlmeVo.xNullFunctions.sNull(r("KBItemName"), 0, True), AlmeVo.xNullFunctions.sNull(r("Vendor"), 0, True), AlmeVo.xNullFunctions.sNull(r("Category"), 0, True), CDate(AlmeVo.xNullFunctions.dNull(r("ProblemDate"), 0, True)).ToShortDateString)
            Next
        End If

        dgMain.SetProperties()
        ' Column 0 is excluded from sorting, since its header click is the check toggle.
        dgMain.DisableSortingForColumn(0)
    End Sub

    Private Sub clstClients_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clstClients.ItemCheck, clstCategories.ItemCheck
        If bIsLoading Then
            Return
        End If
        ' One handler serves both lists; it records the selected index of the list that fired and
        ' clears the other's, and LoadRecurringWO treats that index as the item changing state.
        Select Case sender.name
            Case "clstClients"
                curCIdx = clstClients.SelectedIndex
                curCatIdx = -1
            Case "clstCategories"
                curCatIdx = clstCategories.SelectedIndex
                curCIdx = -1
        End Select

        ' Reloads on every single check; the new check state is not stored yet, hence the index
        ' bookkeeping above.
        LoadRecurringWO()
    End Sub

    Private Sub RemoveFromRecurringListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveFromRecurringListToolStripMenuItem.Click
        Dim asql As String = ""

        ' Only the first selected row is removed.
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to remove this Memorized Maintenance Item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Removal") = MsgBoxResult.Yes Then
                Dim error_msg As String = ""

                Dim p As Common_Objects.MaintenanceProblem = CType(dgMain.SelectedRows.Item(0).Tag, Common_Objects.MaintenanceProblem)

                ' Removal only clears the recurring flag and category on the record and stamps the
                ' modifier; the record itself stays.
                asql = "UPDATE MaintenanceProblems SET Recurring = 0, RecInvCategoryID = 0, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE ProblemID = " & AlmeVo.xNullFunctions.iNull(p.ProblemID, 1, True)

                Globals.DT.Update(asql, error_msg)
                ' On failure the row stays in the grid.
                If error_msg <> "" Then
                    MsgBox(error_msg, MsgBoxStyle.Critical, "Remove Failed")
                    Exit Sub
                End If

                dgMain.RemoveRow(dgMain.SelectedRows.Item(0))
            End If
        End If
    End Sub

    Private Sub GenerateMaintItemToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GenerateMaintItemToolStripMenuItem.Click
        Dim p As Common_Objects.MaintenanceProblem
        Dim PostingDate As Date = Today()


        If dgMain.SelectedRows.Count > 0 Then
            ' Generates from the first selected row only, whatever its check box shows.
            p = CType(dgMain.SelectedRows.Item(0).Tag, Common_Objects.MaintenanceProblem)

            Dim frmDate As New SharedObjects.frmSelectDate("Please select the Inspection Date")
            If frmDate.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PostingDate = frmDate.SelectedDate

                GenerateThisMaintenanceItem(p, PostingDate)

                ' Reloaded because generation un-flags the source and adds a new recurring record.
                LoadRecurringWO()

                MsgBox("This maintenance item has been generated.", MsgBoxStyle.Information, "Generate Maintenance Item Complete")
            End If
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        RemoveFromRecurringListToolStripMenuItem.Enabled = False
        GenerateMaintItemToolStripMenuItem.Enabled = False
        If dgMain.SelectedRows.Count > 0 Then
            RemoveFromRecurringListToolStripMenuItem.Enabled = True
            GenerateMaintItemToolStripMenuItem.Enabled = True
        End If

    End Sub

    Private Sub chkLastUsedBefore_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkLastUsedBefore.CheckedChanged
        ' The date picker is only editable while its filter is on.
        dpLastUsedBefore.Enabled = chkLastUsedBefore.Checked

        LoadRecurringWO()
    End Sub

    Private Sub dpLastUsedBefore_CloseUp(sender As Object, e As System.EventArgs) Handles dpLastUsedBefore.CloseUp
        LoadRecurringWO()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnGenerateInvoices_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerateInvoices.Click
        Dim bDone As Boolean = False
        Dim p As Common_Objects.MaintenanceProblem
        Dim PostingDate As Date = Today()

        Dim frmDate As New SharedObjects.frmSelectDate("Please select the Inspection Date")
        Dim k As Integer = 0

        If frmDate.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PostingDate = frmDate.SelectedDate

            ' Every row whose column 0 check is set is generated with the same inspection date;
            ' the grid is reloaded once after the loop.
            For Each r As DataGridViewRow In dgMain.AllRows
                If AlmeVo.xNullFunctions.bNull(dgMain.GetCellValue(r, 0), 0, True) Then
                    p = CType(r.Tag, Common_Objects.MaintenanceProblem)

                    GenerateThisMaintenanceItem(p, PostingDate)

                    bDone = True
                    k += 1
                End If
            Next

            ' k only picks singular or plural wording; nothing is reloaded or reported when no
            ' rows were checked.
            If bDone Then
                LoadRecurringWO()
                MsgBox(IIf(k = 1, "This maintenance item has", "These maintenance items have") & " been generated.", MsgBoxStyle.Information, "Generate Maintenance Items Complete")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the next occurrence of template p: copies its fields into a new record dated
    ''' PostingDate, saves it, then moves the recurring flag off p and copies p's recurring notes
    ''' onto the new record.
    ''' </summary>
    Private Sub GenerateThisMaintenanceItem(p As Common_Objects.MaintenanceProblem, PostingDate As Date)

        Dim k As New Common_Objects.MaintenanceProblem
        Dim error_msg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        k.ClientID = p.ClientID
        k.CreatedBy = p.CreatedBy
        k.CreatedByName = p.CreatedByName
        ' The deadline is today, not the posting date.
        k.DeadlineDate = Today()
        k.Description = p.Description
        k.Estimate = p.Estimate
        k.FixedCost = p.FixedCost
        k.HomeownerBillable = p.HomeownerBillable
        k.PrintInvoiceOnly = p.PrintInvoiceOnly
        k.GroupID = p.GroupID
        k.Inspector = p.Inspector
        k.InspectorID = p.InspectorID
        k.JobLocation = p.JobLocation
        k.KBCatID = p.KBCatID
        k.KBCatName = p.KBCatName
        k.KBItemID = p.KBItemID
        k.KBItemName = p.KBItemName
        k.Latitude = p.Latitude
        k.LocX = p.LocX
        k.LocY = p.LocY
        k.Longitude = p.Longitude
        k.PrintTemplateID = p.PrintTemplateID
        k.PrintTemplateName = p.PrintTemplateName
        ' The posting date becomes ProblemDate, which the last-used filter and schedule check read
        ' on the next load.
        k.ProblemDate = PostingDate
        k.RecInvCategoryID = p.RecInvCategoryID
        ' The new record stays recurring so it serves as the template next time.
        k.Recurring = True
        k.RefID = p.RefID
        k.RefType = p.RefType
        k.SchEndDate = p.SchEndDate
        k.SchEndType = p.SchEndType
        k.SchFrequency = p.SchFrequency
        k.SchStartDate = p.SchStartDate
        k.Source = p.Source
        k.VendorID = p.VendorID
        ' The number is fetched before Save and depends on the group and the current year.
        k.WorkOrderNumber = GetNewWorkOrderNumber(p.GroupID)
        k.AssignedTo = p.AssignedTo

        ' If Save fails, the method returns before touching p, so p stays listed as recurring.
        If Not k.Save(error_msg) Then
            Exit Sub
        End If

        ' This runs only after the save above succeeded.
        sSQL = "UPDATE MaintenanceProblems SET Recurring = 0, RecInvCategoryID = 0 WHERE ProblemID = " & AlmeVo.xNullFunctions.iNull(p.ProblemID, 1, True)
        ' Clearing p's recurring flag and category leaves the new record as the only recurring
        ' copy; unlike the remove action, no LastModified stamp is set here.
        Globals.DT.Update(sSQL, error_msg)

        ' Only notes on p that are flagged recurring and not deleted carry over to the new record.
        sSQL = "SELECT * FROM Notes WHERE RefID = " & AlmeVo.xNullFunctions.iNull(p.ProblemID, 1, True) & " AND RefType = " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.MaintenanceProblem, 1, True) & " AND Recurring = 1 AND IsDeleted = 0"
        If Globals.DT.SelectFill(sSQL, "Notes", ds, error_msg) Then
            If ds.Tables("Notes") IsNot Nothing Then
                For Each r As DataRow In ds.Tables("Notes").Rows
                    ' Each note is rebuilt with RefID pointing at k.ProblemID and saved under k's
                    ' client; the other columns are copied from the row.
                    Dim nw As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)) With {.AlertID = AlmeVo.xNullFunctions.iNull(r("AlertID"), 0, True),
                    .AuthorID = AlmeVo.xNullFunctions.iNull(r("AuthorID"), 0, True),
                    .BoardMembersOK = AlmeVo.xNullFunctions.bNull(r("BoardMembersOK"), 0, True),
                    .CategoryID = AlmeVo.xNullFunctions.iNull(r("CategoryID"), 0, True),
                    .InternalViewOnly = AlmeVo.xNullFunctions.bNull(r("InternalViewOnly"), 0, True),
                    .ModifiedByName = AlmeVo.xNullFunctions.sNull(r("ModifiedByName"), 0, True),
                    .NoteText = AlmeVo.xNullFunctions.sNull(r("Note"), 0, True),
                    .NoteDate = CDate(AlmeVo.xNullFunctions.dNull(r("NoteDate"), 0, True)),
                    .Recurring = True,
                    .RefID = k.ProblemID,
                    .RefType = AlmeVo.xNullFunctions.iNull(r("RefType"), 0, True),
                    .State = AlmeVo.Enums.ObjectStates.NA,
                    .TaskID = AlmeVo.xNullFunctions.iNull(r("TaskID"), 0, True),
                    .Type = AlmeVo.Enums.NoteTypes.MaintenanceProblem}
                    nw.Save(error_msg, AlmeVo.xNullFunctions.iNull(k.ClientID, 0, True))
                Next
            End If
        End If

    End Sub

    Private Function GetNewWorkOrderNumber(GroupID As Integer) As String
        Dim sResult As String = ""
        Dim sError As String = ""
        Dim sSQL As String = ""

        ' The next number is per group and the calendar year of Now, not of the posting date.
        sSQL = "EXEC GetNextWorkOrderNumberByGroupID " & AlmeVo.xNullFunctions.iNull(GroupID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(Now.Year, 1, True)
        Globals.DT.SelectScalarString(sSQL, sResult, sError)

        ' Returns sResult as the call leaves it; it starts empty.
        Return sResult
    End Function

    Private Sub chkSchedule_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchedule.CheckedChanged
        LoadRecurringWO()
    End Sub

    Private Sub frmRecurringWorkOrders_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws a gradient over the whole client area as the form background.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Takes the DevExpress CloseUpEventArgs; the grid reload for CloseUp is done by the other
    ''' CloseUp handler.
    ''' </summary>
    Private Sub dpLastUsedBefore_CloseUp(sender As Object, e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles dpLastUsedBefore.CloseUp

    End Sub

    Private Sub chkClientCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientCheckAll.CheckedChanged
        ' Pinned checked so the box behaves as a button; the work is done in the Click handler.
        chkClientCheckAll.Checked = True
    End Sub

    Private Sub chkClientCheckAll_Click(sender As Object, e As EventArgs) Handles chkClientCheckAll.Click
        ' bIsLoading stops each SetItemChecked from reloading through ItemCheck, and bCheckChange
        ' makes LoadRecurringWO read the states as final, so the grid reloads once with all
        ' clients checked.
        bIsLoading = True

        bCheckChange = True

        For i As Integer = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(i, True)
        Next

        curCIdx = clstClients.SelectedIndex
        curCatIdx = -1

        bIsLoading = False

        LoadRecurringWO()

        ' Reset so later single-item checks use the toggled-item inversion again.
        bCheckChange = False
    End Sub

    Private Sub chkClientUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientUncheckAll.CheckedChanged
        ' Pinned unchecked; the Click handler does the work.
        chkClientUncheckAll.Checked = False
    End Sub

    ''' <summary>
    ''' Same sequence as the check-all handler but leaves every client unchecked, so the client
    ''' filter becomes never-true and the grid empties.
    ''' </summary>
    Private Sub chkClientUncheckAll_Click(sender As Object, e As EventArgs) Handles chkClientUncheckAll.Click
        bIsLoading = True

        bCheckChange = True

        For i As Integer = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(i, False)
        Next

        curCIdx = clstClients.SelectedIndex
        curCatIdx = -1

        bIsLoading = False

        LoadRecurringWO()

        bCheckChange = False
    End Sub

    Private Sub chkCatCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCatCheckAll.CheckedChanged
        chkCatCheckAll.Checked = True
    End Sub

    Private Sub chkCatCheckAll_Click(sender As Object, e As EventArgs) Handles chkCatCheckAll.Click
        bIsLoading = True

        bCheckChange = True

        For i As Integer = 0 To clstCategories.Items.Count - 1
            clstCategories.SetItemChecked(i, True)
        Next

        curCatIdx = clstCategories.SelectedIndex
        curCIdx = -1

        bIsLoading = False

        LoadRecurringWO()

        bCheckChange = False
    End Sub

    Private Sub chkCatUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCatUncheckAll.CheckedChanged
        chkCatUncheckAll.Checked = False
    End Sub

    Private Sub chkCatUncheckAll_Click(sender As Object, e As EventArgs) Handles chkCatUncheckAll.Click
        bIsLoading = True

        bCheckChange = True

        For i As Integer = 0 To clstCategories.Items.Count - 1
            clstCategories.SetItemChecked(i, False)
        Next

        curCatIdx = clstCategories.SelectedIndex
        curCIdx = -1

        bIsLoading = False

        LoadRecurringWO()

        bCheckChange = False
    End Sub
End Class
