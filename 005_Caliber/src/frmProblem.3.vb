' Fills the maintenance-problem form when it loads, handling a new problem (ProblemID 0) and a
' saved one differently. The load handler first fills every picker through the Load* helpers. It
' then either seeds defaults from the current client, group, unit or common area, or copies each
' saved field of curProblem into the controls by matching stored IDs against the loaded items. For
' units in a rental group, the name shown is the primary contact found by
' GetPrimaryContactForRentalUnit, which also replaces curUnitAccount. bIsLoading is cleared only
' after all selections are made, and both methods log entry, faults and elapsed time.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports APVBCheckPrinting
Imports CaliberData.Models.Common
Imports Caliber.Alerts
Imports Caliber.APClasses.AP
Imports Caliber.APClasses.Utilities.Checks
Imports Caliber.APVendorManagement
Imports Caliber.APApplicationLayer
Imports Caliber.Base
Imports Caliber.Common_Objects
Imports Caliber.Delinquency
Imports Caliber.Hydra
Imports Caliber.Integrations
Imports Caliber.QUAVENO
Imports Caliber.ToolTips
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.TextEditFunctions
Imports DevExpress.XtraPrinting.Native
Imports EO.WebBrowser.DOM
Imports Caliber.Core
Imports CaliberData.Services.Core
Imports Microsoft.Web.WebView2.Core
Imports Caliber.Base.[Class]
Imports Newtonsoft.Json


Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmProblem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Logs entry with the sender and event args under the maintenance-problem toolbox path;
        ' the matching elapsed-time entry is written in the Finally block.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        With Me
            Dim optionStopwatch As Stopwatch = Stopwatch.StartNew()

            Try
                ' Saved grid column layout is applied only while bIsLoading is still set, which is
                ' before this handler clears it near the end.
                If bIsLoading Then Functions.LoadToolboxColumnSettings("frmProblem.dgTM", .dgTM)
                If curClient IsNot Nothing Then
                    ' The client's vendor collection is emptied before LoadVendors runs below.
                    curClient.Vendors.Clear()
                End If

                ' The pickers are filled before any branch below, because both branches pick their
                ' entries by walking these loaded item lists.
                .LoadRecCategories()
                .LoadVendors()
                .LoadTemplates()
                .LoadEmployees()
                .LoadProblemStatuses(-1)
                ' Location and maintenance-company staff lists are loaded only for a maintenance
                ' management company; the matching tab is added or removed after both branches.
                If Globals.gMgmtCO.MaintenanceCompany Then
                    .LoadLocations("")
                    .LoadMaintenanceCompanyEmployees()
                End If

                .lblCreatedBy.Text = ""
                ' Owner and Occupant are removed on every load and added back only in the unit
                ' branches, so they appear in the Requested By list only for unit problems.
                If .cboRequestedBy.Items.Contains("Owner") Then .cboRequestedBy.Items.Remove("Owner")
                If .cboRequestedBy.Items.Contains("Occupant") Then .cboRequestedBy.Items.Remove("Occupant")
                ' A ProblemID of 0 marks a new problem. An early Exit Sub in this branch skips the
                ' tab setup and the clearing of bIsLoading, but the Finally block still logs the
                ' elapsed time.
                If curProblem.ProblemID = 0 Then
                    If curClient Is Nothing Then Exit Sub
                    .lblClient.Text = curClient.Name
                    ' The default deadline is today plus the client's WOPastDueDays; with 10
                    ' past-due days it is ten days after today.
                    .lblDeadlineDate.Text = DateAdd(DateInterval.Day, curClient.WOPastDueDays, Today).ToShortDateString
                    DeadlineDate = CDate(.lblDeadlineDate.Text)
                    If curGroup Is Nothing Then Exit Sub
                    .lblGroup.Text = curGroup.Name
                    ' The location kind is chosen in order: a common area if one is set, otherwise
                    ' a unit, otherwise an ad-hoc point.
                    Dim ownerMissing As Boolean = False
                    If curCommonArea IsNot Nothing Then
                        .lblCommonArea.Text = curCommonArea.Name
                        .lblDescription.Text = curCommonArea.Description
                        .lblType.Text = "Common Area"
                        .lblHCommonArea.Text = "Common Area:"
                        .Label1.Text = "Description:"
                        .lblDescription.Visible = True
                    ElseIf curUnit IsNot Nothing Then
                        .lblType.Text = "Unit"
                        .lblHCommonArea.Text = "Owner:"
                        .Label1.Text = "Address:"
                        Dim primaryContact As CommonClasses.Contact = Nothing
                        ' For a non-rental group, the owner is missing when there is no unit
                        ' account or the account has no primary contact. For a rental group, the
                        ' primary occupant from GetPrimaryContactForRentalUnit is used instead.
                        If curUnitAccount IsNot Nothing Then
                            primaryContact = curUnitAccount.PrimaryContact
                        ElseIf Not curGroup.RentalGroup Then
                            ownerMissing = True
                        End If
                        If Not curGroup.RentalGroup Then
                            If primaryContact Is Nothing Then
                                ownerMissing = True
                            End If
                        Else
                            'Owner is the primary occupant
                            primaryContact = Me.GetPrimaryContactForRentalUnit
                        End If

                        ' A unit problem cannot be started without an owner, so the form closes
                        ' before any remaining fields are filled.
                        If ownerMissing Then
                            MsgBox("There is no current owner account for this unit.  In order to add a maintenance issue, you must first set an owner account as current.  Please do so and then try again.", MsgBoxStyle.Exclamation, "Missing Owner Record")
                            Me.Close()
                            Exit Sub
                        End If
                        If primaryContact IsNot Nothing Then .lblCommonArea.Text = primaryContact.DisplayName Else .lblCommonArea.Text = ""
                        ' The description joins the address parts, adding the unit number if
                        ' present and otherwise the lot number. With Address1 "A", an empty
                        ' Address2 and UnitNumber "4B" it reads "A, 4B"; with no unit number and
                        ' LotNumber 7 it reads "A, 7".
                        .lblDescription.Text = curUnit.Address1 & IIf(curUnit.Address2 <> "", ", " & curUnit.Address2, "") & IIf(curUnit.UnitNumber <> "", ", " & curUnit.UnitNumber, IIf(curUnit.LotNumber.ToString <> "", ", " & curUnit.LotNumber, ""))
                        If Not .cboRequestedBy.Items.Contains("Owner") Then .cboRequestedBy.Items.Add("Owner")
                        If Not .cboRequestedBy.Items.Contains("Occupant") Then .cboRequestedBy.Items.Add("Occupant")
                    Else        'Ad-hoc address
                        .lblType.Text = "Ad-hoc"
                        .lblHCommonArea.Text = "Location:"
                        .Label1.Text = ""
                        .lblCommonArea.Text = "See 'Location' tab to view exact location"
                        .lblDescription.Text = ""
                        ' An ad-hoc problem has no record to describe, so the stored point's
                        ' coordinates are shown on the Location tab.
                        .txtLocX.Text = CStr(mAdhocPoint.X)
                        .txtLocY.Text = CStr(mAdhocPoint.Y)
                    End If
                    If curVendor IsNot Nothing Then .lblVendor.Text = curVendor.CompanyName Else .lblVendor.Text = ""

                    .txtWorkOrderNumber.Text = ""
                    .llWhyBlank.Visible = True

                    ' A new problem defaults its initiator to the inspector entry whose value
                    ' matches the logged-in user's RefID; if none matches, the selection is left
                    ' unchanged.
                    For Each li As ListItem In .cboInspectors.Items
                        If AlmeVo.xNullFunctions.iNull(li.Value, 0, True) = SharedObjects.Globals.gUsr.RefID Then
                            .cboInspectors.SelectedItem = li
                            Exit For
                        End If
                    Next

                    ' The same timestamp feeds both the date picker and the time editor.
                    curProblem.ProblemDate = Now
                    .dpProblemDate.Value = curProblem.ProblemDate
                    .dpProblemTime.EditValue = curProblem.ProblemDate
                    .cboStatus.SelectedIndex = 0
                    ' With no specific status ID, the system status whose base type equals the
                    ' problem's base status is chosen; otherwise the status with the exact ID is
                    ' chosen.
                    If curProblem.ProblemStatusID = 0 Then
                        For Each ps As ProblemStatus In .cmbProblemStatus.Items
                            If ps.BaseType = curProblem.BaseStatus And ps.IsSystemType Then
                                .cmbProblemStatus.SelectedItem = ps
                                Exit For
                            End If
                        Next
                    Else
                        For Each ps As ProblemStatus In .cmbProblemStatus.Items
                            If ps.StatusID = curProblem.ProblemStatusID Then
                                .cmbProblemStatus.SelectedItem = ps
                                Exit For
                            End If
                        Next
                    End If

                    .lblDeadlineDate.Text = DateAdd(DateInterval.Day, curClient.WOPastDueDays, Today)
                    .dpDeadlineDate.Value = .lblDeadlineDate.Text
                    .LoadKBCategories()
                    .chkRecurring.Checked = False
                    .cboRequestedBy.SelectedIndex = 0
                Else
                    With curProblem
                        ' Inside this inner With, a leading dot refers to curProblem, so controls
                        ' are named without a dot; Me.Text sets the form caption to include the
                        ' work order number.
                        Me.Text = String.Format("Maintenance Issue ({0})", curProblem.WorkOrderNumber)
                        If curClient Is Nothing Then Exit Sub
                        lblClient.Text = curClient.Name
                        lblGroup.Text = curGroup.Name
                        LoadKBCategories()
                        Select Case curProblem.RefType
                            Case AlmeVo.Enums.ObjectTypes.CommonArea
                                lblType.Text = "Common Area"
                                lblHCommonArea.Text = "Common Area:"
                                Label1.Text = "Description:"
                                ' If the common area was not passed in but the problem references
                                ' one, it is read through the LoadCommonArea procedure. On failure
                                ' the error is shown and the labels stay as they are; if several
                                ' rows come back, the last one wins.
                                If curCommonArea Is Nothing AndAlso curProblem.RefID > 0 Then
                                    Dim err As String = ""
                                    Dim ds As New DataSet
                                    Dim query As String = String.Format("EXEC [LoadCommonArea] {0}", curProblem.RefID)
                                    If Not DT.SelectFillDataset(query, "ca", ds, err) Then
                                        MsgBox(err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Else
                                        For Each dr As DataRow In ds.Tables("ca").Rows
                                            curCommonArea = New CommonArea(dr, False)
                                        Next
                                    End If
                                End If
                                If curCommonArea IsNot Nothing Then
                                    lblCommonArea.Text = curCommonArea.Name
                                    lblDescription.Text = curCommonArea.Description
                                End If
                            Case AlmeVo.Enums.ObjectTypes.Unit
                                lblType.Text = "Unit"
                                lblHCommonArea.Text = "Owner:"
                                Label1.Text = "Address:"
                                If curUnit IsNot Nothing Then
                                    ' When the unit has no current owner name and the group is a
                                    ' rental group, the primary occupant's name is shown instead.
                                    lblCommonArea.Text = curUnit.CurrentPrimaryOwnerDisplayName
                                    If lblCommonArea.Text = "" And curGroup.RentalGroup Then
                                        'Rental group - show the first (primary) occupant
                                        Dim primaryContact As CommonClasses.Contact = Me.GetPrimaryContactForRentalUnit
                                        If primaryContact IsNot Nothing Then
                                            lblCommonArea.Text = primaryContact.DisplayName
                                        End If
                                    End If
                                    lblDescription.Text = curUnit.Address1 & IIf(curUnit.Address2 <> "", ", " & curUnit.Address2, "") & IIf(curUnit.UnitNumber <> "", ", " & curUnit.UnitNumber, IIf(curUnit.LotNumber.ToString <> "", ", " & curUnit.LotNumber, ""))
                                End If
                                If Not cboRequestedBy.Items.Contains("Owner") Then cboRequestedBy.Items.Add("Owner")
                                If Not cboRequestedBy.Items.Contains("Occupant") Then cboRequestedBy.Items.Add("Occupant")
                            Case Else        'Ad-hoc address
                                lblType.Text = "Ad-hoc"
                                lblHCommonArea.Text = "Location:"
                                Label1.Text = ""
                                lblCommonArea.Text = "See 'Location' tab to view exact location"
                                lblDescription.Text = ""
                        End Select

                        ' Each of the following loops selects the first item whose ID matches the
                        ' saved value; when nothing matches, that combo keeps its current
                        ' selection.
                        DeadlineDate = curProblem.DeadlineDate
                        For n As Integer = 0 To cboCategories.Items.Count - 1
                            If CType(cboCategories.Items(n), KBCategory).KBCatID = .KBCatID Then
                                cboCategories.SelectedIndex = n
                                Exit For
                            End If
                        Next
                        For n As Integer = 0 To cboItems.Items.Count - 1
                            If CType(cboItems.Items(n), KBItem).KBItemID = .KBItemID Then
                                ' bIsLoading is cleared only for this one selection and then set
                                ' again, so any code that reacts to this item change during the
                                ' assignment sees the flag as False.
                                bIsLoading = False
                                cboItems.SelectedIndex = n
                                bIsLoading = True
                                Exit For
                            End If
                        Next
                        For n As Integer = 0 To cboVendors.Items.Count - 1
                            ' The vendor list can hold entries that are not ClientVendor, so each
                            ' item's type is checked before it is cast.
                            If TypeOf cboVendors.Items(n) Is ClientVendor AndAlso CType(cboVendors.Items(n), ClientVendor).VendorID = .VendorID Then
                                cboVendors.SelectedIndex = n
                                Exit For
                            End If
                        Next
                        lblVendor.Text = ""
                        If cboVendors.SelectedItem IsNot Nothing AndAlso TypeOf (cboVendors.SelectedItem) Is ClientVendor Then
                            ' The vendor label reads "Company - Location" when a location is set,
                            ' and the company name alone otherwise.
                            lblVendor.Text = CType(cboVendors.SelectedItem, ClientVendor).CompanyName & IIf(CType(cboVendors.SelectedItem, ClientVendor).Location <> "", " - " & CType(cboVendors.SelectedItem, ClientVendor).Location, "")
                        End If
                        For n As Integer = 0 To cboTemplates.Items.Count - 1
                            If CType(cboTemplates.Items(n), Common_Objects.Template).TemplateID = .PrintTemplateID Then
                                cboTemplates.SelectedIndex = n
                                Exit For
                            End If
                        Next

                        txtWorkOrderNumber.Text = .WorkOrderNumber
                        llWhyBlank.Visible = False

                        'Set the initiated-by selection
                        cboInspectors.SelectedItem = Nothing
                        For Each li As ListItem In cboInspectors.Items
                            ' A negative InspectorID means the homeowner started the issue, so the
                            ' "[ homeowner ]" entry is matched by its text rather than its value.
                            If AlmeVo.xNullFunctions.iNull(li.Value, 0, True) = .InspectorID Or
                                (li.Text = "[ homeowner ]" And .InspectorID < 0) Then
                                cboInspectors.SelectedItem = li
                                Exit For
                            End If
                        Next

                        lblCreatedBy.Text = ""
                        If cboInspectors.SelectedItem IsNot Nothing Then
                            ' The creator is shown only when it differs from the selected
                            ' initiator, or when CreatedBy is -1. When no initiator is selected,
                            ' the creator is shown whenever a name is stored.
                            If AlmeVo.xNullFunctions.iNull(CType(cboInspectors.SelectedItem, ListItem).Value, 0, True) <> .CreatedBy Or
                                .CreatedBy = -1 Then
                                lblCreatedBy.Text = "(created by:  " & .CreatedByName & ")"
                            End If
                        Else
                            If Not .CreatedByName = "" Then lblCreatedBy.Text = "(created by:  " & .CreatedByName & ")"
                        End If

                        dpProblemDate.Value = .ProblemDate
                        dpProblemTime.EditValue = .ProblemDate
                        ' BaseStatus is used directly as a list position, so the order of
                        ' cboStatus items must follow the base status values.
                        cboStatus.SelectedIndex = .BaseStatus

                        If curProblem.ProblemStatusID = 0 Then
                            For Each ps As ProblemStatus In cmbProblemStatus.Items
                                If ps.BaseType = .BaseStatus And ps.IsSystemType Then
                                    cmbProblemStatus.SelectedItem = ps
                                    Exit For
                                End If
                            Next
                        Else
                            For Each ps As ProblemStatus In cmbProblemStatus.Items
                                If ps.StatusID = curProblem.ProblemStatusID Then
                                    cmbProblemStatus.SelectedItem = ps
                                    Exit For
                                End If
                            Next
                        End If

                        chkPrint.Checked = .Print
                        lblDeadlineDate.Text = .DeadlineDate.ToShortDateString
                        dpDeadlineDate.Value = .DeadlineDate
                        txtDescription.Text = .Description
                        txtLatitude.Text = .Latitude
                        txtLongitude.Text = .Longitude
                        txtLocX.Text = CStr(.LocX)
                        txtLocY.Text = CStr(.LocY)
                        ' The estimate is shown as currency with a dollar sign, for example 1250
                        ' becomes a "$1,250"-style string depending on the helper's formatting.
                        txtEstimatedCost.Text = Functions.FormatCurrency(.Estimate, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                        chkFixedPrice.Checked = .FixedCost
                        chkHomeownerBillable.Checked = .HomeownerBillable

                        chkPrintInvoiceOnly.Checked = .PrintInvoiceOnly

                        For n As Integer = 0 To cboLocations.Items.Count - 1
                            ' The job location is matched against the Location of TaxType items
                            ' only; any other item types in the list are skipped.
                            If TypeOf (cboLocations.Items.Item(n)) Is TaxType AndAlso CType(cboLocations.Items.Item(n), TaxType).Location = .JobLocation Then
                                cboLocations.SelectedIndex = n
                                Exit For
                            End If
                        Next

                        For n As Integer = 0 To cboAssignedTo.Items.Count - 1
                            If TypeOf cboAssignedTo.Items.Item(n) Is ListItem AndAlso CType(cboAssignedTo.Items.Item(n), ListItem).Value = .AssignedTo Then
                                cboAssignedTo.SelectedIndex = n
                                Exit For
                            End If
                        Next

                        chkRecurring.Checked = .Recurring
                        ' The recurring-invoice category is looked up only when the problem is
                        ' recurring; each item's value is converted to an integer for the
                        ' comparison.
                        If .Recurring = True Then
                            For n As Integer = 0 To cboRecCategories.Items.Count - 1
                                If CInt(CType(cboRecCategories.Items(n), ListItem).Value) = .RecInvCategoryID Then
                                    cboRecCategories.SelectedIndex = n
                                    Exit For
                                End If
                            Next
                        End If

                        ' RequestedBy is used as a list position, and Owner and Occupant are
                        ' present at the end of the list only for unit problems.
                        cboRequestedBy.SelectedIndex = .RequestedBy
                    End With
                End If

                ' The maintenance-company tab is shown and its time and materials entries loaded
                ' only for a maintenance company; otherwise the tab is removed.
                If Globals.gMgmtCO.MaintenanceCompany Then
                    If Not .tabMain.TabPages.Contains(.tpMaintCo) Then
                        .tabMain.TabPages.Add(.tpMaintCo)
                    End If
                    .LoadTimeMaterialsEntries()
                Else
                    .tabMain.TabPages.Remove(.tpMaintCo)
                End If

                ' Clearing the flag last means every selection made above ran while the form still
                ' counted as loading.
                bIsLoading = False

            Catch ex As Exception
                ' Faults are logged and rethrown, so the caller still sees the original exception.
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

                Throw
            Finally
                optionStopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), optionStopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns the primary contact of the first unit account that the GetUnitAccountForRentalGroup
    ''' procedure returns for the current unit's group ID, and stores that account in
    ''' curUnitAccount. It returns Nothing when there is no current unit, the query fails (after
    ''' showing the error), or no rows come back. Any exception in the lookup is caught by the inner
    ''' block, so the function returns Nothing rather than rethrowing; the outer handler only logs
    ''' and rethrows failures outside it.
    ''' </summary>
    Private Function GetPrimaryContactForRentalUnit() As CommonClasses.Contact
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)

        Dim optionStopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                If curUnit IsNot Nothing Then
                    Dim groupId As Integer = curUnit.GroupID
                    Dim grp As New Common_Objects.Group(groupId)
                    Dim ua As UnitAccount = Nothing

                    Dim ds As New DataSet
                    Dim err As String = ""
                    Dim sql As String = "EXEC [GetUnitAccountForRentalGroup] " & AlmeVo.xNullFunctions.iNull(curUnit.GroupID, 0, True)
                    If Not DT.SelectFillDataset(sql, "ua", ds, err) Then
                        MsgBox(err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return Nothing
                    Else
                        ' Only the first returned row is used; the loop exits after building one
                        ' account.
                        For Each dr As DataRow In ds.Tables("ua").Rows
                            ua = New UnitAccount(dr, False)
                            Exit For
                        Next
                    End If
                    If ua IsNot Nothing Then
                        ' Setting curUnitAccount here makes the rental account visible to the rest
                        ' of the form, not just to this return value.
                        curUnitAccount = ua
                        Return curUnitAccount.PrimaryContact
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
            End Try

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw
        Finally
            optionStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), optionStopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Function

End Class
