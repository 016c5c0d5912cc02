' Edits a maintenance issue. Its code checks the form's controls, copies them into the current
' problem and saves it, and it reacts when the user changes a control. SaveProblem is the one save
' path. The status-change handler adds a status-change action at the front of the problem's
' Actions, then calls SaveProblem(False), and takes the action back out if the save fails. Picking
' a maintenance item rebuilds the vendor list, putting the vendors that serve that item first. Tab
' pages load their content on first visit, while that page's loaded flag is still False. All of
' these share curProblem, curClient, curUnit, curCommonArea and the bIsLoading and bChangingDate
' flags.
Imports Common_Objects
Imports AP___Vendor_Management
Imports CommonClasses
Imports AlmeVo
Imports DevExpress.XtraEditors
Imports AP___Expense_Management
Imports SharedObjects

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns False without touching curProblem when the inspector, category or item is missing,
    ''' because those three checks run before any field is copied. If the save itself fails, the
    ''' copied values stay on curProblem and False is returned. bShowMessage only controls the
    ''' success box; validation and failure boxes always show.
    ''' </summary>
    Private Function SaveProblem(ByVal bShowMessage As Boolean) As Boolean

        Dim sErr As String
        ' pAction stays Nothing unless the problem is new (ProblemID 0), when it becomes the
        ' creation action.
        Dim pAction As ProblemAction
        sErr = ""
        pAction = Nothing

        'validation checks go here...
        If cboInspectors.SelectedItem Is Nothing Then
            MsgBox("You must first select an inspector (on the 'General' tab) before you can save this maintenance issue.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
            Return False
        End If

        If cboCategories.SelectedItem Is Nothing Then
            MsgBox("You must first select a category (on the 'General' tab) before you can save this maintenance issue.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
            Return False
        End If

        If cboItems.SelectedItem Is Nothing Then
            MsgBox("You must first select a maintenance item (on the 'General' tab) before you can save this maintenance issue.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Validation Error")
            Return False
        End If

        ' Every assignment below changes the shared curProblem in place. The status handler relies
        ' on this and reads curProblem's values as the saved state.
        With curProblem
            .ClientID = curClient.ClientID
            .Description = txtDescription.Text
            .GroupID = curGroup.ID

            .KBCatID = CType(cboCategories.SelectedItem, KBCategory).KBCatID
            .KBCatName = CType(cboCategories.SelectedItem, KBCategory).CategoryName
            .KBItemID = CType(cboItems.SelectedItem, KBItem).KBItemID
            .KBItemName = CType(cboItems.SelectedItem, KBItem).ItemName

            .Latitude = txtLatitude.Text
            .LocX = iNull(txtLocX.Text, 0, True)
            .LocY = iNull(txtLocY.Text, 0, True)
            .Longitude = txtLongitude.Text
            .Print = chkPrint.Checked
            ' The plain status index is only a default. When a detailed status is selected, its
            ' BaseType overwrites it, so the detailed status decides the base status.
            .BaseStatus = cboStatus.SelectedIndex
            If cmbProblemStatus.SelectedItem IsNot Nothing Then
                .ProblemStatusID = CType(cmbProblemStatus.SelectedItem, ProblemStatus).StatusID
                .ProblemStatusText = CType(cmbProblemStatus.SelectedItem, ProblemStatus).Status
                .BaseStatus = CType(cmbProblemStatus.SelectedItem, ProblemStatus).BaseType
            End If

            ' The inspector is cleared first so that a missing selection saves as ID 0 and empty
            ' text, not the previous inspector.
            .InspectorID = 0
            .Inspector = ""
            If cboInspectors.SelectedItem IsNot Nothing Then
                .InspectorID = iNull(CType(cboInspectors.SelectedItem, ListItem).Value, 0, True)
                .Inspector = sNull(CType(cboInspectors.SelectedItem, ListItem).Text, 0, True)
            End If

            .VendorID = 0
            ' The vendor combo also holds the "<no vendor assigned>" text and the boundary line
            ' added by cboItems_SelectedIndexChanged. The type check leaves VendorID at 0 when
            ' either of those is picked.
            If cboVendors.SelectedItem IsNot Nothing AndAlso TypeOf cboVendors.SelectedItem Is ClientVendor Then
                .VendorID = CType(cboVendors.SelectedItem, ClientVendor).VendorID
            End If

            ' Unlike vendor and inspector, the template has no reset, so with nothing selected the
            ' problem keeps its previous template ID and name.
            If cboTemplates.SelectedItem IsNot Nothing Then
                .PrintTemplateID = CType(cboTemplates.SelectedItem, Template).TemplateID
                .PrintTemplateName = CType(cboTemplates.SelectedItem, Template).Name
            End If

            'this is a bit confusing - DeadlineDate only changes whenever the datetimepickers change value.  The maintenance problem deadlinedate changes as the problemdate changes (for inspections).
            If Not bChangingDate Then
                .DeadlineDate = dpDeadlineDate.Value.ToShortDateString()
            End If

            ' Reference precedence is common area, then unit, then the client itself, which is
            ' stored with RefID 0.
            If curCommonArea IsNot Nothing Then
                .RefType = Enums.ObjectTypes.CommonArea
                .RefID = curCommonArea.CommonAreaID
            ElseIf curUnit IsNot Nothing Then
                .RefType = Enums.ObjectTypes.Unit
                .RefID = curUnit.UnitID
            Else
                .RefType = Enums.ObjectTypes.Client
                .RefID = 0
            End If

            ' Date and time come from two controls and are joined with a space, each in the
            ' current culture's short format. For example, a date part and a time part give
            ' "<date> <time>".
            .ProblemDate = String.Format("{0} {1}", dpProblemDate.Value.ToShortDateString, dpProblemTime.EditValue.ToShortTimeString)
            .Estimate = decNull(txtEstimatedCost.Text, 0, True, Nothing)
            .FixedCost = chkFixedPrice.Checked
            .HomeownerBillable = chkHomeownerBillable.Checked
            .PrintInvoiceOnly = chkPrintInvoiceOnly.Checked
            .JobLocation = ""
            If cboLocations.SelectedItem IsNot Nothing AndAlso TypeOf cboLocations.SelectedItem Is TaxType Then
                .JobLocation = CType(cboLocations.SelectedItem, TaxType).Location
            End If

            .AssignedTo = 0
            If cboAssignedTo.SelectedItem IsNot Nothing AndAlso TypeOf cboAssignedTo.SelectedItem Is ListItem Then
                .AssignedTo = CType(cboAssignedTo.SelectedItem, ListItem).Value
            End If

            .Recurring = chkRecurring.Checked

            ' While recurring, only the category ID is refreshed here and the schedule fields are
            ' left as they are. Unticking recurring clears the whole schedule.
            If .Recurring Then
                If cboRecCategories.SelectedItem IsNot Nothing Then
                    .RecInvCategoryID = CType(cboRecCategories.SelectedItem, ListItem).Value
                Else
                    .RecInvCategoryID = 0
                End If
            Else 'if no longer recurring, set default to 0, which is no schedule.
                .RecInvCategoryID = 0
                .SchFrequency = 0
                .SchStartDate = dNull(Nothing, 0, True)
                .SchEndType = 0
                .SchEndDate = dNull(Nothing, 0, True)
            End If

            ' A ProblemID of 0 marks an unsaved problem. These steps run before Save, so each call
            ' while the ID is still 0 adds another creation action and draws another work order
            ' number.
            If .ProblemID = 0 Then
                .Source = Violation.ViolationSources.BM_Pro
                'add 'creation of problem' action note:
                pAction = New ProblemAction
                If .ProblemStatusText <> "" Then
                    ' The text uses the lowercase enum name of BaseStatus. For example, a base
                    ' status of Closed gives "Created closed maintenance issue."
                    pAction.Action = $"Created {[Enum].GetName(GetType(Enums.MaintenanceStatuses), .BaseStatus).ToString().ToLower()} maintenance issue."
                Else
                    pAction.Action = $"Created {[Enum].GetName(GetType(Enums.MaintenanceStatuses), .BaseStatus).ToString().ToLower()} maintenance issue."
                End If

                pAction.ActionDate = Now
                pAction.ActionType = Enums.MaintenanceActions.Added
                pAction.Author = gUsr.DisplayFL
                pAction.Printed = False
                pAction.Source = Violation.ViolationSources.BM_Pro
                pAction.TemplateID = 0
                pAction.TemplateName = ""
                ' The creation action's deadline is the problem date picker's value, not the
                ' deadline picker's.
                pAction.DeadlineDate = dpProblemDate.Value
                .Actions.Add(pAction)

                'generate and set the new work order number...
                txtWorkOrderNumber.Text = GetNewWorkOrderNumber()
                .WorkOrderNumber = txtWorkOrderNumber.Text

                'hide the link label that shows why the wo num is blank...
                llWhyBlank.Visible = False
            End If
            .RequestedBy = cboRequestedBy.SelectedIndex

            ' Only after a successful Save are the unit or common area colour bits refreshed, the
            ' notes-changed flag cleared, other listeners notified and the action list reloaded.
            If .Save(sErr) Then

                If curUnit IsNot Nothing Then
                    curUnit.UpdateColorBitmask(Unit.eColorBits.Problems)
                ElseIf curCommonArea IsNot Nothing Then
                    curCommonArea.UpdateColorBitmask()
                End If

                mNotesChanged = False

                'let sp2 know that the maintenance has been modified:
                EventFactory.Factory.RaiseMaintenanceSaved(New ArrayList() From {curProblem})

                LoadActions()

                If bShowMessage Then
                    MsgBox("Maintenance issue has been saved.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Maintenance Issue Saved")
                End If

                Return True
            Else
                MsgBox("Maintenance issue failed to save for the following reason:  " & sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Save Failure")
                Return False
            End If

        End With

    End Function

    ''' <summary>
    ''' Rebuilds the vendor list in this order: a placeholder entry, then vendors whose
    ''' comma-separated KBItemIDs contain the item's ID, then a boundary line if any matched, then
    ''' all other vendors. Split compares whole entries, so "3,12" matches item 12 but not item 1.
    ''' </summary>
    Private Sub cboItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboItems.SelectedIndexChanged

        'When they select the item, we populate the potential existing vendors for the trade/item:
        Dim bFound As Boolean = False
        cboVendors.Items.Clear()
        cboVendors.Items.Add("<no vendor assigned>")

        If cboItems.SelectedItem IsNot Nothing Then
            Dim kbi As KBItem = DirectCast(cboItems.SelectedItem, KBItem)
            'for all the vendors that have this kb item, show them first:
            For Each vendor As ClientVendor In curClient.Vendors
                If vendor.KBItemIDs.Split(",").Contains(kbi.KBItemID.ToString()) Then
                    'they are an available vendor:
                    cboVendors.Items.Add(vendor)
                    bFound = True
                End If
            Next

            If bFound Then
                'add a boundary between the vendors that service the item, and those that are not available for the items:
                cboVendors.Items.Add("——————————————————————————————")
            End If

            ' bFound is reused to record whether the second pass added any vendor.
            bFound = False
            'for all the vendors that have do not have this kb item, now show them:
            For Each vendor As ClientVendor In curClient.Vendors
                If Not vendor.KBItemIDs.Split(",").Contains(kbi.KBItemID.ToString()) Then
                    'they are an available vendor:
                    cboVendors.Items.Add(vendor)
                    bFound = True
                End If
            Next

            ' When every vendor serves the item, the boundary is the last entry and is removed.
            ' Count > 1 means nothing is removed when the list holds only the placeholder.
            If Not bFound AndAlso cboVendors.Items.Count > 1 Then
                'remove the boundary entry:
                cboVendors.Items.RemoveAt(cboVendors.Items.Count - 1)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each page loads only on its first visit. The maintenance company grid, however, has its
    ''' selection cleared and its layout refreshed on every visit. The zero-page check keeps
    ''' SelectedTabPage from being read when no page exists.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tabMain.SelectedPageChanged

        If tabMain.TabPages.Count = 0 Then Exit Sub

        Select Case tabMain.SelectedTabPage.Name
            Case "tpActions"
                If Not bActionsLoaded Then LoadActions() : Exit Sub
            Case "tpPictures"
                If Not bPicturesLoaded Then LoadPictures() : Exit Sub
            Case "tpVoiceRecordings"
                If Not bVoiceRecordingsLoaded Then LoadVoiceRecordings() : Exit Sub
            Case "tpLocation"
                If Not bLocationLoaded Then CreatePlatImage() : Exit Sub
            Case "tpNotes"
                If Not bNotesLoaded Then LoadNotes() : Exit Sub
            Case "tpMaintCo"
                dgTM.ClearSelection()
                dgTM.AutoResizeColumns()
                dgTM.SetProperties()
        End Select

    End Sub

    ''' <summary>
    ''' Closes with a Cancel result and does not call SaveProblem, so unsaved edits are not written.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns a quoted status name. A detailed ID above 0 is looked up by ID. Otherwise it takes
    ''' the system-defined status with the same base type. If nothing matches, it falls back on the
    ''' base index: 0 Open, 1 Closed, 2 Monitored, 3 Service Request. Choose returns Nothing outside
    ''' 0 to 3.
    ''' </summary>
    Private Function GetStatusText(statID As Integer, baseStatID As Integer) As String

        If statID > 0 Then
            For Each stat As ProblemStatus In cmbProblemStatus.Items
                If stat.StatusID = statID Then
                    'found it:
                    Return String.Format("'{0}'", stat.Status)
                End If
            Next

        Else
            'find a status that matches the basestatus and the isSystemDefined:
            For Each stat As ProblemStatus In cmbProblemStatus.Items
                If stat.BaseType = baseStatID And stat.IsSystemType = True Then
                    Return String.Format("'{0}'", stat.Status)
                End If
            Next
        End If

        'fall through, we do not have an assicoated status in the database, base it on the base status:
        Return Choose(baseStatID + 1, "'Open'", "'Closed'", "'Monitored'", "'Service Request'")

    End Function

    ''' <summary>
    ''' Handles changes to both the plain and the detailed status combos. It logs the change as an
    ''' action and saves at once.
    ''' </summary>
    Private Sub cboStatus_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboStatus.SelectedIndexChanged, cmbProblemStatus.SelectedIndexChanged

        Dim iStatID As Integer = 0
        Dim note As ProblemAction

        'get the new status:
        If cmbProblemStatus.SelectedItem IsNot Nothing Then
            ' Without a detailed selection, the loop keeps the problem's stored status ID if any
            ' system status shares its base type. Otherwise iStatID stays 0.
            iStatID = CType(cmbProblemStatus.SelectedItem, ProblemStatus).StatusID
        Else
            'status text vs. id are not in sync, and since the statustext takes precendence, will can't validate here.
            For Each stat As ProblemStatus In cmbProblemStatus.Items
                If stat.BaseType = curProblem.BaseStatus And stat.IsSystemType = True Then
                    'take the latest and greatest one that was created/modified:
                    iStatID = curProblem.ProblemStatusID
                End If
            Next
        End If

        ' bIsLoading stops logging while the form is being filled. The change is measured against
        ' curProblem, which holds the last saved or loaded values.
        If Not bIsLoading And (curProblem.BaseStatus <> cboStatus.SelectedIndex Or curProblem.ProblemStatusID <> iStatID) Then

            If cboCategories.SelectedItem IsNot Nothing And cboItems.SelectedItem IsNot Nothing Then

                ' The category and item must be set, as SaveProblem would otherwise refuse. In
                ' that case no note is made.
                note = New ProblemAction

                ' With no detailed status picked, the plain status's index is the base, as the save takes it.
                Dim iNewBase As Integer = If(cmbProblemStatus.SelectedItem Is Nothing, cboStatus.SelectedIndex, CType(cmbProblemStatus.SelectedItem, ProblemStatus).BaseType)

                'only generate an entry if the status has actually changed:

                If GetStatusText(curProblem.ProblemStatusID, curProblem.BaseStatus) <> GetStatusText(iStatID, iNewBase) Then

                    ' Changes are compared by display text, so switching between two statuses with
                    ' the same name logs nothing. Example: "Status was changed from 'Open' to
                    ' 'Closed'."
                    note.Action = String.Format("Status was changed from {0} to {1}.", GetStatusText(curProblem.ProblemStatusID, curProblem.BaseStatus), GetStatusText(iStatID, iNewBase))
                    note.ActionDate = Now
                    note.ActionType = Enums.MaintenanceActions.StatusChanged
                    note.Author = gUsr.DisplayFL
                    note.Printed = False
                    note.Source = Violation.ViolationSources.BM_Pro
                    note.TemplateID = 0
                    note.TemplateName = ""
                    note.ProblemID = curProblem.ProblemID
                    ' Inserting at index 0 puts the newest action first.
                    curProblem.Actions.Insert(0, note)

                    'save the problem, if the action does not save, remove it:
                    If Not SaveProblem(False) Then
                        ' Taking the note back out keeps a change that failed to save from going
                        ' out with a later save.
                        curProblem.Actions.Remove(note)
                        Exit Sub
                    Else
                        LoadActions()

                        'let's check if we have to prompt the user to rate the vendor on the close of the problem:
                        If cmbProblemStatus.SelectedItem IsNot Nothing And TypeOf cboVendors.SelectedItem Is ClientVendor And gMgmtCO.PromptForVendorRating AndAlso CType(cmbProblemStatus.SelectedItem, ProblemStatus).BaseType = Enums.MaintenanceStatuses.Closed Then

                            ' Asks only when the saved detailed status has a Closed base, a real
                            ' vendor is selected and the management company's vendor-rating
                            ' setting is on.
                            If MsgBox("Do you want to rate this Vendor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Rate This Vendor") = MsgBoxResult.Yes Then
                                'show the new rate note form:
                                Dim vn As VendorNote = Nothing
                                ' The vendor ID is read before the dialog opens, from the vendor
                                ' selected when the status changed.
                                Dim vid As Integer = CType(cboVendors.SelectedItem, ClientVendor).VendorID

                                Dim ntf As frmVendorNotes = New frmVendorNotes(vn, True)
                                Dim sErr As String = ""

                                ntf.LoadForm(0)
                                If ntf.ShowDialog() = DialogResult.OK Then

                                    ' The note the dialog returns is tied to that vendor and to
                                    ' this problem as a problem-type note.
                                    vn = ntf.Note
                                    vn.VendorID = vid
                                    vn.Type = Enums.NoteTypes.Problem
                                    vn.RefID = curProblem.ProblemID
                                    vn.RefType = Enums.ObjectTypes.Problem
                                    vn.Save(sErr, 0)
                                End If

                            End If
                        End If

                    End If

                End If
            End If
        End If

    End Sub

End Class
