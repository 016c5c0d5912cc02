''' <summary>
''' Keeps two grids of fact sheet items, one for the client dashboard level and one for the account
''' level, and lets the user add, remove, restore, link, reorder and toggle them. On load, each grid
''' is filled with a fresh List of FactSheetItem objects built from stored-procedure rows. The
''' toolbar handlers act on whichever tab is selected, changing state on the server through
''' FactSheetItem.Save/Delete or UpdateDisplayOrder. They then reload that tab's grid, passing an
''' item ID so the reload can refocus it. The move handlers are the exception: they edit the bound
''' List in place and refresh the grid without reloading. Column toggles made by double-clicking a
''' header only change the in-memory items, and btnSave_Click then saves every row of both grids.
''' </summary>
Public Class frmFactSheetMaster
    Dim bIsFirst As Boolean = True
    Dim curDashboard As Enums.Dashboards = Enums.Dashboards._Home
    Dim mARCFList As ArrayList
    Dim cfClient As New List(Of ComboObj)
    ''' <summary>
    ''' Account custom fields offered by the pick list in tsbAddField_ItemClick. It is rebuilt on
    ''' every LoadAccountItemsToo call, and picked entries are removed so they are not offered twice
    ''' before the next reload.
    ''' </summary>
    Dim cfAccount As New List(Of ComboObj)

    Private Sub frmFactSheetMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both grids are filled before the Client tab is selected, so either tab already has data
        ' when the user switches to it.
        LoadClientItemsToo()
        LoadAccountItemsToo()
        tabMain.SelectedTabPage = tpClient

    End Sub

    ''' <summary>
    ''' Rebuilds the client grid from LoadFactSheetItemsCF at the client dashboard level. When id is
    ''' nonzero, focus moves to the row whose item has that ID. If no item matches, selId stays 0
    ''' and the first row is focused instead.
    ''' </summary>
    Private Sub LoadClientItemsToo(Optional id As Integer = 0)
        Dim info As New DataSet
        Dim errorMessage As String = ""
        Dim items As New List(Of Common_Objects.FactSheetItem)
        Dim selId As Integer = 0

        Dim qString As String = ""

        qString = "EXEC LoadFactSheetItemsCF " & xNullFunctions.iNull(Enums.Dashboards._Client, 1, True) _
                & ", 0, 0"

        ' The table name "FS" passed here must match the name read back from info.Tables on the
        ' next line.
        If DT.SelectFill(qString, "FS", info, errorMessage) Then
            For Each job As DataRow In info.Tables("FS").Rows
                Dim fitem As New Common_Objects.FactSheetItem(job)
                items.Add(fitem)
                ' selId is the item's index in the new list. For example, if the matching item is
                ' the third row added, Count is 3 and selId is 2, which is used directly as the
                ' grid row handle.
                If fitem.ID = id Then
                    selId = items.Count - 1
                End If
            Next
            ' A new List is bound on every reload, so any in-memory edits not yet saved are
            ' discarded.
            gcClient.DataSource = items
            gvClient.BestFitColumns()

            If id <> 0 Then
                gvClient.FocusedRowHandle = selId
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reloads the account custom-field pick list and then the account grid, refocusing the item
    ''' with the given id the same way LoadClientItemsToo does. If the custom-field query fails, the
    ''' message is shown and the grid is left as it was.
    ''' </summary>
    Private Sub LoadAccountItemsToo(Optional id As Integer = 0)
        Dim info As New DataSet
        Dim errorMessage As String = ""
        Dim items As New List(Of Common_Objects.FactSheetItem)
        Dim d As New DataSet
        Dim selId As Integer = 0

        ' The stored procedure name is given in brackets and run through ExecuteSPFill, unlike the
        ' EXEC text used for the grid query below.
        If Not DT.ExecuteSPFill("[LoadAccountCFListForFS]", "CF", d, errorMessage) Then
            MsgBox(errorMessage, MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        cfAccount.Clear()
        For Each di As DataRow In d.Tables("CF").Rows
            ' Each ComboObj carries the field ID, its display name and its data type. The data
            ' type goes in Tag, which tsbAddField_ItemClick later reads to choose a
            ' DataFormatType.
            cfAccount.Add(New ComboObj(xNullFunctions.iNull(di.Item("ID"), 0, True), xNullFunctions.sNull(di.Item("CFDisplayName"), 0, True), CType(xNullFunctions.iNull(di.Item("CFDataType"), 0, True), Enums.CustomFieldTypes)))
        Next

        Dim qString As String = ""

        ' The account grid uses LoadFactSheetItems, while the client grid uses
        ' LoadFactSheetItemsCF. Both pass the dashboard level followed by two zero arguments.
        qString = "EXEC LoadFactSheetItems " & xNullFunctions.iNull(Enums.Dashboards._Account, 1, True) _
                & ", 0, 0"

        If DT.SelectFill(qString, "CF", info, errorMessage) Then
            For Each job As DataRow In info.Tables("CF").Rows
                Dim fitem As New Common_Objects.FactSheetItem(job)
                items.Add(fitem)
                If fitem.ID = id Then
                    selId = items.Count - 1
                End If
            Next
            gcAccount.DataSource = items
            gvAccount.BestFitColumns()

            If id <> 0 Then
                gvAccount.FocusedRowHandle = selId
            End If
        End If

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveItems()
    End Sub

    ''' <summary>
    ''' Saves every row of both grids in row order, then shows one summary message. eMsg is shared
    ''' by all the Save calls and is not cleared between them, so a text left by any earlier save is
    ''' still present when it is checked after each loop.
    ''' </summary>
    Private Sub SaveItems()
        Dim eMsg As String = ""
        Dim iMessage As String = ""

        ' RowCount and GetRow follow the grid's visible row order, so rows hidden by a filter
        ' would not be included in this loop.
        For i As Integer = 0 To gvClient.RowCount - 1
            Dim item As Common_Objects.FactSheetItem = gvClient.GetRow(i)
            item.Save(eMsg)
        Next
        If Not String.IsNullOrEmpty(eMsg) Then
            iMessage = eMsg
        End If

        For i As Integer = 0 To gvAccount.RowCount - 1
            Dim item As Common_Objects.FactSheetItem = gvAccount.GetRow(i)
            item.Save(eMsg)
        Next
        If Not String.IsNullOrEmpty(eMsg) Then
            iMessage = eMsg
        End If

        If iMessage = "" Then
            MsgBox("Your changes have been saved.", MsgBoxStyle.Information, "Changes Saved")
        Else
            MsgBox("Some or all of your changes did not save.  The error message is:  " & iMessage, MsgBoxStyle.Exclamation, "Saving Changes Failed")
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Dispose runs right after Close, so nothing should touch the form after this handler.
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a fact sheet item at the position just below the focused row. On the Client tab it
    ''' creates a new custom field through frmCustomField. On the Account tab it first offers the
    ''' pick list of existing account custom fields, and then opens the same new-field dialog,
    ''' because frm is set in that branch too. If any add succeeds, the display order is updated and
    ''' the tab is reloaded with focus on the new item.
    ''' </summary>
    Private Sub tsbAddField_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAddField.ItemClick
        Dim eMsg As String = ""
        Dim cf As New Common_Objects.CFType(0)
        Dim frm As frmCustomField = Nothing
        Dim dl As Enums.Dashboards
        Dim pos As Integer
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = Nothing
        Dim pass As Boolean = False

        Dim id As Integer

        Select Case tabMain.SelectedTabPage.Name
            Case tpClient.Name
                frm = New frmCustomField(cf, Enums.ObjectTypes.Client)
                dl = Enums.Dashboards._Client

                ' Example: if the focused row handle is 4, pos is 5. A negative handle, meaning no
                ' focused row, is clamped to 0.
                pos = Math.Max(0, gvClient.FocusedRowHandle + 1)
                gv = gvClient

            Case tpAccount.Name
                frm = New frmCustomField(cf, Enums.ObjectTypes.Account)
                dl = Enums.Dashboards._Account

                pos = Math.Max(0, gvAccount.FocusedRowHandle + 1)
                gv = gvAccount

                Try
                    Dim frmSel As New frmSelectFromList(cfAccount, "Choose Custom Field", "Select custom field to include on unit account fact sheet.", -1)
                    If frmSel.ShowDialog = DialogResult.OK Then
                        Dim cbo As ComboObj = CType(frmSel.SelectedItem, ComboObj)
                        ' Removing the chosen entry keeps it from being offered again until
                        ' LoadAccountItemsToo rebuilds cfAccount.
                        cfAccount.Remove(cbo)

                        Dim fs As New Common_Objects.FactSheetItem
                        fs.Field = cbo.ToString
                        fs.DashboardLevel = dl
                        fs.Mobile = False
                        fs.API = False
                        fs.Dashboard = True
                        fs.Edit = False
                        fs.Editable = False
                        fs.CFTypeID = cbo.ID
                        ' Maps the custom field's data type to a display format: DateTime to Date,
                        ' Decimal to Money, Integer to Percentage, String to NoFormat and YesNo to
                        ' YesNo. Any other type leaves DataFormatType at its default.
                        Select Case CType(cbo.Tag, Enums.CustomFieldTypes)
                            Case Enums.CustomFieldTypes._DateTime
                                fs.DataFormatType = Common_Objects.FactSheetItem.DataFormatTypes.Date
                            Case Enums.CustomFieldTypes._Decimal
                                fs.DataFormatType = Common_Objects.FactSheetItem.DataFormatTypes.Money
                            Case Enums.CustomFieldTypes._Integer
                                fs.DataFormatType = Common_Objects.FactSheetItem.DataFormatTypes.Percentage
                            Case Enums.CustomFieldTypes._String
                                fs.DataFormatType = Common_Objects.FactSheetItem.DataFormatTypes.NoFormat
                            Case Enums.CustomFieldTypes._YesNo
                                fs.DataFormatType = Common_Objects.FactSheetItem.DataFormatTypes.YesNo
                        End Select
                        fs.DisplayOrder = pos
                        ' On failure the handler exits here, which also skips the new-field dialog
                        ' below.
                        If fs.Save(eMsg) Then
                            pass = True
                            ' id is read only after a successful Save, on the assumption that Save
                            ' fills in the ID of the new item.
                            id = fs.ID
                        Else
                            MsgBox(eMsg, MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                End Try

        End Select

        If frm IsNot Nothing Then
            Try
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    cf = frm.CustomDataField
                    Dim pr As Boolean = True
                    ' IsValidated checks the name against the CFField of every row in the current
                    ' tab's grid. A match only warns the user, who can still continue by choosing
                    ' OK.
                    If Not IsValidated(cf.CFDisplayName1, gv) Then
                        Dim mb As MsgBoxResult = MsgBox("This field name is already in use.  Click 'OK' to continue anyway.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Duplicate Field Name")
                        ' pr becomes True only when the user answers OK. Cancel abandons the new
                        ' field without saving anything.
                        pr = mb = MsgBoxResult.Ok
                    End If
                    If pr Then
                        ' The custom field is saved first, so that its CFTypeID exists before the
                        ' fact sheet item is built and linked to it.
                        cf.ClientID = 0
                        cf.ShowAsFactSheetItem = True
                        If cf.Save(eMsg) Then
                            Dim fs As New Common_Objects.FactSheetItem
                            fs.Field = cf.CFDisplayName1
                            fs.DashboardLevel = dl
                            ' New custom fields start with all flags on and are editable. Items
                            ' picked from the list above start with Mobile, API, Edit and Editable
                            ' off.
                            fs.Mobile = True
                            fs.API = True
                            fs.Dashboard = True
                            fs.Edit = True
                            fs.Editable = True
                            fs.CFTypeID = cf.CFTypeID
                            fs.DisplayOrder = pos
                            ' pass takes the result of this Save, which replaces any success set
                            ' earlier by the account pick-list path.
                            pass = fs.Save(eMsg)
                            id = fs.ID
                        Else
                            MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        End If

        If pass Then

            ' The grid is reloaded only after UpdateDisplayOrder succeeds. On error a warning is
            ' shown and the grid keeps its old contents.
            If Not UpdateDisplayOrder(id, pos, dl, 1, eMsg) Then
                MessageBox.Show("An error occurred while reordering the display order of factsheet items. The error was: " & eMsg, "DisplayOrder Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else

                Select Case tabMain.SelectedTabPage.Name
                    Case tpClient.Name
                        LoadClientItemsToo(id)
                    Case tpAccount.Name
                        LoadAccountItemsToo(id)
                End Select

            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the focused item after the user confirms. Before deleting, it picks which item to
    ''' focus after the reload: the next row if there is one, otherwise the previous row, or none
    ''' (0) when nothing was focused or the grid held a single row.
    ''' </summary>
    Private Sub tsbRemoveField_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRemoveField.ItemClick
        Dim item As Common_Objects.FactSheetItem = Nothing
        Dim eMsg As String = ""
        Dim selId As Integer

        Select Case tabMain.SelectedTabPage.Name
            Case tpClient.Name
                item = gvClient.GetFocusedRow
                ' Example with 3 rows: focus on row 0 or 1 selects the ID of the row below it, and
                ' focus on row 2 selects the ID of row 1.
                If gvClient.FocusedRowHandle < 0 Then
                    selId = 0
                ElseIf gvClient.FocusedRowHandle < gvClient.RowCount - 1 Then
                    selId = CType(gvClient.GetRow(gvClient.FocusedRowHandle + 1), Common_Objects.FactSheetItem).ID
                ElseIf gvClient.RowCount = 1 Then
                    selId = 0
                Else
                    selId = CType(gvClient.GetRow(gvClient.FocusedRowHandle - 1), Common_Objects.FactSheetItem).ID
                End If
            Case tpAccount.Name
                item = gvAccount.GetFocusedRow
                If gvAccount.FocusedRowHandle < 0 Then
                    selId = 0
                ElseIf gvAccount.FocusedRowHandle < gvAccount.RowCount - 1 Then
                    selId = CType(gvAccount.GetRow(gvAccount.FocusedRowHandle + 1), Common_Objects.FactSheetItem).ID
                ElseIf gvAccount.RowCount = 1 Then
                    selId = 0
                Else
                    selId = CType(gvAccount.GetRow(gvAccount.FocusedRowHandle - 1), Common_Objects.FactSheetItem).ID
                End If
        End Select

        If item IsNot Nothing Then
            If MsgBox("Removing a field does not delete any data.  If you are removing a CUSTOM field and wish to delete the custom field entirely, you must do so through the custom field configuration process." & vbCrLf & vbCrLf & "Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Field") = MsgBoxResult.Yes Then
                ' Any error from Delete is shown, but the grid is still reloaded afterwards.
                item.Delete(eMsg)
                If Not String.IsNullOrEmpty(eMsg) Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
                End If
                Select Case tabMain.SelectedTabPage.Name
                    Case tpClient.Name
                        LoadClientItemsToo(selId)
                    Case tpAccount.Name
                        LoadAccountItemsToo(selId)
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' Offers the non-custom fact sheet items at this tab's dashboard level that are marked deleted
    ''' (IsDeleted = 1 and no CFTypeID), sorted by Field. The chosen item's ID goes to
    ''' UpdateDisplayOrder with the position below the focused row, and that call is the only change
    ''' made for it here. The grid is then reloaded with focus on that ID.
    ''' </summary>
    Private Sub tsbRestore_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRestore.ItemClick
        Dim dl As Enums.Dashboards
        Dim pos As Integer = 0
        Dim info As New DataSet
        Dim errorMessage As String = ""
        Dim qString As String = ""

        Select Case tabMain.SelectedTabPage.Name
            Case tpClient.Name
                dl = Enums.Dashboards._Client
                pos = Math.Max(0, gvClient.FocusedRowHandle + 1)
            Case tpAccount.Name
                dl = Enums.Dashboards._Account
                pos = Math.Max(0, gvAccount.FocusedRowHandle + 1)
            ' Any tab other than Client or Account leaves dl unset, so the handler stops here.
            Case Else

                Exit Sub
        End Select

        ' dl is an enum value converted to an integer and concatenated into the SQL text.
        qString = "SELECT ID, Field FROM FactSheetItems WHERE IsDeleted = 1 AND ISNULL(CFTypeID, 0) = 0 AND DashboardLevel = " & xNullFunctions.iNull(dl, 1, True) & " ORDER BY Field"

        If DT.SelectFill(qString, "FSI", info, errorMessage) Then
            Dim items As New List(Of Common_Objects.ListItem)

            For Each job As DataRow In info.Tables("FSI").Rows
                items.Add(New Common_Objects.ListItem(xNullFunctions.sNull(job.Item("Field"), 0, True), xNullFunctions.iNull(job.Item("ID"), 0, True)))
            Next

            Dim frm As New frmSelectFromList(items, False, "Select From List", "Please select a field:")

            ' A dialog result of OK is still ignored if nothing was selected.
            If frm.ShowDialog = vbOK AndAlso Not frm.SelectedItem Is Nothing Then
                Dim id As Integer = CInt(CType(frm.SelectedItem, Common_Objects.ListItem).Value)

                If Not UpdateDisplayOrder(id, pos, dl, 1, errorMessage) Then
                    MessageBox.Show("An error occurred while reordering the display order of factsheet items. The error was: " & errorMessage, "DisplayOrder Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else

                    Select Case tabMain.SelectedTabPage.Name
                        Case tpClient.Name
                            LoadClientItemsToo(id)
                        Case tpAccount.Name
                            LoadAccountItemsToo(id)
                    End Select

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the custom fields at this tab's dashboard level that
    ''' GetCustomFieldsThatArentFactSheetItems returns, each already built as a FactSheetItem. The
    ''' chosen one is saved at the position below the focused row, and its CFTypes row is marked
    ''' with FSI = 1. After that come UpdateDisplayOrder and a reload focused on its ID.
    ''' </summary>
    Private Sub tsbLinkCustomField_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbLinkCustomField.ItemClick
        Dim dl As Enums.Dashboards
        Dim pos As Integer = 0
        Dim info As New DataSet
        Dim errorMessage As String = ""
        Dim qString As String = ""

        Select Case tabMain.SelectedTabPage.Name
            Case tpClient.Name
                dl = Enums.Dashboards._Client
                pos = Math.Max(0, gvClient.FocusedRowHandle + 1)
            Case tpAccount.Name
                dl = Enums.Dashboards._Account
                pos = Math.Max(0, gvAccount.FocusedRowHandle + 1)
            Case Else

                Exit Sub
        End Select

        If DT.SelectFill("EXEC GetCustomFieldsThatArentFactSheetItems " & xNullFunctions.iNull(dl, 1, True), "FSI", info, errorMessage) Then
            Dim items As New List(Of Common_Objects.ListItem)

            For Each job As DataRow In info.Tables("FSI").Rows
                Dim itm As New Common_Objects.FactSheetItem(job)
                ' The whole FactSheetItem is stored as the ListItem's Tag, so the selected object
                ' can be saved directly without building it again.
                items.Add(New Common_Objects.ListItem(itm.Field, itm.ID, itm))
            Next

            Dim frm As New frmSelectFromList(items, False, "Select From List", "Please select a field:")

            If frm.ShowDialog = vbOK AndAlso Not frm.SelectedItem Is Nothing Then
                Dim itm As Common_Objects.FactSheetItem = CType(CType(frm.SelectedItem, Common_Objects.ListItem).Tag, Common_Objects.FactSheetItem)
                itm.DisplayOrder = pos
                ' The item is saved before the CFTypes update and the reorder. If this save fails,
                ' neither of those runs.
                If Not itm.Save(errorMessage) Then
                    MsgBox(errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                qString = "UPDATE CFTypes SET FSI = 1 WHERE ID = " & itm.CFTypeID
                ' errorMessage from this update is not shown. It is passed on to, and can be
                ' overwritten by, the UpdateDisplayOrder call below.
                DT.Update(qString, errorMessage)

                If Not UpdateDisplayOrder(itm.ID, pos, dl, 1, errorMessage) Then
                    MessageBox.Show("An error occurred while reordering the display order of factsheet items. The error was: " & errorMessage, "DisplayOrder Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else

                    Select Case tabMain.SelectedTabPage.Name
                        Case tpClient.Name
                            LoadClientItemsToo(itm.ID)
                        Case tpAccount.Name
                            LoadAccountItemsToo(itm.ID)
                    End Select

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the focused item with the one above it, both in the database (through DisplayOrder and
    ''' Save) and in the bound List, then refreshes the grid without reloading. Focus on row 0 or no
    ''' focus does nothing. The list index of the focused item is used as a row handle, so grid rows
    ''' are assumed to follow list order.
    ''' </summary>
    Private Sub tsbMoveUp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbMoveUp.ItemClick
        Dim item1 As Common_Objects.FactSheetItem
        Dim item2 As Common_Objects.FactSheetItem
        Dim dispOrd As Integer
        Dim lstItem As List(Of Common_Objects.FactSheetItem)
        Dim eMsg As String = ""

        Select Case tabMain.SelectedTabPage.Name
            Case tpClient.Name
                lstItem = gcClient.DataSource
                If gvClient.FocusedRowHandle >= 1 Then
                    item1 = gvClient.GetFocusedRow
                    ' Example: focus on index 3 gives dispOrd 3 and item2 at index 2. item1 takes
                    ' item2's DisplayOrder, and item2 gets 3.
                    dispOrd = lstItem.IndexOf(item1)
                    item2 = gvClient.GetRow(dispOrd - 1)
                    item1.DisplayOrder = item2.DisplayOrder
                    item2.DisplayOrder = dispOrd
                    item1.Save(eMsg)
                    item2.Save(eMsg)

                    lstItem.Remove(item1)
                    ' After item1 is removed, item2 is still at index 2, so inserting at that
                    ' index puts item1 at 2 and pushes item2 to 3. Focus then follows item1 to row
                    ' 2.
                    lstItem.Insert(lstItem.IndexOf(item2), item1)
                    gcClient.RefreshDataSource()
                    gvClient.FocusedRowHandle = dispOrd - 1
                End If

            Case tpAccount.Name
                lstItem = gcAccount.DataSource
                If gvAccount.FocusedRowHandle >= 1 Then
                    item1 = gvAccount.GetFocusedRow
                    dispOrd = lstItem.IndexOf(item1)
                    item2 = gvAccount.GetRow(dispOrd - 1)
                    item1.DisplayOrder = item2.DisplayOrder
                    item2.DisplayOrder = dispOrd
                    item1.Save(eMsg)
                    item2.Save(eMsg)

                    lstItem.Remove(item1)
                    lstItem.Insert(lstItem.IndexOf(item2), item1)
                    gcAccount.RefreshDataSource()
                    gvAccount.FocusedRowHandle = dispOrd - 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Moves the focused item one row down, saving both affected items and refreshing the grid. The
    ''' Client branch reassigns DisplayOrder from the new list indices, while the Account branch
    ''' swaps the two DisplayOrder values the same way tsbMoveUp_ItemClick does. A focused last row
    ''' leaves the list unchanged.
    ''' </summary>
    Private Sub tsbMoveDown_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbMoveDown.ItemClick
        Dim item1 As Common_Objects.FactSheetItem
        Dim item2 As Common_Objects.FactSheetItem
        Dim dispOrd As Integer
        Dim lstItem As List(Of Common_Objects.FactSheetItem)
        Dim eMsg As String = ""

        Select Case tabMain.SelectedTabPage.Name
            Case tpClient.Name
                lstItem = gcClient.DataSource
                If gvClient.FocusedRowHandle < (lstItem.Count - 1) Then
                    item1 = gvClient.GetFocusedRow
                    Dim pos1 As Integer = lstItem.IndexOf(item1)
                    lstItem.Remove(item1)
                    ' Appending is needed when item1 was next to last, because Insert at pos1 + 1
                    ' would then fall past the end of the shortened list.
                    If lstItem.Count < (pos1 + 1) Then
                        lstItem.Add(item1)
                    Else
                        lstItem.Insert(pos1 + 1, item1)
                    End If
                    item1.DisplayOrder = lstItem.IndexOf(item1)
                    ' Example with pos1 = 2: the item that was at index 3 has shifted up to 2, and
                    ' item1 is inserted at 3. item2 is therefore the old neighbour, and the two
                    ' get DisplayOrder 2 and 3.
                    item2 = lstItem.Item(pos1)
                    item2.DisplayOrder = lstItem.IndexOf(item2)
                    item1.Save(eMsg)
                    item2.Save(eMsg)
                    gcClient.RefreshDataSource()
                    gvClient.FocusedRowHandle = pos1 + 1
                End If
            Case tpAccount.Name
                lstItem = gcAccount.DataSource
                If gvAccount.FocusedRowHandle < (lstItem.Count - 1) Then
                    item1 = gvAccount.GetFocusedRow
                    dispOrd = lstItem.IndexOf(item1)
                    ' Example with dispOrd = 2: item2 is row 3. item1 takes item2's DisplayOrder,
                    ' and item2 gets 2.
                    item2 = gvAccount.GetRow(dispOrd + 1)
                    item1.DisplayOrder = item2.DisplayOrder
                    item2.DisplayOrder = dispOrd
                    item1.Save(eMsg)
                    item2.Save(eMsg)

                    lstItem.Remove(item1)
                    ' After item1 is removed, item2 sits at index 2, so inserting at index 3
                    ' places item1 directly below it.
                    lstItem.Insert(lstItem.IndexOf(item2) + 1, item1)
                    gcAccount.RefreshDataSource()
                    gvAccount.FocusedRowHandle = dispOrd + 1
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs the UpdateFactSheetItemDisplayOrder stored procedure with the item ID, target position,
    ''' dashboard level, increment and the current user's RefID, and returns its success flag with
    ''' any error in eMsg. Every call in this form passes an increment of 1.
    ''' </summary>
    Private Function UpdateDisplayOrder(id As Integer, displayorder As Integer, dashboardlevel As Integer, increment As Integer, ByRef eMsg As String) As Boolean
        Dim params As List(Of OleDb.OleDbParameter)

        params = New List(Of OleDb.OleDbParameter) From {
            BuildParam(OleDb.OleDbType.Integer, id, "@ID", ParameterDirection.Input, 0),
            BuildParam(OleDb.OleDbType.Integer, displayorder, "@DisplayOrder", ParameterDirection.Input, 0),
            BuildParam(OleDb.OleDbType.Integer, dashboardlevel, "@DashboardLevel", ParameterDirection.Input, 0),
            BuildParam(OleDb.OleDbType.Integer, increment, "@Increment", ParameterDirection.Input, 0),
            BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
            }

        Return DT.ExecuteSP("UpdateFactSheetItemDisplayOrder", params.ToArray, eMsg)

    End Function

    ''' <summary>
    ''' Returns False when any grid row's CFField equals field, ignoring case, and True otherwise,
    ''' including when the grid is empty.
    ''' </summary>
    Private Function IsValidated(field As String, gv As DevExpress.XtraGrid.Views.Grid.GridView) As Boolean
        For idx As Integer = 0 To gv.RowCount - 1
            If String.Compare(CType(gv.GetRow(idx), Common_Objects.FactSheetItem).CFField, field, True) = 0 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Shades the Editable column cell grey for items whose Editable flag is off, matching the
    ''' editor block in gvClient_ShowingEditor.
    ''' </summary>
    Private Sub gvClient_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvClient.RowCellStyle
        If Not CType(gvClient.GetRow(e.RowHandle), Common_Objects.FactSheetItem).Editable And e.Column Is colClientEditable Then
            e.Appearance.BackColor = Color.LightGray
        End If
    End Sub

    ''' <summary>
    ''' Stops the Editable column's editor from opening for items whose Editable flag is off. The
    ''' type checks let the handler ignore any other view or row object.
    ''' </summary>
    Private Sub gvClient_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gvClient.ShowingEditor
        If Not sender.GetType.Equals(GetType(DevExpress.XtraGrid.Views.Grid.GridView)) Then Exit Sub

        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If gv.GetFocusedRow.GetType.Equals(GetType(Common_Objects.FactSheetItem)) AndAlso Not CType(gv.GetFocusedRow, Common_Objects.FactSheetItem).Editable And gv.FocusedColumn Is colClientEditable Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' The move and remove buttons are shared by both tabs, so their enabled state reflects
    ''' whichever grid last changed focus. Up is disabled on row 0, down on the last row, and all
    ''' three are disabled when no row is focused.
    ''' </summary>
    Private Sub gvClient_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvClient.FocusedRowChanged
        If e.FocusedRowHandle >= 0 Then
            tsbMoveUp.Enabled = e.FocusedRowHandle > 0
            tsbMoveDown.Enabled = e.FocusedRowHandle < gvClient.RowCount - 1
            tsbRemoveField.Enabled = True

            gvClient.SelectRow(e.FocusedRowHandle)

        Else
            tsbMoveUp.Enabled = False
            tsbMoveDown.Enabled = False
            tsbRemoveField.Enabled = False

            gvClient.SelectRow(-1)

        End If

    End Sub

    Private Sub gcClient_DataSourceChanged(sender As Object, e As EventArgs) Handles gcClient.DataSourceChanged
        ' Example: a row count of 1 gives "1 fact sheet item", and a row count of 3 gives "3 fact
        ' sheet items".
        sbClient.Caption = gvClient.RowCount & " fact sheet item" & IIf(gvClient.RowCount = 1, "", "s")
    End Sub

    ''' <summary>
    ''' Double-clicking a column header, or any spot outside the data rows that still hits a column,
    ''' flips that column for every item. The Field column is excluded. The new value is the
    ''' opposite of the first item's current value, so the column ends up uniform. Changes stay in
    ''' memory until Save is clicked.
    ''' </summary>
    Private Sub gvClient_DoubleClick(sender As Object, e As EventArgs) Handles gvClient.DoubleClick
        Dim pt As Point = System.Windows.Forms.Control.MousePosition
        Dim gHi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvClient.CalcHitInfo(gcClient.PointToClient(pt))

        If gvClient.RowCount > 0 And gHi.RowHandle < 0 And gHi.Column IsNot Nothing And Not gHi.Column Is colClientField Then
            Dim bl As Boolean

            Select Case gHi.Column.Name
                Case "colClientDashboard"
                    ' Example: if the first item's Dashboard is True, every item is set to False,
                    ' including items that were already False.
                    bl = CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))(0).Dashboard
                    For Each g As Common_Objects.FactSheetItem In CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))
                        g.Dashboard = Not bl
                    Next

                Case "colClientAPI"
                    bl = CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))(0).API
                    For Each g As Common_Objects.FactSheetItem In CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))
                        g.API = Not bl
                    Next

                Case "colClientMobile"
                    bl = CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))(0).Mobile
                    For Each g As Common_Objects.FactSheetItem In CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))
                        g.Mobile = Not bl
                    Next

                Case "colClientEditable"
                    bl = CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))(0).Edit
                    For Each g As Common_Objects.FactSheetItem In CType(gcClient.DataSource, List(Of Common_Objects.FactSheetItem))
                        ' Only items with Editable set have Edit changed. Items that are not
                        ' editable keep their current Edit value.
                        If g.Editable Then
                            g.Edit = Not bl
                        End If
                    Next
            End Select

            gcClient.RefreshDataSource()

        End If
    End Sub


    ''' <summary>
    ''' Account counterpart of gvClient_RowCellStyle, applied to colAccountEditable.
    ''' </summary>
    Private Sub gvAccount_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvAccount.RowCellStyle
        If Not CType(gvAccount.GetRow(e.RowHandle), Common_Objects.FactSheetItem).Editable And e.Column Is colAccountEditable Then
            e.Appearance.BackColor = Color.LightGray
        End If
    End Sub

    ''' <summary>
    ''' Account counterpart of gvClient_ShowingEditor. It blocks the Editable column's editor for
    ''' items whose Editable flag is off.
    ''' </summary>
    Private Sub gvAccount_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gvAccount.ShowingEditor
        If Not sender.GetType.Equals(GetType(DevExpress.XtraGrid.Views.Grid.GridView)) Then Exit Sub

        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If gv.GetFocusedRow.GetType.Equals(GetType(Common_Objects.FactSheetItem)) AndAlso Not CType(gv.GetFocusedRow, Common_Objects.FactSheetItem).Editable And gv.FocusedColumn Is colAccountEditable Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Sets the same shared toolbar buttons as gvClient_FocusedRowChanged, based on the account
    ''' grid's focused row.
    ''' </summary>
    Private Sub gvAccount_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvAccount.FocusedRowChanged
        If e.FocusedRowHandle >= 0 Then
            tsbMoveUp.Enabled = e.FocusedRowHandle > 0
            tsbMoveDown.Enabled = e.FocusedRowHandle < gvAccount.RowCount - 1
            tsbRemoveField.Enabled = True

            gvAccount.SelectRow(e.FocusedRowHandle)

        Else
            tsbMoveUp.Enabled = False
            tsbMoveDown.Enabled = False
            tsbRemoveField.Enabled = False

            gvAccount.SelectRow(-1)

        End If

    End Sub

    ''' <summary>
    ''' Updates the account status caption with the row count, using the same singular or plural
    ''' wording as the client grid.
    ''' </summary>
    Private Sub gvAccount_DataSourceChanged(sender As Object, e As EventArgs) Handles gvAccount.DataSourceChanged
        sbAccount.Caption = gvAccount.RowCount & " fact sheet item" & IIf(gvAccount.RowCount = 1, "", "s")
    End Sub

    ''' <summary>
    ''' Account counterpart of gvClient_DoubleClick. A header double-click sets every item's flag to
    ''' the opposite of the first item's value, and for the Editable column it changes only items
    ''' whose Editable flag is on.
    ''' </summary>
    Private Sub gvAccount_DoubleClick(sender As Object, e As EventArgs) Handles gvAccount.DoubleClick
        Dim pt As Point = System.Windows.Forms.Control.MousePosition
        Dim gHi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvAccount.CalcHitInfo(gcAccount.PointToClient(pt))

        If gvAccount.RowCount > 0 And gHi.RowHandle < 0 And gHi.Column IsNot Nothing And Not gHi.Column Is colAccountField Then
            Dim bl As Boolean

            Select Case gHi.Column.Name
                Case "colAccountDashboard"
                    bl = CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))(0).Dashboard
                    For Each g As Common_Objects.FactSheetItem In CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))
                        g.Dashboard = Not bl
                    Next

                Case "colAccountAPI"
                    bl = CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))(0).API
                    For Each g As Common_Objects.FactSheetItem In CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))
                        g.API = Not bl
                    Next

                Case "colAccountMobile"
                    bl = CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))(0).Mobile
                    For Each g As Common_Objects.FactSheetItem In CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))
                        g.Mobile = Not bl
                    Next

                Case "colAccountEditable"
                    bl = CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))(0).Edit
                    For Each g As Common_Objects.FactSheetItem In CType(gcAccount.DataSource, List(Of Common_Objects.FactSheetItem))
                        ' Edit is changed only for editable items, so the first item's Edit value
                        ' may not be flipped if that item is not editable.
                        If g.Editable Then
                            g.Edit = Not bl
                        End If
                    Next
            End Select

            gcAccount.RefreshDataSource()

        End If
    End Sub


End Class
