' Fills the form's controls from the global gMgmtCO when it opens, and manages the logo picture
' box (pb1). On load, two flags are read from the Settings table and the languages are read
' through a stored procedure. The logo handlers share bPhoto1Changed, bIsImage1NotFound and the
' "nopicture" image tag. These let the context menu tell a real logo from the placeholder and keep
' the load handler from disposing the placeholder. bIsLoading is cleared only after every control
' has been filled.
Imports AlmeVo

Partial Public Class frmManagementCompanySettings
  Inherits DevExpress.XtraEditors.XtraForm

  '===============================================================================


  Private Sub frmManagementCompanySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Both flags start False. sError is not checked after either query, and the flags are used
    ' only to set check box visibility in the non-Express branch.
    Dim bUseCaliberWeb As Boolean = False
    Dim bUseRental As Boolean = False
    Dim sError As String = ""
    Dim qry As String = ""

    'CHK USE CALIBER WEB
    qry = "SELECT SettingValue FROM Settings WHERE SettingName = 'UseCaliberWeb2'"
    DT.SelectScalarObject(qry, bUseCaliberWeb, "b", sError)

    ' Load Languages
    ' ======================================================================================
    Dim result As New DataSet
    ' The collection is rebuilt on every load. If the stored procedure fails, SetLanguages still
    ' receives an empty collection.
    lstLanguages = New DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection()
    If DT.ExecuteSPFill("[LoadLanguages]", "result", result, sError) Then
      For Each dRow As DataRow In result.Tables("result").Rows
        ' A true Available value gives Checked, anything else Unchecked. Each item's Value holds
        ' ShowOrder and its Tag holds LanguageId.
        Dim oState As CheckState = IIf(xNullFunctions.bNull(dRow("Available")), CheckState.Checked, CheckState.Unchecked)
        Dim oLanguage = New DevExpress.XtraEditors.Controls.CheckedListBoxItem() With {
          .Description = xNullFunctions.sNull(dRow("Name")),
          .Value = xNullFunctions.iNull(dRow("ShowOrder")),
          .Tag = xNullFunctions.iNull(dRow("LanguageId")),
          .CheckState = oState
        }

        lstLanguages.Add(oLanguage)
      Next
    End If
    SetLanguages(lstLanguages)
    ' End 
    ' ======================================================================================

    'CHK USERENTAL
    qry = "SELECT SettingValue FROM Settings WHERE SettingName = 'UseRental'"
    DT.SelectScalarObject(qry, bUseRental, "b", sError)

    'TAB ONE
    With gMgmtCO
      txtName.Text = .Name
      txtAddress1.Text = .Address.Address1
      txtAddress2.Text = .Address.Address2
      txtCity.Text = .Address.City
      txtState.Text = .Address.State
      txtZip.Text = .Address.Zip
      txtCountry.Text = .Address.Country
      txtPhone.Text = .Phone
      txtFax.Text = .Fax

      'TAB TWO
      chkCombineTAccts.Checked = .StatementCombineTAccts
      chkGroupSubTotal.Checked = .StatementGroupSubTotal
      ' StatementFrequency is used directly as the index, so the combo's item order must match the
      ' stored numbering.
      cboFrequencies.SelectedIndex = .StatementFrequency
      ' StatementDay is 1-based while the combo index is 0-based, so a stored day 1 selects index
      ' 0 and day 15 selects index 14.
      cboPostingDays.SelectedIndex = .StatementDay - 1
      chkZeroBalance.Checked = .StatementZeroBalance
      chkACHStatements.Checked = .StatementACH
      txtStatementNote.Text = .StatementNote
      chkMaintCo.Checked = .MaintenanceCompany
      chkDefaultSalesTax.Checked = .DefaultSalesTaxOnLabor
      chkEnableThirdParty1.Checked = .EnableThirdPartyVendorPayments1
      chkAllowDelinquencyInterest.Checked = .EnableDelinquencyInterest
      chkAppendLongDescription.Checked = .APAppendLongDesc1
      chkUseDoubleNamesForStatementsAndCouponsOutputs.Checked = .DoubleNamesForCouponsAndStatements
      chkAssignUsersBasedOnCostCenters.Checked = .AssignUsersBasedOnCostCenters
      ' Only the text box for the active late-fee type is filled. The other keeps whatever value
      ' it already had.
      If .LateFeeType = Common_Objects.Client.LateFeeTypes.Fixed Then
        rdoFixedLateFee.Checked = True
        txtDefaultStatmentFixedLateFee.Text = .DefaultStatementFixedLateFee
      Else
        rdoPercentLateFe.Checked = True
        txtPercentLateFee.Text = .DefaultStatementPercentageLateFee
      End If
      ' Same 1-based to 0-based shift as the posting day: a late day of 10 selects index 9.
      cmbDefaultStatementLateDay.SelectedIndex = .DefaultStatementLateDay - 1
      txtACHNote.Text = .AchStatementNote
      chkCentralDisbursing.Checked = .EnableCentralDisbursing
      chkCaliberWeb.Checked = .UseCaliberWeb2
      chkUseRental.Checked = .UseRental
      chkUseOfficialAddressOnChecks.Checked = .UseOfficialAddressOnChecks
      chkAbbreviateStubInformation.Checked = .UseAbbreviatedStubInformation
      txtWebsite.Text = .Website

      'TAB THREE
      Select Case .AccountNumberSetting
        Case Enums.AccountNumberSettings.ClientPrefix
          rAClientPrefix.Checked = True
        Case Enums.AccountNumberSettings.GroupPrefix
          rAGroupPrefix.Checked = True
        Case Enums.AccountNumberSettings.None
          rANone.Checked = True
        Case Enums.AccountNumberSettings.Manual
          rManual.Checked = True
      End Select
      chkUseDelimiter.Checked = .UseDelimiter
      chkUseSuffix.Checked = .UseSuffix
      ' Clamps up to the control's Minimum, because NumericUpDown throws on values below it. For
      ' example, a stored 0 with Minimum 1 shows 1.
      nudMinLength.Value = Math.Max(nudMinLength.Minimum, CDec(.AccountNumberMinLength))
      rgClosingProcess.SelectedIndex = .PeriodClosingType

      'TAB FOUR
      If .Logo IsNot Nothing Then
        ' A new Bitmap is built from the stored logo rather than assigning it directly. The empty
        ' tag marks it as a real image, as opposed to "nopicture".
        pb1.Image = New Bitmap(.Logo)
        pb1.Image.Tag = ""
        ResizePhoto(pb1.Image, pb1)
        bIsImage1NotFound = False
        pb1.Refresh()
      Else
        ' The placeholder is tagged "nopicture" so the context menu disables Remove and the load
        ' handler never disposes it. The box takes a fixed 253x162 size with the image centered.
        pb1.Image = imgNoPicture.Images(0)
        pb1.Image.Tag = "nopicture"
        pb1.Width = 253
        pb1.Height = 162
        pb1.SizeMode = PictureBoxSizeMode.CenterImage
        pb1.Refresh()
      End If

      With .CashAPGLDescriptionSetting
        chkIncludeCheckNumber.Checked = .IncludeCheckNumber
        chkIncludeInvoiceNumber.Checked = .IncludeInvoiceNumber
        chkIncludeLineItemDescription.Checked = .IncludeLineItemDesc
        chkIncludePayee.Checked = .IncludePayee
        chkIncludePaymentString.Checked = .IncludePaymentString
        chkIncludeInvoiceAmount.Checked = .IncludeInvoiceAmount
      End With

      'CENTRAL DISPERSING
      chkPayleaseEnable.Checked = .UsePaylease
      nudNumberofDays.Value = .PostingLimitDays
      txtMgmtCoID.Text = .PayleaseMgmtCoID
      chkTrackVendorInsurance.Checked = .TrackVendorInsurance
      ' The box is checked only when both flags are true, so with insurance tracking off it loads
      ' unchecked.
      chkNoInsuranceSameAsExpired.Checked = CBool(.NoInsuranceIsExpired And .TrackVendorInsurance)
      chkUseWordPrintDialog.Checked = .UseWordPrintDialog

      txtNSFFee.Text = Functions.FormatCurrency(.NSFFee)
      chkAutoFines.Checked = .AutoFines
      chkVendorRating.Checked = .PromptForVendorRating
      txtBeneficialOwnerName.EditValue = .BankingBeneficialOwner

      chkEnableSendLetterOnClose.Checked = .EnableSendLetterOnClose
      chkSendStatementsAllPrimary.Checked = .SendStatementsAllPrimary
      chkIncludeQRCodeStatements.Checked = .IncludeQRCodeStatements
      chkEnableVeltalixPayAutomation.Checked = .AllowVeltalixPayAutomation
      chkEnableAvidPayAutomation.Checked = .AllowAvidPayAutomation

      chkEnablePostToGL.Checked = .APAutomation_EnablePostToGL
      cboPostToGLDate.SelectedIndex = .APAutomation_PostToGLDate
      ' Each date combo is enabled only when its matching automation check box is on. The same
      ' pattern repeats for AP approval and manager approval below.
      If .APAutomation_EnablePostToGL Then
        cboPostToGLDate.Enabled = True
      Else
        cboPostToGLDate.Enabled = False
      End If

      chkEnableAPApproval.Checked = .APAutomation_EnableAPApproval
      cboAPApprovalDate.SelectedIndex = .APAutomation_APApprovalDate
      If .APAutomation_EnableAPApproval Then
        cboAPApprovalDate.Enabled = True
      Else
        cboAPApprovalDate.Enabled = False
      End If

      chkEnableManagerApproval.Checked = .APAutomation_EnableManagerApproval
      cboManagerApprovalDate.SelectedIndex = .APAutomation_ManagerApprovalDate
      If .APAutomation_EnableManagerApproval Then
        cboManagerApprovalDate.Enabled = True
      Else
        cboManagerApprovalDate.Enabled = False
      End If

      ' AVIDPAY
      ToogleEnableAvidPayAutomation()

    End With

    ' The header logo tab is shown and filled only when CheckHeaderLogoSettings returns True;
    ' otherwise its visibility is left unchanged.
    If CheckHeaderLogoSettings() Then
      tpHeaderLogo.PageVisible = True
      LoadHeaderLogo()
    End If

    ' Express mode removes two tab pages and hides four options. The other branch puts the pages
    ' back at fixed indexes instead of appending them at the end. Statements is inserted at 2
    ' before Closing Periods at 3, so the two keep that order.
    If gCaliberExpress Then
      TabControl1.TabPages.Remove(tpClosingPeriods)
      TabControl1.TabPages.Remove(tpStatements)
      chkMaintCo.Visible = False
      chkDefaultSalesTax.Visible = False
      chkCaliberWeb.Visible = False
      chkUseRental.Visible = False
    Else
      'REMOVE AND RE-ADD - THIS WAY THEY DONT GO TO THE ENDING
      If Not TabControl1.TabPages.Contains(tpStatements) Then
        TabControl1.TabPages.Insert(2, tpStatements)
      End If
      If Not TabControl1.TabPages.Contains(tpClosingPeriods) Then
        TabControl1.TabPages.Insert(3, tpClosingPeriods)
      End If
      chkMaintCo.Visible = True
      chkDefaultSalesTax.Visible = True
      ' These two options appear only when the matching Settings flag read at the start of load is
      ' true.
      chkCaliberWeb.Visible = bUseCaliberWeb
      chkUseRental.Visible = bUseRental
    End If


    ' Cleared only here, after every control assignment above has run.
    bIsLoading = False

  End Sub


  Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
    ' The file dialog opens in the user's My Pictures folder.
    ofdSig.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
    If ofdSig.ShowDialog = DialogResult.OK Then
      ' The file is loaded only if it still exists; otherwise the current image and flags are left
      ' untouched.
      If System.IO.File.Exists(ofdSig.FileName) Then
        bPhoto1Changed = True
        ' The old image is kept so it can be disposed after the new one is in place, so the box
        ' never holds a disposed image.
        Dim oldImage As Image = pb1.Image
        pb1.Image = New Bitmap(ofdSig.FileName)
        ' The placeholder, tagged "nopicture", is not disposed, so it stays usable the next time
        ' Remove puts it back.
        If oldImage IsNot Nothing AndAlso Not "nopicture".Equals(oldImage.Tag) Then oldImage.Dispose()
        pb1.Image.Tag = ""
        ResizePhoto(pb1.Image, pb1)
        ' Clearing this flag lets the context menu enable Remove for the new image.
        bIsImage1NotFound = False
        pb1.Refresh()
      End If
    End If
  End Sub

  Private Sub cmnuPhoto_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuPhoto.Opening
        ' With no image at all there is nothing to remove.
        If pb1.Image Is Nothing Then
            ' No image in the picture box - nothing to remove.
            RemoveToolStripMenuItem.Enabled = False
            Return
        End If

        ' Any one of three signs counts as the placeholder: the same object as the image list
        ' entry, the not-found flag, or the "nopicture" tag.
        If pb1.Image Is imgNoPicture.Images(0) Or bIsImage1NotFound Or "nopicture".Equals(pb1.Image.Tag) Then
            ' "No Image" placeholder image was set in the picturebox - disable Remove.
            RemoveToolStripMenuItem.Enabled = False
            Return
        End If
        RemoveToolStripMenuItem.Enabled = True
  End Sub

  Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
    ' The photo is replaced only after the user confirms with Yes; No leaves everything unchanged.
    Dim msgRet As MsgBoxResult = MsgBox("Are you sure you want to remove this photo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Photo")
    If msgRet = MsgBoxResult.Yes Then
      bPhoto1Changed = True
      ' Setting the not-found flag makes the Opening handler disable Remove while the placeholder
      ' is shown.
      bIsImage1NotFound = True
      pb1.Image = imgNoPicture.Images(0)
      pb1.Image.Tag = "nopicture"
      pb1.Width = 253
      pb1.Height = 162
      pb1.SizeMode = PictureBoxSizeMode.CenterImage
      pb1.Refresh()
    End If
  End Sub

End Class
