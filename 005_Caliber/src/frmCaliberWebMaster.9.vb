' Keeps the web settings form and the stored settings in step. One shared change handler copies
' the whole form into curWebSettings, rebuilds the payment-provider lists from the provider panel,
' saves each provider, and then saves the settings in one call. It uses GetControl to find each
' provider's detail controls by name. Directory listing options are read from a stored procedure
' into two option objects and pushed onto their checkboxes, lists and order combos. The address
' handlers disable a sub-panel and clear its boxes while bIsLoading is raised, so any handler that
' honours that flag, as the shared handler does, skips its work.
Imports Caliber.ControlsLib.BMComboBox
Imports ControlsLib
Imports Common_Objects.InputBoxes
Imports Common_Objects
Imports Common_Objects.Enums
Imports System.Windows.Forms
Imports Caliber.Reports.ClientAccountActivity
Imports Caliber.Reports
Imports Caliber.Base
Imports Caliber.Base.Concurrency
Imports Common_Objects.Classes
Imports AlmeVo.Globals
Imports AlmeVo.Enums

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every listed control funnels here, including two text boxes on Leave. Rather than saving the
    ''' one changed value, the handler rewrites every setting from the current control state and
    ''' saves the lot, so the stored settings always mirror the whole form.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkEmailManager.CheckedChanged, _
 chkEmailOther.CheckedChanged, _
 chkSendEmail.CheckedChanged, _
 chkNotifyMgmtCo.CheckedChanged, _
 chkCArchitectural.CheckedChanged, _
 chkCCArchitectural.CheckedChanged, _
 chkC.CheckedChanged, _
 chkCC.CheckedChanged, _
 chkCCCompliance.CheckedChanged, _
 chkCCDelinquency.CheckedChanged, _
 chkCCDocuments.CheckedChanged, _
 chkCCInvoices.CheckedChanged, _
 chkCCMaintenance.CheckedChanged, _
 chkCCNotifications.CheckedChanged, _
 chkCNotifications.CheckedChanged, _
 chkCCServiceRequest.CheckedChanged, _
 chkCServiceRequest.CheckedChanged, _
 chkCCProfile.CheckedChanged, _
 chkCProfile.CheckedChanged, _
 chkCWebLinks.CheckedChanged, _
 chkCCWebLinks.CheckedChanged, _
 chkCACHSetup.CheckedChanged, _
 txtACHNotice.Leave, _
 txtEmail.Leave, _
 chkACHAllowDistribution.CheckedChanged, _
 chkACHAllowManual.CheckedChanged, _
 rUseUnitAddress.CheckedChanged, _
 rUseMailingAddress.CheckedChanged, _
 chkAlphaOrder.CheckedChanged, _
 chkAllowAddress.CheckedChanged, _
 chkHideMailMatrix.CheckedChanged, _
 chkShowFullScreen.CheckedChanged, _
   chkCAccounting.CheckedChanged, _
   chkCCompliance.CheckedChanged, _
   chkCDocuments.CheckedChanged, _
   chkCMaintenance.CheckedChanged, _
     chkCProfileMailingAddress.CheckedChanged, _
   chkCProfileDisplayName.CheckedChanged
        Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the provider saves and the settings save run.
        Application.DoEvents()
        Try
            ' Returning while bIsLoading is set stops the form's own filling of controls from
            ' triggering saves.
            If curWebSettings Is Nothing Or bIsLoading Then Return
            ' A radio switch raises CheckedChanged on both the button turning off and the one
            ' turning on. Ignoring the unchecked one gives a single save per switch.
            If TypeOf (sender) Is RadioButton Then
                If Not CType(sender, RadioButton).Checked Then Return
            End If
            With curWebSettings
                .CArchitectural1 = chkCArchitectural.Checked
                .CArchitecturalNotify = chkNotifyMgmtCo.Checked
                .CCArchitectural = chkCCArchitectural.Checked
                .ClientContacts = chkCC.Checked
                .Contacts = chkC.Checked
                .CCCompliance = chkCCCompliance.Checked
                .CCDelinquency = chkCCDelinquency.Checked
                .CCDocuments = chkCCDocuments.Checked
                .CCInvoices = chkCCInvoices.Checked
                .CCMaintenance = chkCCMaintenance.Checked
                .CCNotifications = chkCCNotifications.Checked
                .CCServiceRequest = chkCCServiceRequest.Checked
                .CCProfile = chkCCProfile.Checked
                .CCWebLinks = chkCCWebLinks.Checked
                .CACHSetup = chkCACHSetup.Checked
                .CACHNotice1 = txtACHNotice.Text
                ' The ACH sub-options are kept only while ACH setup is on. Otherwise they are
                ' forced to False, so hidden stale choices are not stored.
                If .CACHSetup Then
                    .ACHAllowDistribution = chkACHAllowDistribution.Checked
                    .ACHAllowManualAmount = chkACHAllowManual.Checked
                Else
                    .ACHAllowDistribution = False
                    .ACHAllowManualAmount = False
                End If
                .CAccounting = chkCAccounting.Checked
                .CCompliance = chkCCompliance.Checked
                .CDocuments = chkCDocuments.Checked
                .CMaintenance = chkCMaintenance.Checked
                .CNotifications = chkCNotifications.Checked
                .CServiceRequest = chkCServiceRequest.Checked
                .CProfile = chkCProfile.Checked
                .CProfileMailingAddress = chkCProfileMailingAddress.Checked

                .CProfileDisplayName = chkCProfileDisplayName.Checked
                .CWebLinks = chkCWebLinks.Checked
                .ShowFullScreen = chkShowFullScreen.Checked
                .AllowUnitAddressForAccount = chkAllowAddress.Checked
                ' The option string is rebuilt from scratch by the provider loop below.
                ' PaymentProviderID is set to 0 here and not assigned again in this method.
                .PaymentProviderOptions = ""
                .PaymentProviderID = 0

                .UseUnitAddress = rUseUnitAddress.Checked

                .AlphaOrder = chkAlphaOrder.Checked
                .HideMailMatrix = chkHideMailMatrix.Checked
                ' Both id lists are emptied and then refilled from the panel, so they list exactly
                ' the provider checkboxes now present.
                .SelectedPaymentProviders.Clear()
                .AllPaymentProviders.Clear()
                ' Find all Selected Payment Providers 
                For Each ctl As Control In pnlProviders.Controls()
                    ' Provider selectors are the TGCheckBox controls named with the chkProvider_
                    ' prefix. Each one carries its CaliberWebPaymentProvider in Tag.
                    If TypeOf (ctl) Is TGCheckBox Then
                        Dim chk As TGCheckBox = ctl
                        If chk.Name.StartsWith("chkProvider_") Then
                            Dim Provider As Common_Objects.CaliberWebPaymentProvider = chk.Tag
                            .AllPaymentProviders.Add(Provider.ProviderID)
                            If chk.Checked Then
                                .SelectedPaymentProviders.Add(Provider.ProviderID)
                                ' Builds a comma-separated id list. For example, with providers 3
                                ' and 7 checked in that order, the first pass gives "3" and the
                                ' second gives "3,7".
                                If .PaymentProviderOptions = "" Then
                                    .PaymentProviderOptions = Provider.ProviderID
                                Else
                                    .PaymentProviderOptions &= "," & Provider.ProviderID
                                End If
                                ' Each field value is read from a text box named
                                ' txt_<ProviderID>_<FieldID>; provider 3, field 2 reads "txt_3_2".
                                ' If GetControl finds no such box, .Text on Nothing throws, and
                                ' the Catch below reports it.
                                For Each fld In Provider.Fields
                                    fld.Value = CType(GetControl("txt_" & Provider.ProviderID & "_" & fld.FieldID), DJTextBox).Text
                                Next
                                Provider.TenDigitAccountNumbers = CType(GetControl("chk10Digit_" & Provider.ProviderID), TGCheckBox).Checked
                                Provider.IsDefault = CType(GetControl("rDefault_" & Provider.ProviderID), TGCheckBox).Checked
                            Else
                                ' Only the checkbox the user just cleared asks for confirmation;
                                ' other unchecked providers are cleared without a prompt.
                                ' Answering No re-checks the box and returns before this provider
                                ' or the settings are saved.
                                If chk Is sender Then
                                    If MsgBox("Unchecking this payment provider will remove it from all clients using this provider, are you sure you wish to permanently remove this data?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                                        chk.Checked = True
                                        Return
                                    End If
                                End If
                                ' An unchecked provider loses its default flag, its default radio,
                                ' every field value and the ten-digit option. The Save below then
                                ' stores it in that cleared state.
                                Provider.IsDefault = False
                                CType(GetControl("rDefault_" & Provider.ProviderID), TGCheckBox).Checked = False
                                For Each fld In Provider.Fields
                                    fld.Value = ""
                                Next
                                Provider.TenDigitAccountNumbers = False
                            End If
                            ' Each provider, checked or not, is saved on every pass through the
                            ' handler.
                            Provider.Save()
                        End If

                    End If
                Next
                ' The email choices are kept only while sending is on, and the address only while
                ' "other" is chosen; in every other case they are blanked.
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
            End With
            ' The full provider id list is passed along with the settings, which already hold the
            ' selected subset.
            curWebSettings.SaveSettings(curWebSettings.AllPaymentProviders)

            ' The alphabetical-order option affects the node listing, so it is reloaded only when
            ' that box is the sender.
            If sender Is chkAlphaOrder Then
                LoadNodes()
            End If
        Catch ex As Exception
            ' The cursor is reset before the message box so the user does not see a wait cursor
            ' over the error.
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
        Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Searches one level of nesting: direct children of pnlProviders, and the children of any
    ''' PanelControl among them. A PanelControl's own name is never matched. Returns Nothing when no
    ''' control has the name.
    ''' </summary>
    Private Function GetControl(ByVal name As String) As Control
        For Each c As Control In pnlProviders.Controls
            If TypeOf (c) Is DevExpress.XtraEditors.PanelControl Then
                For Each c2 As Control In c.Controls
                    If c2.Name = name Then
                        Return c2
                    End If
                Next
            Else
                If c.Name = name Then
                    Return c
                End If
            End If
        Next
        Return Nothing

    End Function
    Private Sub UpdateClients()
        Dim strMsg As String = ""
        Dim sql As String = ""

        sql = "EXEC SyncCaliberWebGlobalNodesWithAllActiveClients"
        ' ExecuteSQL fills strMsg when it fails, and that text is what the user sees.
        If Not DT.ExecuteSQL(sql, strMsg, Nothing) Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Client Update Error")
        End If
    End Sub

    Private Sub btnInvoiceSettings_Click(sender As System.Object, e As System.EventArgs) Handles btnInvoiceSettings.Click
        Dim dr As DialogResult
        With curWebSettings
            ' The dialog works on the settings' own invoice settings object. The result is
            ' captured before Dispose, and the settings are saved only on OK.
            Dim ws As New frmCaliberWebInvoiceSettings(.CaliberWebInvoiceSettings, False)
            dr = ws.ShowDialog
            ws.Dispose()
            If dr = Windows.Forms.DialogResult.OK Then
                curWebSettings.SaveSettings(curWebSettings.AllPaymentProviders)
            End If
        End With

    End Sub

    Private Sub chkSendEmail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSendEmail.CheckedChanged
        ' chkSendEmail is also handled by CheckBox_CheckedChanged, so the same click both saves
        ' the value and toggles this panel.
        pnlEmail.Enabled = chkSendEmail.Checked

    End Sub

    Private Sub chkEmailOther_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEmailOther.CheckedChanged
        ' chkEmailOther is also handled by the shared save handler; this handler only gates
        ' whether the address can be typed.
        txtEmail.Enabled = chkEmailOther.Checked

    End Sub

    Private Sub tpClients_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles tpLinks.Paint, tpPaymentOptions.Paint, tpSettings.Paint, tpDocuments.Paint, tpClients.Paint
        ' One paint handler draws the same gradient across each of the five tab pages.
        ThemeTools.PaintGradient(CType(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e)

    End Sub

    ''' <summary>
    ''' Saving for these radio buttons happens in CheckBox_CheckedChanged, which also handles them.
    ''' </summary>
    Private Sub rUseMailingAddress_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rUseMailingAddress.CheckedChanged, rUseUnitAddress.CheckedChanged
    End Sub

    Private Sub chkAlphaOrder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAlphaOrder.CheckedChanged
    End Sub

    Private Sub LoadDirectoryListingOptions()
        ' Both option objects start from per-type defaults. They are replaced below only if the
        ' procedure returns rows.
        dloClientContact = New DirectoryListingOption(ObjectTypes.Client_Contact)
        dloContact = New DirectoryListingOption(ObjectTypes.Contact)
        Dim strMessage As String = ""
        Dim ds As New DataSet

        Dim sql As String = ""
        sql = "EXEC LoadDirectoryListingOptions 0, 25, 0"
        If DT.SelectFill(sql, "CC", ds, strMessage) Then
            ' Each returned row replaces the object, so with several rows the last one wins. With
            ' no rows, the defaults from the constructor remain.
            For Each dr As DataRow In ds.Tables("CC").Rows
                dloClientContact = New DirectoryListingOption(dr)
            Next
        End If
        With dloClientContact
            chkDLCC.Checked = .Show
            chkDLCCName.Checked = .Name
            chkDLCCAddress.Checked = .UnitAddress
            chkDLCCAddress1.Checked = .UnitAddress1
            chkDLCCAddress2.Checked = .UnitAddress2

            chkDLCCUnitNumber.Checked = .UnitUnitNumber
            ' The client-contact lot number box is always cleared here, whatever was stored.
            chkDLCCLotNumber.Checked = False
            chkDLCCCity.Checked = .UnitCity
            chkDLCCState.Checked = .UnitState
            chkDLCCZipCode.Checked = .UnitZipCode
            chkDLCCCountry.Checked = .UnitCountry
            chkDLCCOneLine.Checked = .UnitAddressOneLine
            chkDLCCTitle.Checked = .Title
            chkDLCCStart.Checked = .StartDate
            chkDLCCEnd.Checked = .EndDate
            chkDLCCDateRange.Checked = .DateRange
            chkDLCCPhone.Checked = .Phone
            chkDLCCEmail.Checked = .Email
            chkDLCCPhoto.Checked = .Photo
            chkDLCCOwnersCanView.Checked = .OwnersCanView

            ' ColumnOrder is pipe-separated: "Name|Phone|Email" gives three list items. An empty
            ' string still yields one empty item.
            Dim ar() As String = .ColumnOrder.Split("|")
            lstDLCCOrder.Items.Clear()

            For Each s In ar

                lstDLCCOrder.Items.Add(s)
            Next
            ' The i-th pipe entry goes to the combo named cboCCOrderBy<i>, found anywhere inside
            ' pnlDLCC. For "Name|City", combo 1 gets Name and combo 2 gets City. Entries with no
            ' matching combo are skipped. An empty OrderBy loads only the first combo, with an
            ' empty value.
            If .OrderBy <> "" Then
                Dim orderBy() As String = .OrderBy.Split("|")
                Dim max As Integer = orderBy.Length
                For i As Integer = 1 To max
                    Dim s As String = orderBy(i - 1)
                    Dim ctls() As Control = pnlDLCC.Controls.Find("cboCCOrderBy" & i, True)
                    If ctls.Length > 0 Then
                        LoadOrderOptions(CType(ctls(0), BMComboBox), s)
                    End If
                Next

            Else
                LoadOrderOptions(cboCCOrderBy1, "")
            End If
            ' The date-range option is shown only when both the start and end date options are on.
            chkDLCCDateRange.Visible = .StartDate And .EndDate
        End With
        pnlDLCC.Refresh()

        ' The same DataSet is reused, and a separate table name keeps the contact rows apart from
        ' the client-contact rows.
        sql = "EXEC LoadDirectoryListingOptions 0, 24, 0"
        If DT.SelectFill(sql, "C", ds, strMessage) Then
            For Each dr As DataRow In ds.Tables("C").Rows
                dloContact = New DirectoryListingOption(dr)
            Next
        End If
        With dloContact
            chkDLC.Checked = .Show
            chkDLCName.Checked = .Name
            ' NameFirstLast selects one radio of the pair; otherwise the other radio is chosen.
            If .NameFirstLast Then rDLCFL.Checked = True Else rDLCLF.Checked = True
            chkDLCPrimaryOwner.Checked = .PrimaryOwner
            chkDLCAllOtherOwners.Checked = .AllOtherOwners
            chkDLCPrimaryOccupant.Checked = .PrimaryOccupant
            chkDLCAllOtherOccupants.Checked = .AllOtherOccupants
            chkDLCThirdParties.Checked = .ThirdParties
            chkDLCSplitSpouse.Checked = .SplitSpouse

            chkDLCUnitAddress.Checked = .UnitAddress

            chkDLCUnitAddress1.Checked = .UnitAddress1
            chkDLCUnitAddress2.Checked = .UnitAddress2

            chkDLCUnitUnitNumber.Checked = .UnitUnitNumber
            chkDLCUnitLotNumber.Checked = .UnitLotNumber
            chkDLCUnitCity.Checked = .UnitCity
            chkDLCUnitState.Checked = .UnitState
            chkDLCUnitZipCode.Checked = .UnitZipCode
            chkDLCUnitCountry.Checked = .UnitCountry
            chkDLCUnitOneLine.Checked = .UnitAddressOneLine


            chkDLCMailingAddress.Checked = .MailingAddress

            chkDLCMailingAddress1.Checked = .MailingAddress1
            chkDLCMailingAddress2.Checked = .MailingAddress2

            chkDLCMailingUnitNumber.Checked = .MailingUnitNumber
            chkDLCMailingLotNumber.Checked = .MailingLotNumber
            chkDLCMailingCity.Checked = .MailingCity
            chkDLCMailingState.Checked = .MailingState
            chkDLCMailingZipCode.Checked = .MailingZipCode
            chkDLCMailingCountry.Checked = .MailingCountry
            chkDLCMailingOneLine.Checked = .MailingAddressOneLine

            chkDLCPhone.Checked = .Phone
            chkDLCEmail.Checked = .Email
            chkDLCOwnersCanView.Checked = .OwnersCanView
            Dim ar() As String = .ColumnOrder.Split("|")
            lstDLCOrder.Items.Clear()
            For Each s In ar
                lstDLCOrder.Items.Add(s)
            Next
            ' Same mapping as for client contacts: the i-th OrderBy entry goes to cboCOrderBy<i>
            ' inside pnlDLC.
            If .OrderBy <> "" Then
                Dim orderBy() As String = .OrderBy.Split("|")
                Dim max As Integer = orderBy.Length
                For i As Integer = 1 To max
                    Dim s As String = orderBy(i - 1)
                    Dim ctls() As Control = pnlDLC.Controls.Find("cboCOrderBy" & i, True)
                    If ctls.Length > 0 Then
                        LoadOrderOptions(CType(ctls(0), BMComboBox), s)
                    End If
                Next

            Else
                LoadOrderOptions(cboCOrderBy1, "")
            End If

        End With

    End Sub

    Private Sub chkDLCCAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCCAddress.CheckedChanged
        ' Turning the address option off disables its sub-panel and clears each sub-option.
        ' bIsLoading is raised meanwhile and then restored to its previous value, not to False, so
        ' a call made during loading leaves the form still loading.
        pnlDLCCAddress.Enabled = chkDLCCAddress.Checked
        If Not pnlDLCCAddress.Enabled Then
            Dim bOld As Boolean = bIsLoading
            bIsLoading = True
            chkDLCCAddress1.Checked = False
            chkDLCCAddress2.Checked = False
            chkDLCCUnitNumber.Checked = False
            chkDLCCLotNumber.Checked = False
            chkDLCCCity.Checked = False
            chkDLCCState.Checked = False
            chkDLCCZipCode.Checked = False
            chkDLCCCountry.Checked = False
            chkDLCCOneLine.Checked = False
            bIsLoading = bOld
        End If
    End Sub

    Private Sub chkDLCUnitAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCUnitAddress.CheckedChanged
        ' Same pattern as the client-contact address: the unit-address sub-options are cleared
        ' while bIsLoading is held true, then the flag is restored.
        pnlDLCUnitAddress.Enabled = chkDLCUnitAddress.Checked
        If Not pnlDLCUnitAddress.Enabled Then
            Dim bOld As Boolean = bIsLoading
            bIsLoading = True
            chkDLCUnitAddress1.Checked = False
            chkDLCUnitAddress2.Checked = False
            chkDLCUnitUnitNumber.Checked = False
            chkDLCUnitLotNumber.Checked = False
            chkDLCUnitCity.Checked = False
            chkDLCUnitState.Checked = False
            chkDLCUnitZipCode.Checked = False
            chkDLCUnitCountry.Checked = False
            chkDLCUnitOneLine.Checked = False
            bIsLoading = bOld
        End If
    End Sub

    Private Sub chkDLCMailingAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCMailingAddress.CheckedChanged
        ' Same pattern for the mailing address: disabling the panel clears each mailing sub-option
        ' under a raised bIsLoading, which is restored afterwards.
        pnlDLCMailingAddress.Enabled = chkDLCMailingAddress.Checked
        If Not pnlDLCMailingAddress.Enabled Then
            Dim bOld As Boolean = bIsLoading
            bIsLoading = True
            chkDLCMailingAddress1.Checked = False
            chkDLCMailingAddress2.Checked = False
            chkDLCMailingUnitNumber.Checked = False
            chkDLCMailingLotNumber.Checked = False
            chkDLCMailingCity.Checked = False
            chkDLCMailingState.Checked = False
            chkDLCMailingZipCode.Checked = False
            chkDLCMailingCountry.Checked = False
            chkDLCMailingOneLine.Checked = False
            bIsLoading = bOld
        End If

    End Sub


End Class
