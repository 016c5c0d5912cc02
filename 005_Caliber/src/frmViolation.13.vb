' Handles a group of events on the violation form: enabling the action-history delete item,
' opening archived letters, filling the required-action text from a knowledge-base item or its
' client override, painting the background, reloading notes and copying the current violation onto
' other units. Every handler uses the same wrapper. It logs entry with the method, a category
' string and its arguments, and times itself with a Stopwatch. It logs and rethrows any exception,
' and writes the elapsed milliseconds in Finally, so timing is recorded on success, on failure and
' on every early Exit Sub. The handlers read form state kept elsewhere in the class (curViolation,
' curClient, bUseNewProcess, bNotesLoaded and the grid rows' Tag objects), so that state must be
' set before these events fire. The double-click handler opens letters by reusing the menu item's
' Click handler.
Imports System.Reflection
Imports AutoUpdaterDotNET
Imports ControlsLib.ControlFunctions
Imports Hydra
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xStringFunctions
Imports AlmeVo.xDateFunctions
Imports SharedObjects
Imports Toolbox.Letters
Imports Alerts
Imports Common_Objects

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables "

#End Region

#Region " Private Sub Methods "
#Region " Action Menu "

    ''' <summary>
    ''' Runs each time the action menu opens, so Delete always reflects the current selection and
    ''' role. VB's And does not short-circuit, so CheckRoleProperty is called even when no row is
    ''' selected.
    ''' </summary>
    Private Sub cmnuActions_Opening( _
        ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles cmnuActions.Opening

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            DeleteToolStripMenuItem1.Enabled = gUsr.CheckRoleProperty("Delete Action History") And _
                                               dgActions.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the same exception after it is logged, keeping its original
            ' stack for the caller.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

#End Region

#Region " Letters "

    ''' <summary>
    ''' Opens the letter for the first selected row only. bUseNewProcess picks the path. The legacy
    ''' path expects a ViolationAction in the row Tag and calls Functions.ViewThisLetter. The new
    ''' path expects an ActionLetter and branches on its link count: more than one opens a picker,
    ''' exactly one is viewed directly, and zero is reported as an error. If the Tag type does not
    ''' match the flag, CType throws, and the exception is logged and rethrown.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ViewToolStripMenuItem.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                ' The wait cursor is set before the possibly slow document fetch, and each normal
                ' exit below puts the default cursor back before returning.
                Me.Cursor = Cursors.WaitCursor
                Cursor.Show()

                Dim curRow As DataGridViewRow = dgLetters.SelectedRows(0)

                If Not bUseNewProcess Then
                    Dim curAction As ViolationAction
                    curAction = CType(curRow.Tag, ViolationAction)
                    Dim res As Boolean
                    res = Functions.ViewThisLetter(curAction.TemplateID, curViolation.ViolationID, ObjectTypes.Violation, curAction.PDocID)
                    ' A False result from ViewThisLetter is treated as the letter being missing
                    ' from the archive, and the user is pointed to the archive settings.
                    If res = False Then
                        Me.Cursor = Cursors.Default
                        Cursor.Show()
                        MsgBox("This letter is not available in the archive.  Be sure to check the archive settings on the 'Print Archive Settings' screen ('Management' menu).", MsgBoxStyle.Exclamation, "Letter Not Available")
                    End If
                Else
                    Dim errString As String = ""
                    Dim curLetter As ActionLetter = CType(curRow.Tag, ActionLetter)
                    If curLetter.ActionLinks.Count > 1 Then
                        Using frmLL As New frmLetterList(curLetter.ActionLinks)
                            ' If the picker is cancelled or SelectedList is Nothing, nothing is
                            ' opened and no message is shown; control falls through to the cursor
                            ' reset at the end.
                            If frmLL.ShowDialog = Windows.Forms.DialogResult.OK Then
                                If frmLL.SelectedList IsNot Nothing Then
                                    If frmLL.SelectedList.Count > 0 Then
                                        'Can just pass the docids instead of the ActionLinks List since each
                                        'ActionHistoryID is it's own unique logical document-
                                        Dim arrDocs As New ArrayList
                                        For Each curLink As ActionLink In frmLL.SelectedList
                                            ' Duplicate document IDs are dropped. For example,
                                            ' three chosen links with PDocIDs 7, 7 and 9 give
                                            ' arrDocs {7, 9}, so each document is opened once.
                                            If Not arrDocs.Contains(curLink.PDocID) Then
                                                arrDocs.Add(curLink.PDocID)
                                            End If
                                        Next
                                        ' On failure, ViewDocument fills errString through the
                                        ' ByRef argument, and that text is shown to the user as it
                                        ' stands.
                                        Dim res As Boolean = curLetter.ViewDocument(arrDocs, errString)
                                        If Not res Then
                                            MessageBox.Show(errString, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Me.Cursor = Cursors.Default
                                            Cursor.Show()
                                            Exit Sub
                                        End If
                                    Else
                                        MessageBox.Show("No letters selected.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Me.Cursor = Cursors.Default
                                        Cursor.Show()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End Using
                    ElseIf curLetter.ActionLinks.Count = 1 Then
                        ' The loop runs exactly once here because the link count is 1; it is only
                        ' a way to reach the single item in the collection.
                        For Each curLink As ActionLink In curLetter.ActionLinks

                            Dim res As Boolean = curLink.ViewLinkDocument(errString)
                            If Not res Then
                                MessageBox.Show(errString, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Cursor = Cursors.Default
                                Cursor.Show()
                                Exit Sub
                            End If
                        Next
                    Else
                        MessageBox.Show("There are no ActionLinks attached to this ActionLetter.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Cursor = Cursors.Default
                        Cursor.Show()
                        Exit Sub
                    End If

                End If
                ' Reached after a successful view and after a cancelled picker or a Nothing
                ' selection; every error branch has already reset the cursor and left.
                Me.Cursor = Cursors.Default
                Cursor.Show()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    Private Sub dgLetters_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dgLetters.CellDoubleClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Double-click is routed through the menu item, so both ways of opening a letter share
            ' the same selection checks, paths and messages.
            ViewToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Replaces txtRequiredAction with the RequiredAction column of the master KBItems row for the
    ''' selected combo item. Nothing happens if no item is selected, and the text box is left
    ''' unchanged when SelectScalarString returns False.
    ''' </summary>
    Private Sub btnLoadMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadMaster.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If cboItems.SelectedItem Is Nothing = False Then
                Dim str, strTemp, strSQL As String
                str = "" : strTemp = "" : strSQL = ""
                ' The selected item must be a KBItem for this cast to succeed. Its ID goes through
                ' iNull and is then concatenated directly into the SQL text.
                strSQL = "SELECT RequiredAction FROM KBItems WHERE KBItemID = " & iNull((CType(cboItems.SelectedItem, KBItem)).KBItemID, 1, True)
                ' Only the Boolean result and strTemp are read here; str is passed but never
                ' inspected afterwards.
                If DT.SelectScalarString(strSQL, strTemp, str) Then
                    txtRequiredAction.Text = strTemp
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Works like btnLoadMaster_Click, but reads from KBItemOverrides and filters on both the item
    ''' ID and curClient.ClientID, so curClient must be set before this button is used.
    ''' </summary>
    Private Sub btnLoadOverride_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadOverride.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strSQL As String = ""
            If cboItems.SelectedItem Is Nothing = False Then
                Dim strTemp, errMsg As String
                strTemp = "" : errMsg = ""
                strSQL = String.Format("SELECT RequiredAction FROM KBItemOverrides WHERE KBItemID = {0} AND ClientID = {1}", iNull((CType(cboItems.SelectedItem, KBItem)).KBItemID, 1, True), iNull(curClient.ClientID, 1, True))
                ' errMsg receives any failure text but is not shown; on False the text box simply
                ' keeps its previous contents.
                If DT.SelectScalarString(strSQL, strTemp, errMsg) Then
                    txtRequiredAction.Text = strTemp
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

