' Decides whether a vendor's insurance counts as expired, labels who created a problem when the
' chosen inspector is someone else, deletes action history entries, and opens the letters or
' archived work orders tied to actions. The flag bUseNewProcess picks between two models: under
' the old process the letters grid holds ProblemAction tags and documents are found through the
' print archive, and under the new process it holds ActionLetter tags whose ActionLinks point at
' stored documents. Deleting an action and viewing a letter both read the same dgLetters rows,
' matching ActionLetter.RefID against the action's ID. Each handler times itself with a Stopwatch
' and rethrows any exception to its caller.
Imports Common_Objects
Imports AlmeVo.xNullFunctions

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Form Procedures "
    ''' <summary>
    ''' Returns True only when the vendor needs insurance and the status query gives 0 or 2. For
    ''' example, a status of 1 gives False. iStatus starts at 0, so if the scalar call leaves it
    ''' unset, the vendor counts as expired.
    ''' </summary>
    Private Function IsInsuranceExpired(ByVal vID As Integer) As Boolean
        Dim sw = Stopwatch.StartNew()
        Try

            ' Exempt vendors skip the status query entirely and are never reported as expired.
            If InsuranceRequired(vID) Then
                Dim sError As String = ""
                Dim iStatus As Integer = 0
                Dim sSQL As String = ""
                ' The CASE returns 1 when the management company does not track vendor insurance,
                ' so that setting alone makes every required vendor read as not expired.
                sSQL = "SELECT CASE WHEN TrackVendorInsurance = 1 THEN dbo.GetInsuranceStatusForVendor(" & iNull(vID) & ") ELSE 1 END FROM MgmtCoSettings"
                Globals.DT.SelectScalarObject(sSQL, iStatus, "i", sError)
                IsInsuranceExpired = iStatus = 0 Or iStatus = 2
            Else
                IsInsuranceExpired = False
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Function
    ''' <summary>
    ''' Answers the opposite of the exemption procedure and leans toward requiring insurance. A
    ''' failed fill, a caught exception, an empty result or a null InsuranceExempt all yield True.
    ''' </summary>
    Private Function InsuranceRequired(ByVal vID As Integer) As Boolean
        Dim sw = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim bResult As Boolean = True
            Try
                Dim sSQL As String = "EXEC [IsVendorInsuranceExempt] " & iNull(vID)
                If Not Globals.DT.SelectFill(sSQL, "v", ds, sError) Then Return True
                For Each dr As DataRow In ds.Tables("v").Rows
                    ' bNull falls back to 0 for a null value, which counts as not exempt, and only
                    ' the first row is read before the loop exits.
                    bResult = Not bNull(dr("InsuranceExempt"), 0)
                    Exit For
                Next dr
                Return bResult
            Catch ex As Exception
                Return True
            End Try
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Function

#End Region

    Private Sub cboInspectors_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInspectors.SelectedIndexChanged
        Dim sw = Stopwatch.StartNew()
        Try

            ' The label is cleared first so text left from an earlier selection never stays once
            ' the conditions below stop holding.
            lblCreatedBy.Text = ""

            ' The label appears only when the selected inspector differs from the creator. A saved
            ' creator id is compared when CreatedBy is nonzero, and the logged-in user stands in
            ' as creator when it is 0 or there is no problem. For example, CreatedBy 5 with
            ' inspector 7 shows CreatedByName. A CreatedBy of -1 always shows it.
            If cboInspectors.SelectedItem IsNot Nothing Then
                If curProblem IsNot Nothing Then
                    If curProblem.CreatedBy <> 0 Then
                        If iNull(CType(cboInspectors.SelectedItem, ListItem).Value, 0) <> curProblem.CreatedBy _
                        Or curProblem.CreatedBy = -1 Then
                            lblCreatedBy.Text = "(created by:  " & curProblem.CreatedByName & ")"
                        End If
                    ElseIf iNull(CType(cboInspectors.SelectedItem, ListItem).Value, 0) <> SharedObjects.Globals.gUsr.RefID Then
                        lblCreatedBy.Text = "(created by:  " & SharedObjects.Globals.gUsr.DisplayFL & ")"
                    End If
                ElseIf iNull(CType(cboInspectors.SelectedItem, ListItem).Value, 0) <> SharedObjects.Globals.gUsr.RefID Then
                    lblCreatedBy.Text = "(created by:  " & SharedObjects.Globals.gUsr.DisplayFL & ")"
                End If
            ElseIf curProblem IsNot Nothing AndAlso curProblem.CreatedByName <> "" Then
                lblCreatedBy.Text = "(created by:  " & curProblem.CreatedByName & ")"
            End If

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        Dim sw = Stopwatch.StartNew()
        Try

            ' The role check gates the whole command, and a user without it gets only the
            ' explanatory message.
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Delete Action History") Then
                If dgActions.SelectedRows.Count > 0 Then
                    Dim pAction As ProblemAction = dgActions.SelectedRows(0).Tag

                    Dim bcontinue As Boolean = True
                    ' Under the new process, any letter whose RefID matches the action's ID holds
                    ' the deletion. It goes ahead only if that letter's links are listed in
                    ' frmListWarning and the user confirms with OK.
                    If bUseNewProcess Then
                        Dim llinks As List(Of SharedObjects.ComboObj) = New List(Of SharedObjects.ComboObj)
                        For Each r As DataGridViewRow In dgLetters.AllRows
                            Dim mLetter As ActionLetter = TryCast(r.Tag, ActionLetter)
                            If mLetter IsNot Nothing AndAlso mLetter.RefID = pAction.ID Then
                                bcontinue = False
                                If mLetter.ActionLinks IsNot Nothing AndAlso mLetter.ActionLinks.Count > 0 Then
                                    For Each lnk In mLetter.ActionLinks
                                        ' Each linked document is listed by its PDocID and display
                                        ' text so the user can see what would be orphaned.
                                        llinks.Add(New SharedObjects.ComboObj(lnk.PDocID, lnk.ToString))
                                    Next
                                End If
                            End If
                        Next
                        If llinks.Count > 0 Then
                            If New SharedObjects.frmListWarning(llinks).ShowDialog = DialogResult.OK Then bcontinue = True
                        End If
                    End If
                    If bcontinue Then

                        Dim sError As String = ""
                        If MsgBox("Are you sure you want to delete this action?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                            ' Delete reports failure only through sError. An empty string means
                            ' success, and the grid and list are touched only after it.
                            pAction.Delete(sError)
                            If sError <> "" Then
                                MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If

                            ' The grid row goes first while SelectedRows(0) still points at this
                            ' action, and then the action leaves curProblem.Actions so the
                            ' in-memory problem matches the grid.
                            dgActions.RemoveRow(dgActions.SelectedRows(0))
                            curProblem.Actions.Remove(pAction)

                            ' Letter rows tied to the deleted action are removed as well, so none
                            ' point at an action that no longer exists. This loop casts every tag
                            ' to ActionLetter.
                            If bUseNewProcess Then
                                For Each r As DataGridViewRow In dgLetters.AllRows
                                    If DirectCast(r.Tag, ActionLetter).RefID = pAction.ID Then
                                        dgLetters.RemoveRow(r)
                                    End If
                                Next
                            End If

                        End If
                    End If
                End If
            Else
                MsgBox("You must have administrator privileges or the role property 'Delete Action History' enabled to perform this action.", MsgBoxStyle.Exclamation, "Task Not Allowed")
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    Private Sub cmnuActions_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuActions.Opening
        Dim sw = Stopwatch.StartNew()
        Try

            ' Delete is enabled only when an action row is selected, which keeps SelectedRows(0)
            ' valid in the click handler.
            DeleteToolStripMenuItem1.Enabled = (dgActions.SelectedRows.Count > 0)

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    Private Sub ViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.Click
        Dim sw = Stopwatch.StartNew()
        Try

            If dgLetters.SelectedRows.Count > 0 Then
                ' Every exit path below puts the cursor back to the default before returning.
                Me.Cursor = Cursors.WaitCursor
                Cursor.Show()
                Dim mRow As DataGridViewRow = dgLetters.SelectedRows(0)

                ' The row tag's type follows the process flag: ProblemAction for the old archive
                ' lookup, ActionLetter for the new link-based viewing.
                If bUseNewProcess = False Then
                    Dim mAction As ProblemAction = mRow.Tag
                    ' A False result means no archived copy was found or the query failed, so the
                    ' user is pointed to the archive settings.
                    If ViewThisWorkOrder(mAction.TemplateID, curProblem.ProblemID, AlmeVo.Enums.ObjectTypes.MaintProblem) = False Then
                        Me.Cursor = Cursors.Default
                        Cursor.Show()
                        MsgBox("This work order is not available in the archive.  Be sure to check the archive settings on the 'Print Archive Settings' screen ('Management' menu).", MsgBoxStyle.Exclamation, "Letter Not Available")
                    End If
                Else
                    Dim sError As String = ""

                    Dim mLetter As ActionLetter = CType(mRow.Tag, ActionLetter)
                    ' Several links open a picker. One link is viewed directly, and none is
                    ' reported as an error.
                    If mLetter.ActionLinks.Count > 1 Then
                        Dim mList As New frmLetterList(mLetter.ActionLinks)
                        If mList.ShowDialog = DialogResult.OK Then
                            If mList.SelectedList IsNot Nothing Then
                                If mList.SelectedList.Count > 0 Then
                                    Dim pdList As New ArrayList
                                    For Each am As ActionLink In mList.SelectedList
                                        ' Links may share a PDocID, so each document id is added
                                        ' once before the letter builds its view.
                                        If Not pdList.Contains(am.PDocID) Then pdList.Add(am.PDocID)
                                    Next

                                    If mLetter.ViewDocument(pdList, sError) = False Then
                                        MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Me.Cursor = Cursors.Default
                                        Cursor.Show()
                                        Exit Sub
                                    End If
                                Else
                                    MessageBox.Show("No letters selected.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Me.Cursor = Cursors.Default
                                    Cursor.Show()
                                    Exit Sub
                                End If
                            End If

                        End If
                    Else
                        If mLetter.ActionLinks.Count = 1 Then
                            For Each am As ActionLink In mLetter.ActionLinks
                                If am.ViewLinkDocument(sError) = False Then
                                    MessageBox.Show(sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Me.Cursor = Cursors.Default
                                    Cursor.Show()
                                    Exit Sub
                                End If
                            Next
                        Else
                            MessageBox.Show("There are no ActionLinks attached to this ActionLetter.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Cursor = Cursors.Default
                            Cursor.Show()
                            Exit Sub
                        End If
                    End If
                End If
                Me.Cursor = Cursors.Default
                Cursor.Show()
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up copies printed earlier for this object type, reference and template. It returns
    ''' False only when the query fails or finds no rows, and that is what makes the caller show its
    ''' archive message. Otherwise it returns True even if the user cancels the picker or selects
    ''' nothing.
    ''' </summary>
    Private Function ViewThisWorkOrder(ByVal templateID As Integer, ByVal refID As Integer, ByVal refType As AlmeVo.Enums.ObjectTypes) As Boolean
        Dim sw = Stopwatch.StartNew()
        Try

            Dim sError As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC GetPreviouslyPrintedDocID " & iNull(refType) & ", " & iNull(refID) & ", " & iNull(templateID)
            If Not Globals.DT.SelectFill(sSQL, "PD", ds, sError) Then Return False

            If ds.Tables("PD").Rows.Count > 0 Then
                Dim pdIDArrayList As New ArrayList
                Dim dr As DataRow

                ' A single archived copy is reprinted without asking, while several are offered in
                ' frmSelectPrintedDocs.
                If ds.Tables("PD").Rows.Count = 1 Then
                    dr = ds.Tables("PD").Rows(0)
                    pdIDArrayList.Add(iNull(dr("PDocID"), 0))
                Else
                    Dim selForm As New frmSelectPrintedDocs
                    selForm.dt = ds.Tables("PD")
                    selForm.docType = CInt(refType)
                    If selForm.ShowDialog = DialogResult.OK Then
                        ' count is the last index, so the loop covers every item in the recipient
                        ' list.
                        Dim count As Integer = selForm.clstRecipients.Items.Count - 1
                        For i As Integer = 0 To count
                            ' The rAll option takes every item whether checked or not, otherwise
                            ' only checked items are taken, and the Contains test keeps each id
                            ' once.
                            If selForm.rAll.Checked = True And Not (pdIDArrayList.Contains(CType(selForm.clstRecipients.Items(i), ListItem).Value)) Then
                                pdIDArrayList.Add(CType(selForm.clstRecipients.Items(i), ListItem).Value)
                            ElseIf selForm.clstRecipients.GetItemChecked(i) And Not (pdIDArrayList.Contains(CType(selForm.clstRecipients.Items(i), ListItem).Value)) Then
                                pdIDArrayList.Add(CType(selForm.clstRecipients.Items(i), ListItem).Value)
                            End If
                        Next
                    End If
                End If

                ' Reprint is called only when at least one document id was chosen.
                If pdIDArrayList.Count > 0 Then
                    Functions.Reprint(pdIDArrayList, Nothing)
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Function
    Private Sub dgLetters_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgLetters.CellDoubleClick
        Dim sw = Stopwatch.StartNew()
        Try

            ' A double-click goes through the View menu item so both gestures share one code path.
            ViewToolStripMenuItem.PerformClick()

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub


End Class
