' Edits one delinquency stage and, on save, either writes the stage itself with its fee list or
' writes per-client override records for clients picked in a selection dialog. Each fee grid row
' holds its DelinquencyFee object in Tag. The add, edit and delete handlers keep the grid in step
' with those objects, and a delete is persisted at once. Checkbox handlers enable or clear
' dependent options through UpdateCollateEnabled. Almost every control change routes to
' ChangeState, which turns the Save button on.
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmDelinquencyStage
  Inherits DevExpress.XtraEditors.XtraForm


#Region " Fields "

#Region " Member Variables "

#End Region

#End Region

#Region " Return Functions "

#End Region

#Region " Form Handlers "


#End Region

#Region " FORM EVENT HANDLERS "

#End Region

#Region " SAVE EVENT HANDLER "

  ''' <summary>
  ''' Validation runs first, in this order: name, letter template, fees. Each failure shows a
  ''' message and leaves the form open. The mode then picks the path: override mode writes one
  ''' override per selected client, and any other mode writes mDS. DialogResult becomes OK only
  ''' after every save in the chosen path has succeeded.
  ''' </summary>
  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    Dim lError As String = ""
    Dim lSQL As String = ""
    '-----------------------------------------------------------------------------------------
    'Make sure the stage has a name
    '-----------------------------------------------------------------------------------------
    If txtStageName.Text = "" Then
      MsgBox("Delinquency Stages require a name.", MsgBoxStyle.Information, gBrandName)
      txtStageName.Focus()
      Exit Sub
    End If
    '-----------------------------------------------------------------------------------------
    'If the stage is to send a leter, ensure a template is selected
    '-----------------------------------------------------------------------------------------
    If chkSendLetter.Checked Then
      If cboTemplates.SelectedItem Is Nothing Then
        MsgBox("The send letter option cannot be selected without specifying a template to use.", MsgBoxStyle.Information, gBrandName)
        Exit Sub
      Else
        ' A selected template whose value is zero or less counts as no template, so a placeholder
        ' entry with value 0 cannot satisfy Send Letter.
        If CInt(CType(cboTemplates.SelectedItem, ListItem).Value) <= 0 Then
          MsgBox("The send letter option cannot be selected without specifying a template to use.", MsgBoxStyle.Information, gBrandName)
          Exit Sub
        End If
      End If
    End If
    ' Fees are required only when Assess Fees is checked, and any grid row at all satisfies the
    ' check.
    If chkAssessFees.Checked AndAlso dgFees.Rows.Count = 0 Then
      MsgBox("The assess fees option cannot be selected without configuring fees to apply.", MsgBoxStyle.Information, gBrandName)
      Exit Sub
    End If
    ' Override mode leaves the stage record as it is and stores the form's values against each
    ' chosen client instead.
    If mDelinquencyEditMode = AlmeVo.Enums.DelinquencyEditModes.DEM_Override Then
      ' The selector receives mClientDS. On cancel, DialogResult is set to None so the stage form
      ' stays open and nothing is written.
      Dim lClientSelector As New frmClientSelect("Select clients to override this stage for.", mClientDS)
      If lClientSelector.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
        Me.DialogResult = Windows.Forms.DialogResult.None
        Exit Sub
      Else
        Dim lList As New ArrayList
        lList = lClientSelector.SelectedClients
        For Each lClientID As Integer In lList
          Dim lOverride As New DelinquencyStageOverride(lClientID, mDS.StageID, mDS)
          ' Looks up the client's active override for this stage. The ID found is put on the new
          ' override object, so the values are tied to any existing record for the same client and
          ' stage.
          lSQL = "SELECT OverrideID FROM DelinquencyOverrides WHERE ClientID = " & iNull(lClientID) & " AND IsDeleted = 0 AND StageID = " & iNull(mDS.StageID)
          Dim lID As Integer = 0
          If DT.SelectScalarInteger(lSQL, lID, lError) = False Then
            MsgBox(lError, MsgBoxStyle.Information, gBrandName)
            Exit Sub
          End If
          lOverride.OverrideID = lID
          lOverride.AdvanceIf = chkAdvanceIf.Checked
          ' Unlike the stage path, the three minimum amounts are copied whether or not their If
          ' box is checked, and the text is converted implicitly. A checked "next dues amount" box
          ' replaces the amount with -1.
          lOverride.AdvanceMinimumAmount = txtAdvanceAmount.Text
          If Me.chkAdvanceIfNextDuesAmount.Checked Then lOverride.AdvanceMinimumAmount = -1
          If Not cmbCalculationTypes.SelectedItem Is Nothing Then
            lOverride.AmountCalculationType = CType(CType(cmbCalculationTypes.SelectedItem, ComboObj).ID, AlmeVo.Enums.DelinquencyAmountCalculationTypes)
          End If
          lOverride.AssessFine = chkAssessFees.Checked
          lOverride.ClientID = lClientID
          ' DaysLate and FollowUpDays both take the same follow-up control value.
          lOverride.DaysLate = Me.nudFollowUp.Value
          lOverride.DoNotAcceptPayment1 = chkDoNotAcceptPayment.Checked
          lOverride.DoNotSendViolation = chkDoNotSendViolation.Checked
          lOverride.DoNotAllowWebLogin = chkNoWebLogin.Checked
          lOverride.FollowUpDays = nudFollowUp.Value
          lOverride.IncludeCoupon = chkIncludeCoupon.Checked
          lOverride.ManualStage = chkManualStage.Checked
          lOverride.NoActionIf = chkNoActionIf.Checked
          lOverride.NoActionMinimumAmount = txtNoActionAmount.Text
          If Me.chkNoAdvanceIfNextDuesAmount.Checked Then lOverride.NoActionMinimumAmount = -1
          lOverride.OverrideMailMatrix = chkOverrrideMailMatrix.Checked
          lOverride.ProcessID = mDS.ProcessID
          lOverride.RepeatIf = chkRepeatIf.Checked
          lOverride.RepeatMinimumAmount = txtRepeatAmount.Text
          If Me.chkRepeatIfNextDuesAmount.Checked Then lOverride.RepeatMinimumAmount = -1
          ' Resale status defaults to 0 when nothing is selected in the combo.
          lOverride.ResaleStatusID = 0
          If Not cboResaleStatus.SelectedItem Is Nothing Then
            lOverride.ResaleStatusID = CType(cboResaleStatus.SelectedItem, ListItem).Value
          End If
          lOverride.SendLetter = chkSendLetter.Checked
          lOverride.SendLetterOptional = chkSendLetterOptional.Checked
          lOverride.SendStatement = chkSendStatement.Checked
          lOverride.SendStatementOptional = chkSendStatementOptional.Checked
          lOverride.SendToAllUnitAddressess = chkSendToAllContactAddressess.Checked
          lOverride.CollateStatementsAndLetters = chkCollateStatementsAndLetters.Checked
          lOverride.ShowOnReports = chkShowOnReports.Checked
          lOverride.StageID = mDS.StageID
          lOverride.StatementHold = chkStatementHold.Checked
          lOverride.StatementNote = txtStatementNote.Text
          lOverride.AutoClose = chkAutoClose.Checked
          lOverride.DisplayOrder = mDS.DisplayOrder

          ' The checked mailing types fold into one value. Letter plus Postcard gives Both,
          ' Postcard alone gives Postcard, and anything else gives Letter, including when nothing
          ' is checked.
          Dim lHasPostCard As Boolean = False
          Dim lHasLetter As Boolean = False
          For Each lMailing As DevExpress.XtraEditors.Controls.CheckedListBoxItem In clbMailingTypes.CheckedItems
            If lMailing.Value = AlmeVo.Enums.DelinquencyMailingTypes.Letter Then
              lHasLetter = True
            ElseIf lMailing.Value = AlmeVo.Enums.DelinquencyMailingTypes.Postcard Then
              lHasPostCard = True
            End If
          Next
          If lHasLetter And lHasPostCard Then
            lOverride.MailingType = AlmeVo.Enums.DelinquencyMailingTypes.Both
          ElseIf lHasPostCard Then
            lOverride.MailingType = AlmeVo.Enums.DelinquencyMailingTypes.Postcard
          Else
            lOverride.MailingType = AlmeVo.Enums.DelinquencyMailingTypes.Letter
          End If

          ' Both sides of this And are evaluated. The template is stored only when a template is
          ' selected and SendLetter is set; otherwise both fields become DBNull, where the stage
          ' path would use 0 and an empty name.
          If Not cboTemplates.SelectedItem Is Nothing And lOverride.SendLetter Then
            lOverride.TemplateID = CType(cboTemplates.SelectedItem, ListItem).Value
            lOverride.TemplateName = CType(cboTemplates.SelectedItem, ListItem).Text
          Else
            lOverride.TemplateID = DBNull.Value
            lOverride.TemplateName = DBNull.Value
          End If
          ' The override is saved before its fee overrides. A failure stops the client loop, so
          ' clients earlier in the list stay saved.
          If lOverride.Save(lError) = False Then
            MsgBox(lError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
          End If
          ' Each grid fee is compared with its stage-level values to decide whether this client
          ' needs a fee override.
          For Each lRow As DataGridViewRow In dgFees.Rows
            Dim lFee As Common_Objects.DelinquencyFee = CType(lRow.Tag, Common_Objects.DelinquencyFee)
            Dim lAmount, lPercentAmount As Decimal
            lAmount = 0
            lPercentAmount = 0
            Dim lPercent As Boolean = False
            ' Cell 1 holds the amount text. "10 | 5%" gives an amount of 10 and a percent amount
            ' of 5. "5.00%", as LoadFeeInDG writes a percentage fee of 5, gives an amount of 5 and
            ' marks it as a percentage. Any other text goes straight to CDec.
            Dim lAmountStr As String = lRow.Cells(1).Value
            If lAmountStr.Contains("|") Then
              Dim lAmounts() As String = lAmountStr.Split("|"c)
              Decimal.TryParse(lAmounts(0).Replace("$", "").Trim, lAmount)
              If lAmounts.Length > 1 AndAlso lAmounts(1).Contains("%") Then
                Decimal.TryParse(lAmounts(1).Replace("%", "").Trim, lPercentAmount)
              End If
            ElseIf lAmountStr.Contains("%") Then
              lAmount = CDec(lAmountStr.TrimEnd("%"c))
              lPercent = True
            Else
              lAmount = CDec(lRow.Cells(1).Value)
            End If
            ' When the parsed values differ from the fee, an override is created or updated. When
            ' they match, the first override in the list with the same FeeID is flagged deleted.
            If lAmount <> lFee.Amount OrElse lPercentAmount <> lFee.PercentageAmount Then
              Dim lNew As Common_Objects.DelinquencyFeeOverride = Nothing
              ' An existing override is matched by FeeID and ClientID and updated in place. A new one is
              ' created for this client only when none matches.
              For Each lFeeOverride As Common_Objects.DelinquencyFeeOverride In mDS.DelinquencyFeeOverrides
                If lFeeOverride.FeeID = lFee.FeeID AndAlso lFeeOverride.ClientID = lClientID Then
                  lNew = lFeeOverride
                  Exit For
                End If
              Next
              If lNew Is Nothing Then lNew = New Common_Objects.DelinquencyFeeOverride(lClientID)
              lNew.Amount = lAmount
              lNew.FeeID = lFee.FeeID
              lNew.Include = bNull(lRow.Cells(0).Value)
              lNew.Percentage = lPercent
              lNew.PercentageAmount = lPercentAmount
              ' A reused existing override is already in the list, so only a newly created one is
              ' added.
              If mDS.DelinquencyFeeOverrides.Contains(lNew) = False Then
                mDS.DelinquencyFeeOverrides.Add(lNew)
              End If
            Else
              For Each lFeeOverride As Common_Objects.DelinquencyFeeOverride In mDS.DelinquencyFeeOverrides
                If lFee.FeeID = lFeeOverride.FeeID Then
                  lFeeOverride.IsDeleted = True
                  Exit For
                End If
              Next
            End If
          Next
          ' Every override in the stage's list is saved on each client pass, including those for
          ' other clients and those flagged deleted.
          For Each lFeeOverride As Common_Objects.DelinquencyFeeOverride In mDS.DelinquencyFeeOverrides
            If lFeeOverride.Save(lError) = False Then
              MsgBox(lError, MsgBoxStyle.Exclamation, gBrandName)
              Exit Sub
            End If
          Next
        Next
      End If
    Else
      ' Normal edit: the control values are copied onto mDS, which is saved before its fees.
      With mDS
        .AssessFine = chkAssessFees.Checked
        .AutoClose = chkAutoClose.Checked
        .DoNotAcceptPayment = chkDoNotAcceptPayment.Checked
        .DoNotAllowWebLogin = chkNoWebLogin.Checked
        .DoNotSendViolation = chkDoNotSendViolation.Checked
        .FollowUpDays = CInt(nudFollowUp.Value)
        .IncludeCoupon = chkIncludeCoupon.Checked
        .SendLetter = chkSendLetter.Checked
        .OverrideMailMatrix = chkOverrrideMailMatrix.Checked
        .SendLetterOptional = chkSendLetterOptional.Checked
        .SendStatement = chkSendStatement.Checked
        .SendStatementOptional = chkSendStatementOptional.Checked
        .StatementHold = chkStatementHold.Checked
        .ShowOnReports = chkShowOnReports.Checked
        .StageCode = txtStageCode.Text.Trim
        .StageName = txtStageName.Text.Trim
        .ManualStage = chkManualStage.Checked
        .StatementNote = txtStatementNote.Text.Trim
        .SendToAllUnitAddressess = chkSendToAllContactAddressess.Checked
        .CollateStatementsAndLetters = chkCollateStatementsAndLetters.Checked
        If Not cmbCalculationTypes.SelectedItem Is Nothing Then
          .AmountCalculationType = CType(CType(cmbCalculationTypes.SelectedItem, ComboObj).ID, AlmeVo.Enums.DelinquencyAmountCalculationTypes)
        End If
        '----------------------------------------------------------------------------------------
        'If we are going to advance if, determine which mode we are going to use.  If not, set
        'the min amount to zero.
        '----------------------------------------------------------------------------------------
        .AdvanceIf = chkAdvanceIf.Checked
        ' Advance amount rules: with Advance If checked, an amount text of "50" stores 50, or -1
        ' when the next-dues box is checked. With it unchecked, 0 is stored. Non-numeric text
        ' makes CDec throw.
        If .AdvanceIf Then
          .AdvanceMinimumAmount = CDec(txtAdvanceAmount.Text)
          If Me.chkAdvanceIfNextDuesAmount.Checked Then .AdvanceMinimumAmount = -1
        Else
          .AdvanceMinimumAmount = 0
        End If
        '----------------------------------------------------------------------------------------
        'If we are going to repeat if, determine which mode we are going to use.  If not, set
        'the min amount to zero.
        '----------------------------------------------------------------------------------------
        .RepeatIf = chkRepeatIf.Checked
        If .RepeatIf Then
          .RepeatMinimumAmount = CDec(txtRepeatAmount.Text)
          If Me.chkRepeatIfNextDuesAmount.Checked Then .RepeatMinimumAmount = -1
        Else
          .RepeatMinimumAmount = 0
        End If
        '----------------------------------------------------------------------------------------
        'If we are going to repeat if / Action If, determine which mode we are going to use.  If not, set
        'the min amount to zero.
        '----------------------------------------------------------------------------------------
        .NoActionIf = chkNoActionIf.Checked
        If .NoActionIf Then
          .NoActionMinimumAmount = CDec(txtNoActionAmount.Text)
          If Me.chkNoAdvanceIfNextDuesAmount.Checked Then .NoActionMinimumAmount = -1
        Else
          .NoActionMinimumAmount = 0
        End If
        Dim lHasPostCard As Boolean = False
        Dim lHasLetter As Boolean = False
        For Each lMailing As DevExpress.XtraEditors.Controls.CheckedListBoxItem In clbMailingTypes.CheckedItems
          If lMailing.Value = AlmeVo.Enums.DelinquencyMailingTypes.Letter Then
            lHasLetter = True
          ElseIf lMailing.Value = AlmeVo.Enums.DelinquencyMailingTypes.Postcard Then
            lHasPostCard = True
          End If
        Next
        If lHasLetter And lHasPostCard Then
          .MailingType = AlmeVo.Enums.DelinquencyMailingTypes.Both
        ElseIf lHasPostCard Then
          .MailingType = AlmeVo.Enums.DelinquencyMailingTypes.Postcard
        Else
          .MailingType = AlmeVo.Enums.DelinquencyMailingTypes.Letter
        End If
        If Not cboResaleStatus.SelectedItem Is Nothing Then
          .ResaleStatusID = CType(cboResaleStatus.SelectedItem, ListItem).Value
        Else
          .ResaleStatusID = 0
        End If
        If Not cboTemplates.SelectedItem Is Nothing Then
          ' Template values above zero are kept. Anything else, including no selection, stores 0
          ' and an empty name.
          If CType(cboTemplates.SelectedItem, ListItem).Value > 0 Then
            .TemplateID = CType(cboTemplates.SelectedItem, ListItem).Value
            .TemplateName = CType(cboTemplates.SelectedItem, ListItem).Text
          Else
            .TemplateID = 0
            .TemplateName = ""
          End If
        Else
          .TemplateID = 0
          .TemplateName = ""
        End If
        If .Save(lError) = False Then
          MsgBox(lError, MsgBoxStyle.Exclamation, gBrandName)
          Exit Sub
        Else
          ' The fee list is rebuilt from the grid in row order. Each fee gets this stage's
          ' ProcessID and StageID, and only fees marked Changed are saved, but every fee is added
          ' back. A failed save exits with the list only partly rebuilt.
          mDS.DelinquencyFees.Clear()
          For Each lRow As DataGridViewRow In dgFees.Rows
            Dim lFee As Common_Objects.DelinquencyFee = CType(lRow.Tag, Common_Objects.DelinquencyFee)
            lFee.ProcessID = .ProcessID
            lFee.StageID = mDS.StageID
            If lFee.Changed Then
              If lFee.Save(lError) = False Then
                MsgBox(lError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
              End If
            End If
            mDS.DelinquencyFees.Add(lFee)
          Next
        End If
      End With
    End If

    ' Reached only when no validation or save step has exited early.
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  ''' <summary>
  ''' Returns False with a message when Send Letter is checked and no template is selected. Unlike
  ''' the save handler, it does not reject a template whose value is zero or less.
  ''' </summary>
  Private Function ValidateForm() As Boolean
    If chkSendLetter.Checked AndAlso cboTemplates.SelectedItem Is Nothing Then
      MsgBox("You have designated this stage to include a letter, but have not selected a template.  Either uncheck 'Send Letter' or select the appropriate template.", MsgBoxStyle.Information, gBrandName)
      Return False
    End If
    Return True
  End Function
#End Region

#Region " CLOSE EVENT HANDLER "

  ''' <summary>
  ''' Closing sets Cancel and saves nothing; any fee deletes already persisted by the delete handler
  ''' remain.
  ''' </summary>
  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

#End Region

#Region " CHECKED CHANGED EVENT HANDLER "

  ''' <summary>
  ''' The template combo, the optional-letter box and the mailing types follow Send Letter.
  ''' Unchecking Send Letter also clears the optional-letter box so no stale value is saved.
  ''' </summary>
  Private Sub chkSendLetter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSendLetter.CheckedChanged
    cboTemplates.Enabled = chkSendLetter.Checked
    If chkSendLetter.Checked Then
      chkSendLetterOptional.Enabled = True
      clbMailingTypes.Enabled = True
    Else
      chkSendLetterOptional.Checked = False
      chkSendLetterOptional.Enabled = False
      clbMailingTypes.Enabled = False
    End If
    UpdateCollateEnabled()
  End Sub

#End Region

#Region " CHECKED CHANGED EVENT HANDLER "

  ''' <summary>
  ''' The coupon and optional-statement boxes follow Send Statement and are cleared when it is
  ''' unchecked.
  ''' </summary>
  Private Sub chkSendStatement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSendStatement.CheckedChanged
    If chkSendStatement.Checked Then
      chkIncludeCoupon.Enabled = True
      chkSendStatementOptional.Enabled = True
    Else
      chkIncludeCoupon.Checked = False
      chkIncludeCoupon.Enabled = False
      chkSendStatementOptional.Checked = False
      chkSendStatementOptional.Enabled = False
    End If
    UpdateCollateEnabled()
  End Sub

  ''' <summary>
  ''' Collate needs both a letter and a statement, while send-to-all needs either one. A box that
  ''' becomes disabled is also unchecked so its value cannot be saved. Clearing send-to-all raises
  ''' its CheckedChanged event once more, but the second pass changes nothing.
  ''' </summary>
  Private Sub UpdateCollateEnabled()
    chkCollateStatementsAndLetters.Enabled = chkSendLetter.Checked AndAlso chkSendStatement.Checked
    If Not chkCollateStatementsAndLetters.Enabled Then chkCollateStatementsAndLetters.Checked = False
    chkSendToAllContactAddressess.Enabled = chkSendLetter.Checked Or chkSendStatement.Checked
    If Not chkSendToAllContactAddressess.Enabled Then chkSendToAllContactAddressess.Checked = False
  End Sub

  ''' <summary>
  ''' Re-applies the enable rules whenever send-to-all changes, including when UpdateCollateEnabled
  ''' unchecks it.
  ''' </summary>
  Private Sub chkSendToAllContactAddressess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSendToAllContactAddressess.CheckedChanged
    UpdateCollateEnabled()
  End Sub


#End Region

#Region " FEE GRID FEES "

  ''' <summary>
  ''' Builds the row values in column order: type name, amount text, description and optional flag.
  ''' A percentage fee stored as 5 shows as "5.00%" through FormatPercent(5 / 100); other fees are
  ''' shown as currency with two decimals.
  ''' </summary>
  Private Function LoadFeeInDG(ByVal df As Common_Objects.DelinquencyFee) As Object()
    Dim lList As New ArrayList
    lList.Add(df.FeeTypeName)
    If df.Percentage Then
      lList.Add(FormatPercent((df.Amount / 100), 2))
    Else
      lList.Add(FormatCurrency(df.Amount, 2))
    End If
    lList.Add(df.Description)
    lList.Add(df.OptionalItem)
    Return lList.ToArray(GetType(Object))
  End Function
  ''' <summary>
  ''' The new fee lives only in its row's Tag until the stage is saved. In the stage path it is
  ''' saved then if it is marked Changed.
  ''' </summary>
  Private Sub mniAddFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniAddFee.Click
    Dim lfrm As New frmDelinquencyFee(Nothing)
    If lfrm.ShowDialog = DialogResult.OK Then
      Dim lFee As Common_Objects.DelinquencyFee = lfrm.DelinquencyFee()
      Dim dgr As New System.Windows.Forms.DataGridViewRow
      dgr.Tag = lFee
      dgr.CreateCells(dgFees, LoadFeeInDG(lFee))
      dgFees.Rows.Add(dgr)
      ChangeState()
    End If
  End Sub
  ''' <summary>
  ''' The edited fee gets a freshly built row inserted at the old index, so the fee order that the
  ''' save handler copies into the stage is kept.
  ''' </summary>
  Private Sub mniEditFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniEditFee.Click
    Dim drx As DataGridViewRow
    If dgFees.SelectedRows.Count = 0 Then Exit Sub
    drx = dgFees.SelectedRows(0)
    Dim lPlace As Integer = 0
    lPlace = dgFees.Rows.IndexOf(dgFees.SelectedRows(0))
    Dim lFee As Common_Objects.DelinquencyFee = CType(dgFees.SelectedRows(0).Tag, Common_Objects.DelinquencyFee)
    Dim lfrm As New frmDelinquencyFee(lFee)
    If lfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
      lFee = lfrm.DelinquencyFee()
      Dim dgr As New System.Windows.Forms.DataGridViewRow
      dgr.CreateCells(dgFees, LoadFeeInDG(lFee))
      dgr.Tag = lFee
      dgFees.Rows.Remove(drx)
      dgFees.Rows.Insert(lPlace, dgr)
      ChangeState()
    End If
  End Sub
  ''' <summary>
  ''' Deleting saves the fee as deleted at once, outside the Save button. If that save fails, the
  ''' flag is reset so the object matches the row that stays in the grid.
  ''' </summary>
  Private Sub mniDeleteFee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDeleteFee.Click
    If dgFees.SelectedRows.Count = 0 Then Exit Sub
    If MsgBox("Are you sure you wish to delete this fee?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
      Dim dgr As DataGridViewRow = dgFees.SelectedRows(0)
      Dim lError As String = ""
      Dim df As Common_Objects.DelinquencyFee = CType(dgr.Tag, Common_Objects.DelinquencyFee)
      df.IsDeleted = True
      If df.Save(lError) = False Then
        df.IsDeleted = False
        MsgBox(lError, MsgBoxStyle.Exclamation, gBrandName)
        Exit Sub
      Else
        dgFees.Rows.Remove(dgr)
        ChangeState()
      End If
    End If
  End Sub


#Region "Adding a Fee Link Labels "

  ''' <summary>
  ''' The link labels simply trigger the matching menu items, so both routes share one handler.
  ''' </summary>
  Private Sub llAdd_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
    mniAddFee.PerformClick()
  End Sub

  Private Sub llEdit_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
    mniEditFee.PerformClick()
  End Sub

  Private Sub llDelete_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
    mniDeleteFee.PerformClick()
  End Sub

  ''' <summary>
  ''' Any change enables Save. Nothing here disables it again.
  ''' </summary>
  Private Sub ChangeState()
    btnSave.Enabled = True
  End Sub

#End Region

#Region "Change State "

  ''' <summary>
  ''' One shared handler for many control events. Every listed change, including key presses in the
  ''' follow-up control, marks the form as changed.
  ''' </summary>
  Private Sub txtStageName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoNotAcceptPayment.CheckedChanged, chkShowOnReports.CheckedChanged, txtStageCode.TextChanged, txtStageName.TextChanged, chkIncludeCoupon.CheckedChanged, chkSendStatement.CheckedChanged, chkSendLetter.CheckedChanged, chkAssessFees.CheckedChanged, nudFollowUp.ValueChanged, nudFollowUp.KeyPress, cboTemplates.SelectedIndexChanged, chkSendLetterOptional.CheckedChanged, chkSendStatementOptional.CheckedChanged, chkManualStage.CheckedChanged, chkStatementHold.CheckedChanged, txtStatementNote.TextChanged, chkNoWebLogin.CheckedChanged, chkOverrrideMailMatrix.CheckedChanged, cboResaleStatus.SelectedIndexChanged, chkAutoClose.CheckedChanged, chkSendToAllContactAddressess.CheckedChanged, chkCollateStatementsAndLetters.CheckedChanged
    ChangeState()
  End Sub

#End Region

#End Region


  Private Sub chkStatementHold_CheckedChanged(sender As Object, e As EventArgs) Handles chkStatementHold.CheckedChanged
  End Sub

End Class
