' Maintains the categories used to group memorized invoices, prints the invoice grid, and offers
' check-all and uncheck-all shortcuts for the category and client lists. Each add, rename or
' delete of a category runs its SQL through DT first, and changes clstCategories only after that
' call reports success. The category context menu enables Edit and Delete only while a category is
' selected, and both handlers depend on that. The four check handlers change every item's check
' while bIsLoading and bCheckChange are raised. They then record which list drove the change in
' curCatIdx or curCIdx and call LoadRecurringInvoices.
Imports System.Data.OleDb
Imports ControlsLib
Imports CommonObjects
Imports Common_Objects
Imports AlmeVo

Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub AddCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCategoryToolStripMenuItem.Click
        Dim sCat As String = ""
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        Dim newIdx As Integer
        Dim theItem As ListItem

        Try
            ' InputBox returns an empty string when the user cancels, so a blank entry and Cancel
            ' both leave the category list untouched.
            sCat = InputBox("Please enter the new Category:", "Enter New Category", "")

            If sCat <> "" Then


                ' The duplicate check looks only at the items already in clstCategories, comparing
                ' each Text with the = operator before any SQL runs.
                For I As Integer = 0 To clstCategories.Items.Count - 1
                    If CType(clstCategories.Items(I), ListItem).Text = sCat Then
                        MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Duplicate Entry")
                        Exit Sub
                    End If
                Next

                sSQL = "INSERT INTO RecurringInvoiceCategories(Category) VALUES (" & xNullFunctions.sNull(sCat) & ")"

                ' The value left in newIdx after InsertUnique becomes the new item's Value, which
                ' the edit and delete handlers later use as CategoryID.
                If Not DT.InsertUnique(sSQL, sMsg, newIdx) Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                    Exit Sub
                End If

                theItem = New ListItem(sCat, newIdx)

                ' New categories go to the top of the list rather than into any sorted position.
                clstCategories.Items.Insert(0, theItem)

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End Try
    End Sub

    Private Sub EditCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditCategoryToolStripMenuItem.Click
        Dim theItem As ListItem
        Dim sCat As String = ""
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        Dim nIndex As Integer

        Try
            ' If nothing is selected, theItem is Nothing and reading its Text throws; the Catch
            ' below shows that message.
            theItem = CType(clstCategories.SelectedItem, ListItem)

            sCat = InputBox("Please enter the revised Category:", "Edit Category", "")

            ' A blank entry, Cancel, or the same text as before skips the update completely.
            If sCat <> "" And sCat <> theItem.Text Then

                sSQL = "UPDATE RecurringInvoiceCategories SET Category = " & xNullFunctions.sNull(sCat) & " WHERE CategoryID = " & xNullFunctions.iNull(theItem.Value)


                If Not DT.ExecuteSQL(sSQL, sMsg) Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                    Exit Sub
                End If

                ' The item is updated in place and then taken out and put back at the same index
                ' so the list shows the new Text. Its checked state is read first because removing
                ' the item loses it.
                theItem.Text = sCat

                nIndex = clstCategories.Items.IndexOf(theItem)
                Dim bWasChecked As Boolean = clstCategories.GetItemChecked(nIndex)

                clstCategories.Items.Remove(theItem)

                clstCategories.Items.Insert(nIndex, theItem)
                ' bIsLoading is raised around the re-check, the same flag the check-all handlers
                ' raise while they change checks in code.
                bIsLoading = True
                clstCategories.SetItemChecked(nIndex, bWasChecked)
                bIsLoading = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End Try
    End Sub

    Private Sub DeleteCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteCategoryToolStripMenuItem.Click
        Dim theItem As ListItem
        Dim sMsg As String = ""
        Dim sSQL As String = ""

        Try
            theItem = CType(clstCategories.SelectedItem, ListItem)

            ' Only an explicit No stops the delete; the MsgBox offers no other way out.
            If MsgBox("Are you sure that you wish to permanently delete this category", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then Exit Sub

            ' The category row is deleted first. If the invoice update below then fails, its
            ' message is shown and the item stays in the list even though its row is gone.
            sSQL = "DELETE FROM RecurringInvoiceCategories WHERE CategoryID = " & xNullFunctions.iNull(theItem.Value)


            If Not DT.ExecuteSQL(sSQL, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            ' Invoices that pointed at the deleted category are moved to category 0 rather than
            ' left with an ID that no longer exists.
            sSQL = "UPDATE Invoices SET RecInvCategoryID = 0 WHERE RecInvCategoryID = " & xNullFunctions.iNull(theItem.Value, 0)


            If Not DT.ExecuteSQL(sSQL, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            End If

            clstCategories.Items.Remove(theItem)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Disabling Edit and Delete when nothing is selected keeps those handlers from running with a
    ''' Nothing item.
    ''' </summary>
    Private Sub mnuCategories_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuCategories.Opening
        If Not clstCategories.SelectedItem Is Nothing Then
            EditCategoryToolStripMenuItem.Enabled = True
            DeleteCategoryToolStripMenuItem.Enabled = True
        Else
            EditCategoryToolStripMenuItem.Enabled = False
            DeleteCategoryToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub frmRecurringInvoices_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub mniPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniPrint.Click, btnPrint.Click
        PrintList()
    End Sub

    Private Sub PrintList()
        Dim theLastUsedColumn As DataGridViewTextBoxColumn = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor show before the report work blocks the UI thread.
            Application.DoEvents()

            'remove the check box column so it's not in the report.
            dgMain.Columns(colCheck.Index).Visible = False

            'v 3.3 insert a spacer column to add space between the columns
            theLastUsedColumn = New DataGridViewTextBoxColumn
            theLastUsedColumn.HeaderText = ""
            theLastUsedColumn.Width = 60
            theLastUsedColumn.MinimumWidth = 60
            theLastUsedColumn.Name = "colSpacer"
            ' Inserting at colLastUsed's index places the spacer just before the Last Used column
            ' and pushes that column one place to the right.
            dgMain.Columns.Insert(colLastUsed.Index, theLastUsedColumn)

            Dim dgr As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "Memorized Invoices", "", 2)
            Dim sMsg As String = ""

            ' On success and on a failed report alike, the check column is shown again before the
            ' handler goes on.
            If Not dgr.RunReport(sMsg) Then
                dgMain.Columns(colCheck.Index).Visible = True
                MsgBox(sMsg, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            Else
                dgMain.Columns(colCheck.Index).Visible = True
                ReportGenUtility.ShowReportViewer(dgr)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            'remove the last used spacer column
            If Not theLastUsedColumn Is Nothing Then
                ' The spacer is removed in Finally so the grid gets back its usual columns whether
                ' the report ran, failed, or threw. The Contains check avoids removing a column
                ' that is no longer there.
                If dgMain.Columns.Contains(theLastUsedColumn) Then dgMain.Columns.Remove(theLastUsedColumn)
            End If
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub chkCheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCheckAll.Click
        Dim I As Integer

        ' This handler fires on Click and forces the box checked. Each click therefore acts as a
        ' "check all" command rather than a toggle.
        chkCheckAll.Checked = True
        bIsLoading = True
        bCheckChange = True

        For I = 0 To clstCategories.Items.Count - 1
            clstCategories.SetItemChecked(I, True)
        Next
        ' Recording the selected category and setting the client index to -1 marks the category
        ' list as the source of this change for LoadRecurringInvoices.
        curCatIdx = clstCategories.SelectedIndex
        curCIdx = -1
        ' bIsLoading is cleared before the reload, while bCheckChange stays raised until
        ' LoadRecurringInvoices returns.
        bIsLoading = False
        LoadRecurringInvoices()
        bCheckChange = False

    End Sub

    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUncheckAll.CheckedChanged
        Dim I As Integer

        ' Setting Checked back to False returns the box to unchecked after the user ticks it, so
        ' it behaves like an "uncheck all" button.
        chkUncheckAll.Checked = False
        bIsLoading = True
        bCheckChange = True

        For I = 0 To clstCategories.Items.Count - 1
            clstCategories.SetItemChecked(I, False)
        Next
        curCatIdx = clstCategories.SelectedIndex
        curCIdx = -1
        bIsLoading = False
        LoadRecurringInvoices()
        bCheckChange = False

    End Sub

    Private Sub chkClntCheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClntCheckAll.Click
        Dim I As Integer

        chkClntCheckAll.Checked = True
        bIsLoading = True
        bCheckChange = True

        For I = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(I, True)
        Next
        ' The client handlers mirror the category ones: the client selection is recorded and
        ' curCatIdx is set to -1.
        curCIdx = clstClients.SelectedIndex
        curCatIdx = -1
        bIsLoading = False
        LoadRecurringInvoices()
        bCheckChange = False

    End Sub

    Private Sub chkClntUncheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClntUncheckAll.CheckedChanged
        Dim I As Integer

        ' Like the category version, this resets the box to unchecked and then clears every client
        ' check before reloading.
        chkClntUncheckAll.Checked = False
        bIsLoading = True
        bCheckChange = True

        For I = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(I, False)
        Next
        curCIdx = clstClients.SelectedIndex
        curCatIdx = -1
        bIsLoading = False
        LoadRecurringInvoices()
        bCheckChange = False

    End Sub

End Class