#End Region

#Region " Paint "
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    Private Sub frmViolation_MenuStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MenuStart
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a horizontal gradient on every repaint. Because the logging
    ''' wrapper also runs on each paint, every repaint adds an entry and a timing record to the log.
    ''' </summary>
    Private Sub frmViolation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Horizontal)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

#End Region

    Private Sub frmViolation_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    Private Sub llWhyBlank_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llWhyBlank.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Informational only; the number is assigned when the violation is saved, so an
            ' unsaved violation shows it blank.
            MsgBox("The violation number will be generated upon saving the violation.", MsgBoxStyle.Information, "Help")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    Private Sub tsbReloadNotes_Click(sender As Object, e As EventArgs) Handles tsbReloadNotes.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'Force flag reset and re-load notes-
            bNotesLoaded = False
            LoadNotes()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

#Region " Open Violations "

    ''' <summary>
    ''' Copies the current violation to units picked in frmUnitSelection. The handler first checks
    ''' whether the violation has assessed fines and shows the dialog. If the user confirms, it asks
    ''' whether fines should go to the copies. It then gathers the selected units, saves this
    ''' violation and calls Duplicate once per destination. Cancel at the fine prompt stops the
    ''' process before anything is saved.
    ''' </summary>
    Private Sub btnDuplicate_Click(sender As Object, e As EventArgs) Handles btnDuplicate.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim arrDests As New ArrayList
            Dim bFines As Boolean = False
            Dim bPostFines As Boolean = False

            ' The same arrDests list passed to the dialog's constructor is the one appended to
            ' below and then iterated for duplication.
            Using frm As New frmUnitSelection(curClient.ClientID, arrDests, ObjectTypes.Violation, True, False, False)
                'Check for fines-
                If dgActions.AllRows.Count = 0 Then
                    LoadActions()
                End If

                For Each r As DataGridViewRow In dgActions.AllRows
                    Dim c As ViolationAction = CType(r.Tag, ViolationAction)
                    'Only look for fines assessed in the violation-
                    If c.ActionType = ViolationActions.Assessed And c.RefType = ViolationActionReferenceTypes.Fine And c.RefID > 0 Then
                        bFines = True
                        Exit For
                    End If
                Next
                'If the form successfully loaded-
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    'Check for fines-
                    If bFines Then
                        ' Adding the two MsgBoxStyle values combines the question icon with
                        ' Yes/No/Cancel buttons.
                        Select Case MsgBox("This violation includes fines. Do you want to post fines on the newly created violations?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Violation Includes Fines")
                            Case MsgBoxResult.Cancel
                                ' Leaving here still disposes frm through Using and logs the
                                ' timing in Finally, and nothing has been saved yet.
                                Exit Sub
                            Case MsgBoxResult.Yes
                                bPostFines = True
                            Case MsgBoxResult.No
                                bPostFines = False
                            Case Else
                                'Do nothing and proceed-
                        End Select
                    End If

                    Dim arrUnits As New ArrayList, arrGroups As New ArrayList

                    'Save to get the ViolationID-
                    Dim loadedGroups As ArrayList = frm.LoadedGroups

                    For Each groupRow As DataGridViewRow In frm.dgGroups.Rows
                        Dim curGroup As Group = CType(groupRow.Tag, Group)
                        ' Only groups listed in the dialog's LoadedGroups are read. Units in any
                        ' other group row are skipped even if they are marked Selected.
                        If loadedGroups.Contains(curGroup.ID) Then
                            For Each u As Unit In curGroup.Units
                                If u.Selected Then
                                    Dim arr As New ArrayList
                                    arr.Add(curGroup.ID)
                                    arr.Add(u.UnitID)
                                    If u.CurrentUnitAccount IsNot Nothing Then
                                        arr.Add(u.CurrentUnitAccount.ID)
                                    Else
                                        arr.Add(0)
                                    End If
                                    ' Each destination is a three-item list in a fixed order:
                                    ' group ID, unit ID, account ID. For example, group 4 and unit
                                    ' 12 with no current account give {4, 12, 0}.
                                    arrDests.Add(arr)
                                End If
                            Next
                        End If
                    Next

                    ' Saving happens after the destinations are gathered and before any copy is
                    ' made. It runs even when no unit was selected, in which case the loop below
                    ' does nothing.
                    SaveViolation(False)

                    For Each ar As ArrayList In arrDests
                        'Then duplicate-
                        Dim curGroupID, curUnitID, curUnitAccountID As Integer
                        ' The indexes must match the order used when the list was built above;
                        ' reordering either place would mix up group, unit and account IDs.
                        curGroupID = CType(ar(0), Integer)
                        curUnitID = CType(ar(1), Integer)
                        curUnitAccountID = CType(ar(2), Integer)

                        Dim errString As String = ""
                        ' A failed copy shows its message, and the loop then moves on to the next
                        ' destination. Copies that already succeeded are kept.
                        If Not curViolation.Duplicate(curGroupID, curUnitID, curUnitAccountID, bPostFines, errString) Then
                            MessageBox.Show(errString, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Next


                End If
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    Private Sub pbHelpDuplicate_Click(sender As Object, e As EventArgs) Handles pbHelpDuplicate.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Passes the clicked control itself to GetNaviToolTip so the tooltip is shown for that
            ' control.
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

#End Region

End Class
