' Keeps a maintenance problem's action history in step with user edits, and handles work-order
' sending, letter viewing and map cropping for the problem form. A deadline change or a sent work
' order builds a ProblemAction, inserts it at the front of curProblem.Actions, and calls
' SaveProblem. If the save fails, the action is taken back out, so the list only holds saved
' entries. Sending a work order goes through PrintThisProblem, which uses the shared pjItems,
' cppe, bwPrepPrinting, fStatus and bPrintPrepSuccess. CreatePlatImage cuts the area around the
' mapped common area or unit out of the group's plat image for pnlPlat.
Imports System.ComponentModel
Imports CaliberPrinting
Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"
    ''' <summary>
    ''' Handles the deadline picker's CloseUp. A changed calendar day on an already-saved problem is
    ''' checked against the problem date, logged as a NextDeadline_Set action and saved at once;
    ''' otherwise it is rejected or ignored.
    ''' </summary>
    Private Sub dpNextFollowUpDate_CloseUp(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles dpDeadlineDate.CloseUp
        Dim ac As Common_Objects.ProblemAction = Nothing
        Try
            ' bChangingDate stays raised for the whole handler, and the Finally block clears it on
            ' every exit path.
            bChangingDate = True
            Dim nd As Date = e.Value
            ' Converting to a short date string and back to Date drops the time of day, so the
            ' comparisons below work on calendar days only.
            Dim nnd As Date = nd.ToShortDateString

            ' The handler acts only outside of loading, only when the day really differs from
            ' DeadlineDate, and only for a problem that already has an ID, since the action needs
            ' a ProblemID.
            If Not bIsLoading And nnd <> DeadlineDate.ToShortDateString And curProblem.ProblemID > 0 Then
                ' The comparison is strict, so a deadline on the same day as the problem date is
                ' accepted.
                If nnd < CDate(curProblem.ProblemDate.ToShortDateString) Then
                    MsgBox("You cannot set the next action date to a date before the maintenance problem date.  Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Validation Error")
                    ' bIsLoading is raised while the label is reset, so code that checks it, this
                    ' handler included, does not treat the reset as a user edit.
                    bIsLoading = True
                    lblDeadlineDate.Text = DeadlineDate.ToShortDateString
                    bIsLoading = False
                    dpDeadlineDate.Focus()
                    Exit Sub
                End If

                ' The action text records both the old and new day, taken from DeadlineDate before
                ' curProblem.DeadlineDate is overwritten.
                ac = New Common_Objects.ProblemAction
                ac.Action = String.Format("Deadline date was changed from {0} to {1}.", DeadlineDate.ToShortDateString, nnd.ToShortDateString)
                ac.ActionDate = Now
                ac.ActionType = AlmeVo.Enums.MaintenanceActions.NextDeadline_Set
                ac.Author = gUsr.DisplayFL
                ac.Printed = False
                ac.Source = Common_Objects.Violation.ViolationSources.System
                ac.TemplateID = 0
                ac.TemplateName = ""
                ac.ProblemID = curProblem.ProblemID
                ac.DeadlineDate = nnd
                curProblem.DeadlineDate = ac.DeadlineDate
                curProblem.Actions.Insert(0, ac)
                ' If the save fails, the action is removed again so the in-memory history holds no
                ' unsaved entry.
                If SaveProblem(False) = False Then
                    curProblem.Actions.Remove(ac)
                    Exit Sub
                End If

                ' Clearing ac after a successful save stops the Catch block from removing an
                ' action that is already stored if LoadActions throws.
                ac = Nothing
                LoadActions()
            End If
        Catch ex As Exception
            ' ac is still set here only when the failure happened before or during the save.
            If ac IsNot Nothing Then
                curProblem.Actions.Remove(ac)
            End If
            MsgBox("The deadline date could not be changed." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        Finally
            ' This runs on Exit Sub and on an exception too, so bChangingDate never stays
            ' set.
            bChangingDate = False
        End Try
    End Sub

    ''' <summary>
    ''' Sends a work order for the current problem. It needs a vendor and a template, prints through
    ''' PrintThisProblem, and on success saves a Sent_Letter action that records the generated
    ''' document IDs.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' SelectedItem is Nothing when no template is chosen, which the ElseIf below reports.
        Dim temp As Common_Objects.Template = cboTemplates.SelectedItem

        Dim created As Boolean = False
        Dim pa As New Common_Objects.ProblemAction
        ' The vendor is checked before the template, so with neither selected only the vendor
        ' message appears.
        If cboVendors.SelectedItem Is Nothing Then
            MsgBox("You must first assign a vendor before you can send a work order.  Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Vendor Selected")
            Exit Sub
        ElseIf temp Is Nothing Then
            MsgBox("There is no work order template selected. Please click the Actions/Notifications tab, select a work order template, and then try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Template Selected")
            Exit Sub
        Else
            pa.ProblemID = curProblem.ProblemID
            pa.TemplateID = temp.TemplateID
            pa.TemplateName = temp.Name
            pa.ActionType = AlmeVo.Enums.MaintenanceActions.Sent_Letter
            Dim pDocIDList As New ArrayList

            ' PrintThisProblem saves the problem first and fills created and pDocIDList through
            ' its ByRef parameters.
            If PrintThisProblem(pa, False, False, created, pDocIDList) Then
                Dim action As New Common_Objects.ProblemAction
                ' created is true when PrintThisProblem took the previously-printed path, so the
                ' entry says "Resent" instead of "Sent".
                If created Then
                    action.Action = String.Format("Resent '{0}' letter.", pa.TemplateName)
                Else
                    action.Action = String.Format("Sent '{0}' letter.", pa.TemplateName)
                End If
                action.ActionDate = Now
                action.ActionType = AlmeVo.Enums.MaintenanceActions.Sent_Letter
                action.Author = gUsr.DisplayFL
                action.Printed = True
                action.Source = Common_Objects.Violation.ViolationSources.System
                action.TemplateID = pa.TemplateID
                action.TemplateName = pa.TemplateName
                action.ProblemID = curProblem.ProblemID

                ' Under bUseNewProcess every document ID from the print job is copied into the
                ' action; otherwise PDocID is set to 0.
                If bUseNewProcess Then
                    action.PDocIDList = New ArrayList
                    If pDocIDList IsNot Nothing AndAlso pDocIDList.Count > 0 Then
                        For Each i As Integer In pDocIDList
                            action.PDocIDList.Add(i)
                        Next
                    End If
                Else
                    action.PDocID = 0
                End If

                curProblem.Actions.Insert(0, action)
                ' A failed save takes the new action back out; a successful one reloads the list,
                ' resets the deadline label from the picker and clears chkPrint.
                If Me.SaveProblem(False) = False Then
                    curProblem.Actions.Remove(action)
                    Exit Sub
                Else
                    Me.LoadActions()
                    lblDeadlineDate.Text = Me.dpDeadlineDate.Value.ToShortDateString
                    Me.chkPrint.Checked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the work order was printed and sent, or when PreviouslyPrinted reports a
    ''' reprint. bReprinted and pDocIDList are outputs; the ID list is filled only when new
    ''' documents are generated.
    ''' </summary>
    Private Function PrintThisProblem(ByVal pa As Common_Objects.ProblemAction, ByVal PrintLabels As Boolean, ByVal bEmail As Boolean, ByRef bReprinted As Boolean, ByRef pDocIDList As ArrayList) As Boolean
        Dim sMsg As String = ""
        Dim bWasPreviouslyPrinted As Boolean = False
        ' Saving first ensures curProblem has a ProblemID before it is copied into pa and the
        ' print item.
        If Me.SaveProblem(False) = False Then
            Return False
        Else
            pa.ProblemID = curProblem.ProblemID

            Dim bSuccess As Boolean = True
            ' Only a False result from PreviouslyPrinted leads to generating a new document;
            ' otherwise the outcome depends solely on bWasPreviouslyPrinted.
            If PreviouslyPrinted(pa.TemplateID, curProblem.ProblemID, 6, bWasPreviouslyPrinted, True, Nothing, Nothing) = False Then
                Dim printItem As New Common_Objects.PrintLetterJobItem

                ' pjItems is cleared so the job holds exactly this one problem item.
                pjItems.Clear()
                printItem.JobItemType = AlmeVo.Enums.ObjectTypes.MtcProblem
                printItem.ID = pa.ProblemID
                printItem.ActionID = pa.ID
                printItem.TemplateID = pa.TemplateID
                printItem.TemplateName = pa.TemplateName
                printItem.ClientID = curClient.ClientID
                printItem.GroupID = curGroup.ID
                pjItems.Add(printItem)

                cppe = New PrintEngine

                bwPrepPrinting = New BackgroundWorker
                bwPrepPrinting.RunWorkerAsync()

                fStatus = New Common_Objects.frmStatus("Preparing to send this work order.", True, False, False)
                ' ShowDialog blocks until the status form closes, and only then is
                ' bPrintPrepSuccess read.
                fStatus.ShowDialog()

                If bPrintPrepSuccess = True Then
                    If cppe.Documents.Count > 0 Then
                        If cppe.EditAndSaveDocuments(False, False, False) Then
                            If pDocIDList Is Nothing Then
                                pDocIDList = New ArrayList
                            End If

                            ' Document IDs are collected before printing, so they reach the caller
                            ' even when PrintAndTransmitDocuments fails and bSuccess becomes
                            ' False.
                            For Each d As CaliberPrinting.PrintDocument In cppe.Documents
                                pDocIDList.Add(d.DocumentID)
                            Next

                            If Not cppe.PrintAndTransmitDocuments(gMgmtCO.UseWordPrintDialog, Nothing, Nothing, True, Nothing) Then
                                bSuccess = False
                            End If
                        Else
                            bSuccess = False
                        End If
                        ' Results are shown whether or not editing and printing succeeded.
                        cppe.ShowResults("Send Work Order", "", False, False)
                    Else
                        MsgBox("A work order was not generated for this maintenance issue.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Work Orders Generated")
                        Return False
                    End If
                Else
                    MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            Else
                bReprinted = bWasPreviouslyPrinted
                If Not bReprinted Then
                    Return False
                End If
            End If
            Return bSuccess
        End If
    End Function

    ''' <summary>
    ''' Finds previously printed documents for a template and reference and reprints one. It returns
    ''' False only when no stored document is found; a cancelled choice still returns True.
    ''' </summary>
    Private Function ViewThisViolationLetter(ByVal templateID As Integer, ByVal refID As Integer, ByVal refType As AlmeVo.Enums.ObjectTypes, ByVal ExistingDocID As Integer) As Boolean
        Dim sMsg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        ' When a document ID is given, it is looked up first; the ID is replaced from the result
        ' only when exactly one row comes back.
        If ExistingDocID > 0 Then
            'Get doc by PDocID
            sSQL = String.Format("EXEC [GetPreviouslyPrintedDocFromID] {0}, {1}, {2}, {3}", AlmeVo.xNullFunctions.iNull(refType, 1, True), AlmeVo.xNullFunctions.iNull(refID, 1, True), AlmeVo.xNullFunctions.iNull(templateID, 1, True), AlmeVo.xNullFunctions.iNull(ExistingDocID, 1, True))
            DT.SelectFill(sSQL, "PD", ds, sMsg)
            If ds.Tables("PD").Rows.Count > 0 AndAlso ds.Tables("PD").Rows.Count = 1 Then
                ExistingDocID = AlmeVo.xNullFunctions.iNull(ds.Tables("PD").Rows(0).Item("PDocID"), 0, True)
            End If
        End If

        ' A zero ID, given or read from the row, falls back to listing every stored document for
        ' the reference and template.
        If ExistingDocID = 0 Then
            ds = New DataSet
            sSQL = String.Format("EXEC [GetPreviouslyPrintedDocIDs] {0}, {1}, {2}", AlmeVo.xNullFunctions.iNull(refType, 1, True), AlmeVo.xNullFunctions.iNull(refID, 1, True), AlmeVo.xNullFunctions.iNull(templateID, 1, True))
            DT.SelectFill(sSQL, "PD", ds, sMsg)
        End If

        If ds.Tables("PD").Rows.Count > 0 Then
            Dim pDocIDList As New ArrayList
            ' With one row, a known ExistingDocID wins over the row's PDocID.
            If ds.Tables("PD").Rows.Count = 1 Then
                Dim dr As DataRow = ds.Tables("PD").Rows(0)
                If ExistingDocID > 0 Then
                    pDocIDList.Add(ExistingDocID)
                Else
                    pDocIDList.Add(AlmeVo.xNullFunctions.iNull(dr.Item("PDocID"), 0, True))
                End If
            Else
                ' With several rows, the user picks one; a cancelled dialog returns True without
                ' reprinting.
                Dim F As New frmSelectPrintedDoc(ds.Tables("PD"), False)
                If F.ShowDialog = DialogResult.Cancel Then
                    Return True
                End If
                pDocIDList.Add(F.PDocID)
            End If

            If pDocIDList.Count > 0 Then
                Reprint(pDocIDList, Nothing)
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Actions are inserted at index 0 above, so the list is scanned from the front. A
    ''' SendingForPrinting action counts only when no Sent_Letter comes before it.
    ''' </summary>
    Private Function GetReadyToPrintProblemAction() As Common_Objects.ProblemAction
        For Each pa As Common_Objects.ProblemAction In curProblem.Actions
            If pa.ActionType = AlmeVo.Enums.MaintenanceActions.SendingForPrinting Then
                Return pa
            ElseIf pa.ActionType = AlmeVo.Enums.MaintenanceActions.Sent_Letter Then
                Return Nothing
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first Sent_Letter action from the front of the list, or Nothing when there is
    ''' none.
    ''' </summary>
    Private Function GetLastPrintProblemAction() As Common_Objects.ProblemAction
        For Each pa As Common_Objects.ProblemAction In curProblem.Actions
            If pa.ActionType = AlmeVo.Enums.MaintenanceActions.Sent_Letter Then
                Return pa
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds platBMP and polyRect for pnlPlat: a crop around the common area's polygon, or the
    ''' unit's when there is no common area, or the whole plat when neither exists. Any error is
    ''' swallowed, leaving bLocationLoaded unchanged.
    ''' </summary>
    Private Sub CreatePlatImage()
        Try
            ' The plat image is loaded lazily, only when the group has none yet.
            If curGroup.PlatImage Is Nothing Then
                curGroup.LoadPlatImage(False)
            End If

            If curGroup.PlatImage Is Nothing Then
                Exit Sub
            Else
                ' Cropping works on a clone, so the group's own image is never changed.
                origPlat = curGroup.PlatImage.Clone
            End If

            If origPlat IsNot Nothing Then
                ' A common area takes priority over a unit when both are set.
                If curCommonArea IsNot Nothing Then
                    'Get the rect that encloses the poly
                    polyRect = GetPolyRect(curCommonArea.MappedArea.Poly, origPlat)

                    'Do not load if not visible on map
                    If polyRect <> Nothing Then
                        Try
                            ' The crop is copied pixel by pixel with an offset; for a rect at
                            ' X=100, Y=50 sized 20×10, pixel (0,0) comes from (100,50) and (19,9)
                            ' comes from (119,59).
                            platBMP = New Bitmap(polyRect.Width, polyRect.Height)

                            For w As Integer = 0 To platBMP.Width - 1
                                For h As Integer = 0 To platBMP.Height - 1
                                    'the pixels are positioned relative to their enclosing
                                    'rectangle, so actual X = rect.X + platBMP.X etc.
                                    platBMP.SetPixel(w, h, origPlat.GetPixel(w + polyRect.X, h + polyRect.Y))
                                Next
                            Next

                        Catch ex As Exception
                            ' If any copy fails, for example when the rect reaches past the plat's
                            ' edges and GetPixel throws, both values are cleared together.
                            platBMP = Nothing
                            polyRect = Nothing
                        End Try
                    End If
                ElseIf curUnit IsNot Nothing Then
                    'Get the rect that encloses the poly
                    polyRect = GetPolyRect(curUnit.MappedArea.Poly, origPlat)

                    'Do not load if not visible on map
                    If polyRect <> Nothing Then
                        Try
                            platBMP = New Bitmap(polyRect.Width, polyRect.Height)

                            For w As Integer = 0 To platBMP.Width - 1
                                For h As Integer = 0 To platBMP.Height - 1
                                    'the pixels are positioned relative to their enclosing
                                    'rectangle, so actual X = rect.X + platBMP.X etc.
                                    platBMP.SetPixel(w, h, origPlat.GetPixel(w + polyRect.X, h + polyRect.Y))
                                Next
                            Next

                        Catch ex As Exception
                            platBMP = Nothing
                            polyRect = Nothing
                        End Try
                    End If
                Else
                    ' With no mapped area, platBMP points to origPlat itself and the rect covers
                    ' the full image.
                    platBMP = origPlat
                    polyRect = New Rectangle(0, 0, platBMP.Width, platBMP.Height)
                End If
            Else
                platBMP = Nothing
                polyRect = Nothing
            End If
            ' Repainting the panel and setting bLocationLoaded happen only on paths that get past
            ' the missing-image check.
            Me.pnlPlat.Refresh()
            Me.bLocationLoaded = True
        Catch ex As Exception
            'Nothing for now.  Just return.
        End Try
    End Sub

    ''' <summary>
    ''' Removes the marked point and empties all four coordinate boxes; clearing txtLocX and txtLocY
    ''' also fires their TextChanged handler, which repaints the plat.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Me.BlipPT = Nothing
        Me.txtLocX.Text = ""
        Me.txtLocY.Text = ""
        Me.txtLatitude.Text = ""
        Me.txtLongitude.Text = ""
    End Sub

    ''' <summary>
    ''' One handler serves both coordinate boxes, so any edit to X or Y repaints pnlPlat.
    ''' </summary>
    Private Sub txtLocX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLocY.TextChanged, txtLocX.TextChanged
        pnlPlat.Refresh()
    End Sub

#End Region

End Class
