' Handles the client portal setup form: applying web document security to a category tree, and
' auto-saving portal, contact-group and payment settings as checkboxes change. UpdateSecurity
' computes an access level from a security dialog's checkboxes and writes it, with the linked
' contact groups, to a node and every node below it. The checkbox handlers enable or clear
' dependent options and then save into the shared ccSettings and clientSettings objects. The
' shared bIsLoading flag turns off prompts and saves while controls are set from code. The portal
' switch runs a stored procedure and calls SetTabs to show or hide the settings tab.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo.xNullFunctions
Imports System.Linq
Imports ControlsLib
Imports Common_Objects
Imports DevExpress.XtraCharts.Native
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid.Native
Imports DevExpress.XtraGrid
Imports Caliber.Base.Modules.Extensions
Imports DataCore
Imports CaliberData.DataExtension
Imports Common_Classes
Imports DevExpress.XtraEditors.Container
Imports Hydra.LoanGroups
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTabbedMdi
Partial Public Class frmCaliberWebClient
    Inherits XtraForm
    ''' <summary>
    ''' Applies the security chosen in dialog f to node pn and all of its descendants. It blocks the
    ''' change when an ancestor has a lower level, updates the category's AuthType, and rebuilds its
    ''' contact-group links. bDocument chooses the ItemType code written to the link table.
    ''' </summary>
    Private Sub UpdateSecurity(ByRef pn As TreeListNode, ByRef f As frmWebDocSecurity, bDocument As Boolean)
        Dim CatID As Integer = 0
        Dim iAuthType As Integer = 3
        Dim sSQL As String = ""
        Dim dr As DataRow = pn.Tag
        Dim sSecCategory As String = ""

        ' Bit flags built from the checkboxes: CInt(True) is -1, so Math.Abs turns it into 1.
        ' Owners alone give 2*1 + 4*0 = 2, both give 6, and neither gives 0. The starting value of
        ' 3 is always overwritten.
        iAuthType = 2 * Math.Abs(CInt(f.chkOwners.Checked)) + 4 * Math.Abs(CInt(f.chkClientContacts.Checked))
        Dim pp As TreeListNode = pn.ParentNode
        If pp IsNot Nothing Then
            ' A non-Nothing result is treated as the ancestor that blocks this level. The user is
            ' told to change that ancestor first, and nothing is written for this node or its
            ' children.
            Dim ppn As TreeListNode = ValidateParentNodeSecurity(pp, iAuthType)
            If ppn IsNot Nothing Then
                Dim drP As DataRow = ppn.Tag
                ' A CategoryType of 0 (or null) is worded as "library" and any other value as
                ' "folder". The same rule is applied to both the parent and the current row.
                MsgBox("The parent " & IIf(iNull(drP("CategoryType"), 0) = 0, "library", "folder") & " '" & sNull(drP("CategoryName"), 0) &
                       "' does not have at least the level of the security you're trying to assign to this " & IIf(iNull(dr("CategoryType"), 0) = 0, "library", "folder") & ". You will need to set it first before setting the security on this " & IIf(iNull(dr("CategoryType"), 0) = 0, "library", "folder") & ". " &
                                     vbCrLf & vbCrLf & "Please make the change to the '" & sNull(drP("CategoryName"), 0) & "' " & IIf(iNull(drP("CategoryType"), 0) = 0, "library", "folder") & ", then try again.", vbExclamation, "Security Mismatch")
                Exit Sub
            End If
        End If

        ' A node with no DataRow tag skips the database writes but still recurses into its
        ' children and refreshes the status display.
        If pn.Tag IsNot Nothing Then

            CatID = CType(pn.Tag, DataRow)("CategoryID")
            ' Global categories are shared, so the level is written to this client's exception
            ' row, keyed by CategoryID and ClientID, instead of the shared hierarchy row. Only the
            ' shared row gets LastModified and ModifiedBy stamped.
            If bNull(CType(pn.Tag, DataRow)("IsGlobal"), 0) Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET AuthType = " & iNull(iAuthType) & " WHERE CategoryID = " & iNull(CatID) & " AND ClientID = " & iNull(curClient.ClientID)
            Else
                sSQL = "UPDATE CaliberWebHierarchy SET AuthType = " & iNull(iAuthType) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE CategoryID = " & iNull(CatID)
            End If
            DT.Update(sSQL, sSecCategory)
            ' Keeps the row held in the tree in step with the database, so later checks against
            ' this node (such as parent validation for its children) see the new level.
            CType(pn.Tag, DataRow)("AuthType") = iAuthType

            'OK, now save the group info
            sSQL = "DELETE FROM LinkClientContactGroupToWebItem WHERE ClientID = " & iNull(curClient.ClientID) & " AND ItemType = " & IIf(bDocument, 0, 1) & " AND ItemID = " & iNull(CatID)
            ' Group links for this item are replaced as a whole. Every existing link for the
            ' client, item type and category is deleted first, so any unchecked groups disappear.
            ' If the insert step below is skipped, the item is left with no group links.
            DT.Delete(sSQL, sSecCategory)


            ' Links are recreated only when client contacts are allowed and the second option
            ' (index 1) of rgCC is selected. Each checked list item's Value is taken as a
            ' ContactGroupID.
            If f.chkClientContacts.Checked And f.rgCC.SelectedIndex = 1 Then
                For Each li As ListItem In f.clstGroups.CheckedItems
                    sSQL = "INSERT INTO LinkClientContactGroupToWebItem (ClientID, ItemType, ContactGroupID, ItemID) VALUES (" & iNull(curClient.ClientID) & ", " &
                           IIf(bDocument, 0, 1) & ", " &
                           iNull(li.Value) & ", " &
                           iNull(CatID) & ")"
                    DT.Insert(sSQL, sSecCategory)
                Next

            End If

        End If

        ' Every child gets the same dialog settings. Each recursive call runs the parent check
        ' again against a parent whose AuthType was just updated in memory.
        For Each n As TreeListNode In pn.Nodes
            UpdateSecurity(n, f, bDocument)
        Next

        ' Runs once for every node visited, including each descendant, always with the same level.
        ShowSecurityStatus(iAuthType, bDocument)


    End Sub
    ''' <summary>
    ''' Closing through this button reports Cancel to whoever opened the form as a dialog.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub chkCC_CheckedChanged(sender As Object, e As EventArgs) Handles chkCC.CheckedChanged
        lstContactGroups.Enabled = chkCC.Checked
    End Sub
    ''' <summary>
    ''' The settings panel is usable only while a group is selected. Selecting a group loads that
    ''' group's stored settings, whose Value is used as its integer ID.
    ''' </summary>
    Private Sub lstContactGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstContactGroups.SelectedIndexChanged
        pnlCC.Enabled = lstContactGroups.SelectedItem IsNot Nothing
        If lstContactGroups.SelectedItem IsNot Nothing Then LoadSettingsForContactGroup(CType(CType(lstContactGroups.SelectedItem, ListItem).Value, Integer))
    End Sub

    ''' <summary>
    ''' Unchecking the profile option also clears and disables its three sub-options. Each of them
    ''' is wired to ClientSettings_CheckedChanged, so every cleared box can trigger its own
    ''' auto-save.
    ''' </summary>
    Private Sub chkCProfile_CheckedChanged(sender As Object, e As EventArgs) Handles chkCProfile.CheckedChanged
        If chkCProfile.Checked Then
            chkCProfileMailingAddress.Enabled = True
            chkCProfileDisplayName.Enabled = True
            chkHideMailMatrix.Enabled = True
        Else
            chkCProfileMailingAddress.Enabled = False
            chkCProfileMailingAddress.Checked = False
            chkCProfileDisplayName.Enabled = False
            chkCProfileDisplayName.Checked = False
            chkHideMailMatrix.Enabled = False
            chkHideMailMatrix.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' chkCCMaintenance is also handled by ContactGroupSettings_CheckedChanged. Clearing the
    ''' service-request box here raises that auto-save a second time.
    ''' </summary>
    Private Sub chkCCMaintenance_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCMaintenance.CheckedChanged
        chkCCServiceRequest.Enabled = chkCCMaintenance.Checked And Not bReadOnly
        If Not chkCCMaintenance.Checked Then chkCCServiceRequest.Checked = False
    End Sub

    ''' <summary>
    ''' bIsLoading is forced on so that clearing chkCServiceRequest does not start a save from
    ''' ClientSettings_CheckedChanged. It is then restored to its earlier value rather than False,
    ''' so a load already in progress is not cut short.
    ''' </summary>
    Private Sub chkCMaintenance_CheckedChanged(sender As Object, e As EventArgs) Handles chkCMaintenance.CheckedChanged
        Dim l As Boolean = bIsLoading
        bIsLoading = True
        chkCServiceRequest.Enabled = chkCMaintenance.Checked And Not bReadOnly
        If Not chkCMaintenance.Checked Then chkCServiceRequest.Checked = False
        bIsLoading = l
    End Sub
    Private Sub chkCCInvoices_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCInvoices.CheckedChanged
        btnInvoiceSettings.Visible = chkCCInvoices.Checked
    End Sub
    ''' <summary>
    ''' Auto-saves the selected contact group's options into ccSettings, then runs the client-level
    ''' save. Nothing happens during loading or when no group is selected.
    ''' </summary>
    Private Sub ContactGroupSettings_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCProfile.CheckedChanged, chkCCWebLinks.CheckedChanged, chkCCMaintenance.CheckedChanged, chkCCInvoices.CheckedChanged, chkCCDocuments.CheckedChanged, chkCCDelinquency.CheckedChanged, chkCCCompliance.CheckedChanged, chkCCArchitectural.CheckedChanged, chkCCServiceRequest.CheckedChanged, chkCCNotifications.CheckedChanged
        'auto save
        If lstContactGroups.SelectedItem IsNot Nothing And Not bIsLoading Then
            Dim iCCID As Integer = CType(CType(lstContactGroups.SelectedItem, ListItem).Value, Integer)
            Dim iContactIDForContactGroup As Integer = iNull(CType(lstContactGroups.SelectedItem, ListItem).Tag, 0)

            Dim ss = ""
            With ccSettings
                .CCCompliance = chkCCCompliance.Checked
                .CCArchitectural = chkCCArchitectural.Checked
                .CCDelinquency = chkCCDelinquency.Checked
                .CCDocuments = chkCCDocuments.Checked
                .CCInvoices = chkCCInvoices.Checked
                .CCMaintenance = chkCCMaintenance.Checked
                .CCNotifications = chkCCNotifications.Checked
                .CCProfile = chkCCProfile.Checked
                .CCServiceRequest = chkCCServiceRequest.Checked
                .CCWebLinks = chkCCWebLinks.Checked
            End With
            ccSettings.Save(ss)
            ' Chains into the client-level auto-save with the same sender, so the CC flags are
            ' also written to clientSettings.
            ClientSettings_CheckedChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The SSL warning appears only when the user turns ACH on, not when the box is set during
    ''' loading. The distribution and manual options are enabled only while ACH is on.
    ''' </summary>
    Private Sub chkCACHSetup_CheckedChanged(sender As Object, e As EventArgs) Handles chkCACHSetup.CheckedChanged
        If chkCACHSetup.Checked And Not bIsLoading Then
            MsgBox("If you check the ACH Setup checkbox, your instance of Caliber Portal must be running on an encrypted connection using an SSL certificate." + vbCrLf + vbCrLf +
                   "If you are unsure, please check with your IT department first before proceeding. If Caliber Portal is being hosted on the Caliber Cloud, then an SSL certificate is already installed and in use.", vbExclamation, "Encryption with SSL Required")
        End If
        If chkCACHSetup.Checked Then
            chkACHAllowDistribution.Enabled = True
            chkACHAllowManual.Enabled = True
        Else
            chkACHAllowDistribution.Enabled = False
            chkACHAllowManual.Enabled = False
        End If
        If Not bIsLoading Then
            ' When the user turns ACH on with neither sub-option checked, both are switched on.
            ' Turning ACH off clears both. This keeps ACH from being saved as on with no method
            ' allowed.
            If chkCACHSetup.Checked Then
                If Not chkACHAllowDistribution.Checked And Not chkACHAllowManual.Checked Then
                    chkACHAllowDistribution.Checked = True
                    chkACHAllowManual.Checked = True
                End If
            Else
                chkACHAllowDistribution.Checked = False
                chkACHAllowManual.Checked = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the ACH setup rule: unchecking both methods turns ACH setup off. That in turn
    ''' raises its handler, which sees both boxes already clear.
    ''' </summary>
    Private Sub chkACHAllowDistribution_CheckedChanged(sender As Object, e As EventArgs) Handles chkACHAllowDistribution.CheckedChanged, chkACHAllowManual.CheckedChanged
        If Not chkACHAllowDistribution.Checked And Not chkACHAllowManual.Checked Then
            If chkCACHSetup.Checked Then chkCACHSetup.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Central auto-save: copies every client-level option from the form into clientSettings and
    ''' saves it. Many checkbox, radio and text-leave events are wired to this handler.
    ''' </summary>
    Private Sub ClientSettings_CheckedChanged(sender As Object, e As EventArgs) Handles chkArcNotifyMgmtCo.CheckedChanged, chkSendEmail.CheckedChanged, chkEmailOther.CheckedChanged, chkEmailManager.CheckedChanged, txtEmail.Leave, chkHideMailMatrix.CheckedChanged,
        rPONone.CheckedChanged, txtACHNotice.Leave,
        chkACHAllowDistribution.CheckedChanged, chkACHAllowManual.CheckedChanged,
        chkC.CheckedChanged, chkCArchitectural.CheckedChanged, chkCAccounting.CheckedChanged, chkCCompliance.CheckedChanged, chkCDocuments.CheckedChanged, chkCServiceRequest.CheckedChanged, chkCMaintenance.CheckedChanged, chkCNotifications.CheckedChanged, chkCProfile.CheckedChanged, chkCProfileDisplayName.CheckedChanged, chkCProfileMailingAddress.CheckedChanged, chkCWebLinks.CheckedChanged, chkCC.CheckedChanged, chkCACHSetup.CheckedChanged
        'auto save
        If TypeOf (sender) IsNot RadioButton OrElse CType(sender, RadioButton).Checked Then
            ' The check around this block lets a radio button through only when it becomes
            ' checked. A change raises events both for the button losing the check and for the one
            ' gaining it, so this avoids a duplicate save.
            Try
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                ' No save happens while controls are being loaded or before clientSettings exists.
                If Not bIsLoading And clientSettings IsNot Nothing Then
                    With clientSettings
                        .CCArchitectural = chkCCArchitectural.Checked
                        .CCDelinquency = chkCCDelinquency.Checked
                        .CCCompliance = chkCCCompliance.Checked
                        .CCDocuments = chkCCDocuments.Checked
                        .CCInvoices = chkCCInvoices.Checked
                        .CCMaintenance = chkCCMaintenance.Checked
                        .CCNotifications = chkCCNotifications.Checked
                        .CCProfile = chkCCProfile.Checked
                        .CCServiceRequest = chkCCServiceRequest.Checked
                        .CCWebLinks = chkCCWebLinks.Checked
                        .CCNotifications = chkCCNotifications.Checked

                        .ClientContacts = chkCC.Checked
                        .Contacts = chkC.Checked
                        .CACHSetup = chkCACHSetup.Checked
                        .CACHNotice1 = txtACHNotice.Text
                        .CAccounting = chkCAccounting.Checked
                        .CCompliance = chkCCompliance.Checked
                        .CArchitectural1 = chkCArchitectural.Checked
                        .CArchitecturalNotify = chkArcNotifyMgmtCo.Checked
                        .CDocuments = chkCDocuments.Checked
                        .CMaintenance = chkCMaintenance.Checked
                        .CNotifications = chkCNotifications.Checked
                        .CServiceRequest = chkCServiceRequest.Checked
                        .CProfile = chkCProfile.Checked
                        .CProfileMailingAddress = chkCProfileMailingAddress.Checked
                        .CProfileDisplayName = chkCProfileDisplayName.Checked
                        .CWebLinks = chkCWebLinks.Checked
                        .ACHAllowManualAmount = chkACHAllowManual.Checked
                        .ACHAllowDistribution = chkACHAllowDistribution.Checked

                        ' The provider list is rebuilt from scratch each time and filled only in
                        ' "selected providers" mode; otherwise it is saved empty. Each checkbox's
                        ' Tag holds a provider ID, and a missing or 0 Tag is ignored.
                        .SelectedPaymentProviders.Clear()
                        If rSelectedProviders.Checked Then
                            For Each cb As Control In tpPaymentOptions.Controls

                                If TypeOf (cb) Is CheckBox Then
                                    If CType(cb, CheckBox).Checked Then
                                        Dim iID As Integer = iNull(CType(cb, CheckBox).Tag, 0)
                                        If iID > 0 Then .SelectedPaymentProviders.Add(iID)
                                    End If
                                    ' The Sync button follows the checkbox whose text contains
                                    ' "CalPay". The button is found by its text, "sync", compared
                                    ' in lower case, so renaming either control breaks the link.
                                    If CType(cb, CheckBox).Text.Contains("CalPay") Then
                                        For Each ctl As Control In tpPaymentOptions.Controls 'enable sync button IF CalPay payment provider is selected
                                            If TypeOf (ctl) Is Button Then
                                                If CType(ctl, Button).Text.ToLower = "sync" Then
                                                    ctl.Enabled = CType(cb, CheckBox).Checked
                                                End If
                                            End If
                                        Next
                                    End If
                                End If

                            Next

                        End If

                        ' The email fields are reset whenever their controlling option is off. For
                        ' example, with SendEmail unchecked, Email is saved as "" even if txtEmail
                        ' still holds an address.
                        .SendEmail = chkSendEmail.Checked
                        If .SendEmail Then
                            .EmailManager = chkEmailManager.Checked
                            .EmailOther = chkEmailOther.Checked
                            If .EmailOther Then
                                .Email = txtEmail.Text
                            Else
                                .Email = ""
                            End If
                        Else
                            .EmailManager = False
                            .EmailOther = False
                            .Email = ""
                        End If

                        .HideMailMatrix = chkHideMailMatrix.Checked

                        ' ClientID is used as a Boolean, so any nonzero ID makes a full save. With
                        ' an ID of 0, only the payment-provider settings are saved, under
                        ' curClient's ID.
                        If .ClientID Then
                            .SaveSettings(mAllPaymentProviders)
                        Else
                            If curClient IsNot Nothing Then .SavePaymentProviderSettings(curClient.ClientID, mAllPaymentProviders, "")
                        End If
                    End With
                End If
            Catch ex As Exception
                ' On failure the cursor is reset, the error is logged with the method name, and
                ' the message is shown to the user. The cursor is reset again after the Try in
                ' every case.
                Cursor.Current = Cursors.Default
                Application.DoEvents()
                _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name) _
                   .Error(ex, ex.Message)
                MsgBox(ex.Message, vbInformation, AlmeVo.Globals.gBrandName)
            End Try
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Turning the portal on or off asks for confirmation first. If the user declines, the box is
    ''' flipped back with bIsLoading set, so the event this raises skips the prompt and the save.
    ''' </summary>
    Private Sub chkUseCaliberWeb2_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseCaliberWeb2.CheckedChanged
        If Not bIsLoading Then
            Dim sSQL As String = ""
            If chkUseCaliberWeb2.Checked Then
                If MsgBox("A monthly charge will be incurred for this client.  Are you sure you want to do this?" + vbCrLf + vbCrLf +
                       "Click 'Yes' to accept this monthly charge, or 'No' to decline.", vbQuestion + MsgBoxStyle.YesNo, "Monthly Charges Acceptance") = vbNo Then
                    bIsLoading = True
                    chkUseCaliberWeb2.Checked = False
                    bIsLoading = False
                    Exit Sub
                End If
            Else
                If MsgBox("Are you sure you wish to disable Caliber Portal for this client?", vbQuestion + MsgBoxStyle.YesNo, "Confirm") = vbNo Then
                    bIsLoading = True
                    chkUseCaliberWeb2.Checked = True
                    bIsLoading = False
                    Exit Sub
                End If
            End If
            Dim sret As String = ""
            If chkUseCaliberWeb2.Checked Then
                ' The stored procedure receives the client ID, the new on/off flag and the current
                ' user's reference ID. curClient is then updated to match.
                sSQL = "EXEC [SaveCaliberWebSetting] " & iNull(curClient.ClientID) & ", " & bNull(True) & "," & iNull(SharedObjects.Globals.gUsr.RefID)
                DT.ExecuteSQL(sSQL, sret, Nothing)
                curClient.UseCaliberWeb2 = True
            Else
                sSQL = "EXEC [SaveCaliberWebSetting] " & iNull(curClient.ClientID) & ", " & bNull(False) & "," & iNull(SharedObjects.Globals.gUsr.RefID)
                DT.ExecuteSQL(sSQL, sret, Nothing)
                curClient.UseCaliberWeb2 = False

            End If
            ' Shows or hides the settings tab after the change has been saved.
            SetTabs()
        End If
    End Sub
    ''' <summary>
    ''' The settings tab is inserted at index 0 when the portal is on and removed when it is off.
    ''' The Contains checks prevent inserting it twice or removing a page that is not present.
    ''' </summary>
    Private Sub SetTabs()
        If chkUseCaliberWeb2.Checked Then
            If Not tabMain.TabPages.Contains(tpSettings) Then
                tabMain.TabPages.Insert(0, tpSettings)
            End If
        Else
            If tabMain.TabPages.Contains(tpSettings) Then
                tabMain.TabPages.Remove(tpSettings)
            End If
        End If
    End Sub

    Private Sub UseMasterACHNoticeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseMasterACHNoticeToolStripMenuItem.Click
        Dim sSQL As String = ""
        ' The row with ClientID 0 is used as the master settings row. Its ACH notice is the one
        ' taken here.
        sSQL = "SELECT CACHNotice FROM CaliberWebSettings WHERE ClientID = 0"

        ' txtACHNotice.Text is passed as the target for the scalar result, replacing whatever the
        ' box held.
        DT.SelectScalarString(sSQL, txtACHNotice.Text)
    End Sub

    ''' <summary>
    ''' Only empties the box. The empty notice is saved later, when ClientSettings_CheckedChanged
    ''' next runs, for example on txtACHNotice.Leave.
    ''' </summary>
    Private Sub ClearToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearToolStripMenuItem.Click
        txtACHNotice.Text = ""
    End Sub

End Class
