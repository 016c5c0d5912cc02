' Copies the wizard's web-portal settings from its controls into either the per-client settings
' object or the global settings object and persists them. It also steps through the wizard pages
' and drives a document-category tree with a grid of the documents in the focused category. The
' tree is built in three steps. CreateDocRootNode makes the root node, LoadDocNodes fills the
' levels beneath it and LoadLinkSubNodes recurses by ParentID. A change of focus in the tree first
' updates the Hide/Show button and then reloads the grid. LoadDocNodes works through mRootDocNode,
' so that node must exist before the first load.
Imports System.Runtime.InteropServices.Marshal
Imports DevExpress.Utils.DragDrop
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars
Imports DevExpress.XtraDataLayout
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraWizard
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo
Imports Caliber.Base
Imports DevExpress.Utils.Menu

Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

#Region "Save"

    ''' <summary>
    ''' Saves per-client settings. The contact-group settings are saved first. Then the checkbox
    ''' states, the payment providers and the email recipients are copied into mCurrClientSettings,
    ''' and SaveSettings persists them. Any exception is reduced to a generic "Error saving."
    ''' message, and the exception details are not shown.
    ''' </summary>
    Private Sub saveClient()
        Dim strError As String = ""

        Try
            With mCurrClientSettings
                .ClientContacts = cb_Settings_ClientContacts_AllowClientContacts.Checked

                ' Each group setting is saved on its own. The first failure shows that setting's
                ' error text and exits before SaveSettings runs. ClientContacts has already been
                ' assigned in memory by then, so the in-memory object can differ from what is
                ' stored.
                For Each objSetting As CaliberWebCCSettings In mAllClientContactGroupSettings
                    If Not objSetting.Save(strError) Then
                        XtraMessageBox.Show(strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                Next

                .Contacts = cb_Settings_Contacts_AllowContacts.Checked
                .CACHSetup = cb_Settings_Contacts_ACHSetup.Checked
                .CACHNotice1 = txt_Settings_Contacts_ACHNotice.Text
                .ACHAllowManualAmount = cb_Setings_Contacts_AllowManual.Checked
                .ACHAllowDistribution = cb_Settings_Contacts_AllowDistribution.Checked
                .CAccounting = cb_Settings_Contacts_Accounting.Checked
                .CCompliance = cb_Settings_Contacts_Compliance.Checked
                .CArchitectural1 = cb_Settings_Contacts_Architectural.Checked
                .CDocuments = cb_Settings_Contacts_Documents.Checked
                .CMaintenance = cb_Settings_Contacts_Maintenance.Checked
                .CNotifications = cb_Settings_Contacts_Notifications.Checked
                .CServiceRequest = cb_Settings_Contacts_AllowServiceRequests.Checked
                .CProfile = cb_Settings_Contacts_UpdateProfile.Checked
                .CProfileMailingAddress = cb_Settings_Contacts_AllowUpdatesToMailingAddress.Checked
                .CProfileDisplayName = cb_Settings_Contacts_AllowUpdatesToDisplayName.Checked
                .CWebLinks = cb_Settings_Contacts_WebLinks.Checked

                ' The selection is rebuilt from scratch. When the radio group is at any index
                ' other than 1, the list stays empty, so an empty provider list is what gets
                ' saved.
                .SelectedPaymentProviders.Clear()

                If rg_PaymentOptions_Options.SelectedIndex = 1 Then
                    ' Only checked CheckEdit items count. Their Tag goes through iNull with a
                    ' default of 0 and is added only when positive. For example, a checked box
                    ' with Tag 3 adds 3, while a Tag of Nothing becomes 0 and is skipped.
                    For Each layoutItem As DevExpress.XtraLayout.LayoutControlItem In lcg_PaymentOptions_Boxes.Items
                        Dim childItem As Control = layoutItem.Control

                        If TypeOf childItem Is CheckEdit AndAlso DirectCast(childItem, CheckEdit).Checked Then
                            Dim idx As Integer = xNullFunctions.iNull(childItem.Tag, 0)

                            If idx > 0 Then
                                .SelectedPaymentProviders.Add(idx)
                            End If
                        End If
                    Next
                End If

                .SendEmail = cb_Settings_ServiceRequestSendEmail.Checked

                ' When email sending is off, both recipient flags and the address string are
                ' reset. This keeps stale recipients from being persisted.
                If .SendEmail Then
                    .EmailManager = cb_Settings_ServiceRequest_ToManager.Checked

                    .EmailOther = cb_Settings_ServiceRequest_ToFollowingEmails.Checked

                    If .EmailOther Then
                        Dim other As New List(Of String)

                        Dim strOther As String
                        Dim strError1 As String = ""

                        ' The list-box entries are gathered in display order and combined into one
                        ' string by mHelper.OtherEmailsAsString. If that call fails, its error is
                        ' shown and the method exits without calling SaveSettings.
                        For c = 0 To lb_Settings_ServiceRequest_Emails.Items.Count - 1
                            other.Add(lb_Settings_ServiceRequest_Emails.Items(c).ToString)
                        Next

                        strOther = ""
                        If Not mHelper.OtherEmailsAsString(other, strOther, strError1) Then
                            XtraMessageBox.Show(strError1, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        .Email = strOther
                    Else
                        .Email = ""
                    End If
                Else
                    .EmailManager = False
                    .EmailOther = False
                    .Email = ""
                End If

                .HideMailMatrix = cb_Settings_Contacts_HideMailMatrix.Checked

                ' The full provider ID list is passed to SaveSettings along with the rebuilt
                ' SelectedPaymentProviders.
                .SaveSettings(mAllPaymentProviderIDs)

                XtraMessageBox.Show("Settings saved.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End With
        Catch ex As Exception
            strError = "Error saving."

            XtraMessageBox.Show(strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the global settings into mGlobalSettings. It follows the same steps as saveClient, but
    ''' it skips the contact groups. It adds the full-screen login flag, the unit-address flag and
    ''' the failed-registration message. Payment providers are read from the per-provider checkboxes
    ''' in pnlProviders, and each provider is saved individually.
    ''' </summary>
    Private Sub saveMaster()
        Dim strError As String = ""

        Try
            With mGlobalSettings
                .ClientContacts = cb_Settings_ClientContacts_AllowClientContacts.Checked

                .Contacts = cb_Settings_Contacts_AllowContacts.Checked
                .CACHSetup = cb_Settings_Contacts_ACHSetup.Checked
                .CACHNotice1 = txt_Settings_Contacts_ACHNotice.Text
                .ACHAllowManualAmount = cb_Setings_Contacts_AllowManual.Checked
                .ACHAllowDistribution = cb_Settings_Contacts_AllowDistribution.Checked
                .CAccounting = cb_Settings_Contacts_Accounting.Checked
                .CCompliance = cb_Settings_Contacts_Compliance.Checked
                .CArchitectural1 = cb_Settings_Contacts_Architectural.Checked
                .CDocuments = cb_Settings_Contacts_Documents.Checked
                .CMaintenance = cb_Settings_Contacts_Maintenance.Checked
                .CNotifications = cb_Settings_Contacts_Notifications.Checked
                .CServiceRequest = cb_Settings_Contacts_AllowServiceRequests.Checked
                .CProfile = cb_Settings_Contacts_UpdateProfile.Checked
                .CProfileMailingAddress = cb_Settings_Contacts_AllowUpdatesToMailingAddress.Checked
                .CProfileDisplayName = cb_Settings_Contacts_AllowUpdatesToDisplayName.Checked
                .CWebLinks = cb_Settings_Contacts_WebLinks.Checked

                .ShowFullScreen = cb_Settings_GlobalMisc_ShowFullLoginScreen.Checked
                .AllowUnitAddressForAccount = cb_Settings_GlobalMisc_AllowUnitAddress.Checked

                mPortalFailedRegistrationMessage = txt_Settings_GlobalMisc_FailMessage.Text

                ' The failed-registration message is stored as a separate setting through
                ' DT.SetSetting. If that fails, only an error box is shown and the save continues.
                If Not DT.SetSetting("PortalFailedRegistrationMessage", mPortalFailedRegistrationMessage, strError) Then XtraMessageBox.Show(strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' Both provider collections are rebuilt from the panel. PaymentProviderOptions
                ' becomes a comma-joined list of ProviderIDs in panel control order. For example,
                ' with providers 2 and 5 checked it becomes "2,5".
                .SelectedPaymentProviders.Clear()
                .PaymentProviderOptions = ""

                '-----------------------------

                For Each ctl As Control In pnlProviders.Controls
                    ' Only TGCheckBox controls whose name starts with "chkProvider_" are treated
                    ' as providers. Their Tag must hold a CaliberWebPaymentProvider.
                    If TypeOf ctl Is TGCheckBox Then
                        Dim chk As TGCheckBox = ctl

                        If chk.Name.StartsWith("chkProvider_") Then
                            Dim pp As CaliberWebPaymentProvider = chk.Tag

                            If chk.Checked Then
                                .SelectedPaymentProviders.Add(pp.ProviderID)
                                If .PaymentProviderOptions = "" Then
                                    .PaymentProviderOptions = pp.ProviderID
                                Else
                                    .PaymentProviderOptions &= "," & pp.ProviderID
                                End If

                                For Each f As CaliberWebProviderFields In pp.Fields
                                    ' Each field's value comes from the text box named
                                    ' "txt_<ProviderID>_<FieldID>" in the panel. The 10-digit flag
                                    ' comes from "chk10Digit_<ProviderID>". If either control
                                    ' cannot be found, the generic save error results.
                                    f.Value = CType(GetpnlProviderControl("txt_" & pp.ProviderID & "_" & f.FieldID), DJTextBox).Text
                                Next

                                pp.TenDigitAccountNumbers = CType(GetpnlProviderControl("chk10Digit_" & pp.ProviderID), TGCheckBox).Checked
                            Else
                                ' An unchecked provider is cleared: it loses default status, every
                                ' field value is blanked and the 10-digit flag is turned off.
                                pp.IsDefault = False

                                For Each f As CaliberWebProviderFields In pp.Fields
                                    f.Value = ""
                                Next

                                pp.TenDigitAccountNumbers = False
                            End If

                            ' Every provider checkbox's provider is saved here, checked or not,
                            ' before the email step. A later email-formatting failure therefore
                            ' leaves the provider changes already saved.
                            pp.Save()
                        End If
                    End If
                Next

                '-----------------------------

                .SendEmail = cb_Settings_ServiceRequestSendEmail.Checked

                ' Uses the same email-recipient rules as saveClient: recipients are reset when
                ' sending is off, and a formatting failure exits before SaveSettings.
                If .SendEmail Then
                    .EmailManager = cb_Settings_ServiceRequest_ToManager.Checked

                    .EmailOther = cb_Settings_ServiceRequest_ToFollowingEmails.Checked

                    If .EmailOther Then
                        Dim other As New List(Of String)

                        Dim strOther As String
                        Dim strError1 As String = ""

                        For c = 0 To lb_Settings_ServiceRequest_Emails.Items.Count - 1
                            other.Add(lb_Settings_ServiceRequest_Emails.Items(c).ToString)
                        Next

                        strOther = ""
                        If Not mHelper.OtherEmailsAsString(other, strOther, strError1) Then
                            XtraMessageBox.Show(strError1, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        .Email = strOther
                    Else
                        .Email = ""
                    End If
                Else
                    .EmailManager = False
                    .EmailOther = False
                    .Email = ""
                End If

                .HideMailMatrix = cb_Settings_Contacts_HideMailMatrix.Checked

                .SaveSettings(mAllPaymentProviderIDs)

                XtraMessageBox.Show("Settings saved.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End With
        Catch ex As Exception
            strError = "Error saving."

            XtraMessageBox.Show(strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " Next / Back "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Assigning DialogResult closes a modally shown form with Cancel. Nothing is saved on this
        ' path.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' The page index only moves while it stays in range, so Back on the first page does
        ' nothing.
        If wizMain.SelectedPageIndex > 0 Then
            wizMain.SelectedPageIndex -= 1
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Next on the last page does nothing, because the index is kept below Pages.Count.
        If wizMain.SelectedPageIndex < wizMain.Pages.Count - 1 Then
            wizMain.SelectedPageIndex += 1
        End If
    End Sub

#End Region

#Region "Documents"

    ''' <summary>
    ''' Builds the fixed "All Documents" node inside an unbound-load block and leaves it expanded.
    ''' No Tag is set on this node, so LoadDocFiles and DocsShowHideIcon find no DataRow on it.
    ''' </summary>
    Private Function CreateDocRootNode() As TreeListNode
        tlDocs.BeginUnboundLoad()

        Dim nd As TreeListNode = tlDocs.AppendNode(New Object() {"All Documents"}, 0)

        nd.Expanded = True
        nd.ImageIndex = 0
        nd.StateImageIndex = 0

        tlDocs.EndUnboundLoad()

        Return nd
    End Function

    ''' <summary>
    ''' Loads the category rows for the current client, using 1 when ClientID is null. If the client
    ''' has no rows, the template set (ClientID 0) is loaded and copied into
    ''' CaliberWebHierarchy_ClientExceptions as visible rows, and the method calls itself to reload.
    ''' If the template is empty too, the tree stays empty.
    ''' </summary>
    Private Sub LoadDocNodes()
        Dim strError As String = ""

        tlDocs.BeginUnboundLoad()

        Dim ds As New DataSet

        ' Existing children are removed first, so repeated loads do not duplicate nodes.
        mRootDocNode.Nodes.Clear()

        If DT.SelectFill("EXEC CaliberWeb_LoadDocNodes " & iNull(mCurClient.ClientID, 1), "DocNodes", ds, strError) Then
            If ds.Tables("DocNodes").Rows.Count = 0 Then

                ' The client query returned no rows, so filling the same "DocNodes" table leaves
                ' it holding only the template rows.
                If Not DT.SelectFill("EXEC CaliberWeb_LoadDocNodes 0", "DocNodes", ds, strError) Then tlDocs.EndUnboundLoad() : Exit Sub

                If ds.Tables("DocNodes").Rows.Count > 0 Then

                    For Each dr As DataRow In ds.Tables("DocNodes").Rows
                        Dim sql As String = "INSERT INTO CaliberWebHierarchy_ClientExceptions" &
                        " (CategoryID, ClientID, DisplayOrder, Show, AuthType)" &
                        " VALUES (" & iNull(dr("CategoryID"), 1) & ", " & iNull(mCurClient.ClientID, 1) &
                        ", " & iNull(dr("DisplayOrder"), 1) & ", 1, " & iNull(dr("AuthType"), 1) & ")"

                        ' One insert runs per template row, keeping its CategoryID, DisplayOrder
                        ' and AuthType. A failed insert stops the copy and leaves the rows already
                        ' inserted in place.
                        If Not DT.Insert(sql, strError) Then
                            tlDocs.EndUnboundLoad()
                            Exit Sub
                        End If
                    Next

                    ' The recursive call runs inside this call's BeginUnboundLoad. Each call ends
                    ' its own block, so the begin/end pairs stay balanced.
                    LoadDocNodes()
                End If
            Else
                ' Top-level categories carry ParentID 0, so the recursion starts under the root
                ' node.
                LoadLinkSubNodes(ds, 0, mRootDocNode)
            End If
        End If

        tlDocs.EndUnboundLoad()

        mRootDocNode.Expanded = True
    End Sub

    ''' <summary>
    ''' Appends depth-first the rows whose ParentID equals catID, sorted by CategoryName when
    ''' AlphaOrder is set and by DisplayOrder otherwise. Each row becomes its node's Tag. For
    ''' example, a row with CategoryID 7 and ParentID 0 goes under the root, and the recursive call
    ''' with 7 then places a row with ParentID 9's parent 7 beneath it.
    ''' </summary>
    Private Sub LoadLinkSubNodes(ByVal ds As DataSet, ByVal catID As Integer, ByRef pn As TreeListNode)
        Dim strSort As String = "DisplayOrder"

        If mGlobalSettings.AlphaOrder Then strSort = "CategoryName"

        Dim drs() As DataRow = ds.Tables("DocNodes").Select("ParentID = " & catID, strSort)

        For Each dr As DataRow In drs
            Dim newnd As TreeListNode = tlDocs.AppendNode(New Object() {sNull(dr("CategoryName"))}, pn, dr)

            Dim bIsGlobal As Boolean = bNull(dr("IsGlobal"))
            Dim bShow As Boolean = bNull(dr("Show"))

            ' CategoryType is used directly as both the image index and the state image index.
            newnd.ImageIndex = iNull(dr("CategoryType"))
            newnd.StateImageIndex = iNull(dr("CategoryType"))

            'Hook up New Node and call LoadSubNodes with ParentID = CurrentNode.ID
            LoadLinkSubNodes(ds, iNull(dr("CategoryID")), newnd)
        Next
    End Sub

    ''' <summary>
    ''' Fills the documents grid for the focused category. It acts only when the node is not the
    ''' root and its Tag is a DataRow. Otherwise the grid keeps its previous contents.
    ''' </summary>
    Private Sub LoadDocFiles()
        Dim ds As New DataSet
        Dim strError As String = ""

        Dim iCatID As Integer = 0
        Dim iAuthType As Integer = -1

        If tlDocs.FocusedNode.ParentNode IsNot Nothing And TypeOf tlDocs.FocusedNode.Tag Is DataRow Then
            iCatID = CType(tlDocs.FocusedNode.Tag, DataRow).Item("CategoryID")
            iAuthType = CType(tlDocs.FocusedNode.Tag, DataRow).Item("AuthType")

            ' The security label is updated from the category's AuthType before the documents are
            ' queried.
            ShowSecurityStatus(iAuthType, True)

            Dim sql As String = "EXEC CaliberWeb_LoadDocs " & iNull(gCore.CurrentClient.ClientID, 1) & ", " & iNull(iCatID, 1)

            If Not DT.SelectFill(sql, "Docs", ds, strError) Then XtraMessageBox.Show(strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub

            ' The Type column is added to hold the enum name of DocType. UploadDateString is added
            ' only if the procedure did not return one.
            Dim dcType As New DataColumn("Type", GetType(String))

            ds.Tables("Docs").Columns.Add(dcType)
            ds.AcceptChanges()

            If Not ds.Tables("Docs").Columns.Contains("UploadDateString") Then
                Dim dcDate As New DataColumn("UploadDateString", GetType(String))

                ds.Tables("Docs").Columns.Add(dcDate)
                ds.AcceptChanges()
            End If

            For Each dr As DataRow In ds.Tables("Docs").Rows
                dr("Type") = [Enum].GetName(GetType(Enums.DocumentTypes), dr("DocType"))

                ' A date at or before dNull(Nothing) is shown as "[not uploaded yet]". Any other
                ' date is shown as a short date.
                dr("UploadDateString") = IIf(dNull(dr.Item("UploadDate")) <= dNull(Nothing), "[not uploaded yet]", CDate(dNull(dr.Item("UploadDate"))).ToShortDateString)
            Next

            gcDocs.DataSource = ds.Tables("Docs")

            Const c_strStandardColumns As String = "DocTitle|Type|DocSize|UploadDateString|AddedBy|Web|Resale"
            Const c_strCenterVisibleColumns As String = "Type"
            Const c_strRightVisibleColumns As String = "DocSize"

            ' VisibleIndex is the field's position in the pipe list, or -1 when the field is not
            ' in it. Only listed fields are visible and renamed. For example, DocSize gets index
            ' 2, the caption "Size" and right alignment.
            For Each dc As GridColumn In gvDocs.Columns
                dc.VisibleIndex = c_strStandardColumns.Split("|"c).ToList.IndexOf(dc.FieldName)
                dc.Visible = c_strStandardColumns.Split("|"c).Contains(dc.FieldName)

                If dc.Visible Then dc.Caption = FixColumnHeader(dc.FieldName)

                If c_strCenterVisibleColumns.Split("|"c).Contains(dc.FieldName) Then
                    dc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    dc.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                End If

                If c_strRightVisibleColumns.Split("|"c).Contains(dc.FieldName) Then
                    dc.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    dc.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
            Next

            ' The built-in best fit runs first, and AdjustColumnBestFit then adjusts its result.
            gvDocs.BestFitColumns()
            AdjustColumnBestFit(gvDocs)
        End If
    End Sub

    ''' <summary>
    ''' Maps known field names to display captions. Any other name is returned unchanged, so an
    ''' unmapped column such as Web keeps its field name as its caption.
    ''' </summary>
    Public Function FixColumnHeader(ByVal fn As String) As String
        Select Case fn
            Case "DocTitle"
                Return "Title"
            Case "DocSize"
                Return "Size"
            Case "UploadDate", "UploadDateString"
                Return "Uploaded"
            Case "AddedBy"
                Return "Added By"
            Case "LinkText"
                Return "Text"
            Case "Link"
                Return "URL"
            Case Else
                Return fn
        End Select
    End Function

    ''' <summary>
    ''' Reads AuthType as a sum of flags: 4 means Client Contacts and 2 means Owners. For example, 6
    ''' gives "Owners, and Client Contacts", 2 gives "Owners", and 1 or 0 gives "Security not set".
    ''' A negative value leaves the text empty. The label is written only when bDocument is true.
    ''' </summary>
    Private Sub ShowSecurityStatus(ByVal AuthType As Integer, ByVal bDocument As Boolean)
        Dim strDisplay As String = ""

        If AuthType >= 0 Then
            If AuthType - 4 >= 0 Then
                strDisplay = "Client Contacts"
                AuthType -= 4
            End If

            If AuthType - 2 >= 0 Then
                If strDisplay = "" Then
                    strDisplay = "Owners"
                Else
                    strDisplay = "Owners, and " & strDisplay
                End If

                AuthType -= 2
            End If

            If AuthType - 1 >= 0 Then
                If strDisplay = "" Then
                    strDisplay = "Security not set"
                End If
            Else
                If strDisplay = "" Then
                    strDisplay = "Security not set"
                End If
            End If
        End If

        If bDocument Then
            lbl_Documents_Status.Text = strDisplay
        End If
    End Sub

    ''' <summary>
    ''' Enables the Hide button only for non-root nodes when the form is editable. The button's
    ''' caption and icon follow the row's Show value: a shown item offers "Hide Item" and a hidden
    ''' one offers "Show Item". Errors appear in a message box titled with gBrandName.
    ''' </summary>
    Private Sub DocsShowHideIcon()
        Try
            If tlDocs.FocusedNode IsNot Nothing Then
                With tlDocs.FocusedNode

                    If Not bReadOnly Then
                        barBtnDocsHide.Enabled = .ParentNode IsNot Nothing
                    Else
                        barBtnDocsHide.Enabled = False
                    End If

                    ' The root has no Tag, so its caption and icon keep whatever the previously
                    ' focused node set.
                    If .Tag IsNot Nothing Then
                        Dim blnShow As Boolean = False

                        blnShow = bNull((TryCast(tlDocs.FocusedNode.Tag, DataRow).Item("Show")))

                        barBtnDocsHide.Caption = IIf(blnShow, "Hide", "Show") & " Item"

                        If blnShow Then
                            barBtnDocsHide.ImageUri = New DevExpress.Utils.DxImageUri("Show")
                        Else
                            barBtnDocsHide.ImageUri = New DevExpress.Utils.DxImageUri("Hide")
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly Or vbExclamation, gBrandName)
        End Try
    End Sub

    Private Sub tlDocs_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles tlDocs.FocusedNodeChanged
        ' The button state is refreshed before the grid reload, so it stays correct even if the
        ' document query fails.
        DocsShowHideIcon()

        LoadDocFiles()
    End Sub

#End Region

End Class
