' Handles the buttons of the delinquency stage override dialog: it saves the form's settings as
' stage and fee overrides, closes the dialog, or reloads the stage from the database. Save runs in
' one of two modes, chosen by mEditMode. In stage setup it asks for a set of clients and writes
' one stage override plus fee overrides for each of them. Otherwise it updates the single override
' for mClientID held on mDelS. Both paths copy the same controls into a DelinquencyStageOverride,
' call its Save, then walk the fee grid and save every entry of mDelS.DelinquencyFeeOverrides. A
' failed database call shows the error and leaves before DialogResult is set to OK.
Imports AlmeVo.xNullFunctions
Imports SharedObjects.ComboObj
Imports CaliberData
Imports System.Data.OleDb
Imports CommonClasses.GlobalMethods
Imports AlmeVo
Imports Common_Objects
Imports LoggingService
Imports CommonClasses.ErrorLogging

Partial Public Class frmConfigDelinquencyStageOverride
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Within each path the stage override is saved first and the fee overrides second, so a failed
    ''' stage save stops before any fee row is touched.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim _Err As String = ""
        Dim SQL As String = ""

        Dim oStageOverride As DelinquencyStageOverride
        ' Stage setup mode spreads one set of form values across many clients; the Else branch
        ' edits the single client override attached to mDelS.
        If mEditMode = Enums.DelinquencyEditModes.StageSetup Then
            'If no clients loaded for  the override stage, load them.
            If mClientDS Is Nothing Then
                ' The client list is fetched once and kept in mClientDS, so later saves on the
                ' same form reuse it instead of querying again.
                mClientDS = New DataSet
                ' The current user's RefID is passed to LoadClientsShort together with a literal
                ' 0.
                SQL = "EXEC LoadClientsShort " & iNull(SharedObjects.Globals.gUsr.RefID) & ", 0"
                If Not DT.SelectFill(SQL, "Clients", mClientDS, _Err) Then
                    MsgBox(_Err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If

            'Display the client selection window.
            Dim _diag As New frmClientSelect("Select clients to override this stage for.", mClientDS)
            ' Cancelling the client picker sets DialogResult to None, so the form stays open and
            ' nothing is written.
            If _diag.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            Else
                Dim _ClientIDs As New ArrayList

                _ClientIDs = _diag.SelectedClients()
                ' Answering No leaves with no database changes, and the client selection is
                ' discarded.
                If MsgBox("Performing this operation will overwrite any existing client delinquency overrides for the selected clients. Do you wish to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                    Exit Sub
            End If
            'Save an override for each client selected.
            For Each ClientID As Integer In _ClientIDs
                    ' A fresh override object is built for each client from the stage in mDelS;
                    ' its OverrideID is filled from the database just below.
                    oStageOverride = New DelinquencyStageOverride(ClientID, mDelS.StageID, mDelS)

                    'Get the override ID.
                SQL = "SELECT OverrideID FROM DelinquencyOverrides WHERE ClientID = " & iNull(ClientID) & " AND IsDeleted = 0 AND StageID = " & iNull(mDelS.StageID)
                ' _ID starts at 0 and receives the id of the non-deleted override for this client
                ' and stage, which is copied onto the object before Save.
                Dim _ID As Integer = 0
                ' A failure here ends the whole loop, while clients handled in earlier iterations
                ' keep what was already saved for them.
                If Not DT.SelectScalarInteger(SQL, _ID, _Err) Then
                    MsgBox(_Err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    oStageOverride.OverrideID = _ID
                End If

                'Save selected values to the variable.
                oStageOverride.AdvanceIf = chkAdvanceIf.Checked
                If chkAdvanceIfNextDuesAmount.Checked Then
                    ' -1 is stored in place of the typed amount whenever the matching next-dues
                    ' box is ticked, and the text box is ignored in that case.
                    oStageOverride.AdvanceMinimumAmount = -1
                Else
                    oStageOverride.AdvanceMinimumAmount = txtAdvanceAmount.Text
                End If
                ' The calculation type is written only when a combo item is selected; otherwise
                ' the constructor's value stays.
                If Not cmbCalculationTypes.SelectedItem Is Nothing Then
                    oStageOverride.AmountCalculationType = CType(cmbCalculationTypes.SelectedItem, SharedObjects.ComboObj).ID
                End If
                oStageOverride.AssessFine = chkAssessFees.Checked
                oStageOverride.ClientID = ClientID
                ' DaysLate and FollowUpDays both take the same spinner value.
                oStageOverride.DaysLate = nudFollowUp.Value
                oStageOverride.DoNotAcceptPayment1 = chkDoNotAcceptPayment.Checked
                oStageOverride.DoNotSendViolation = chkDoNotSendViolation.Checked
                oStageOverride.DoNotAllowWebLogin = chkNoWebLogin.Checked
                oStageOverride.FollowUpDays = nudFollowUp.Value
                oStageOverride.IncludeCoupon = chkIncludeCoupon.Checked
                oStageOverride.ManualStage = chkManualStage.Checked
                oStageOverride.NoActionIf = chkNoActionIf.Checked
                If chkNoAdvanceIfNextDuesAmount.Checked Then
                    oStageOverride.NoActionMinimumAmount = -1
                Else
                    oStageOverride.NoActionMinimumAmount = txtNoActionAmount.Text
                End If
                oStageOverride.OverrideMailMatrix = chkOverrrideMailMatrix.Checked
                oStageOverride.ProcessID = mDelS.ProcessID
                oStageOverride.RepeatIf = chkRepeatIf.Checked
                If chkRepeatIfNextDuesAmount.Checked Then
                    oStageOverride.RepeatMinimumAmount = -1
                Else
                    oStageOverride.RepeatMinimumAmount = txtRepeatAmount.Text
                End If
                ' ResaleStatusID stays 0 when no resale status is chosen.
                oStageOverride.ResaleStatusID = 0
                If Not cboResaleStatus.SelectedItem Is Nothing Then
                    oStageOverride.ResaleStatusID = CType(cboResaleStatus.SelectedItem, ListItem).Value
                End If
                oStageOverride.SendLetter = chkSendLetter.Checked
                oStageOverride.SendLetterOptional = chkSendLetterOptional.Checked
                oStageOverride.SendStatement = chkSendStatement.Checked
                oStageOverride.SendStatementOptional = chkSendStatementOptional.Checked
                oStageOverride.SendToAllUnitAddressess = chkSendToAllContactAddressess.Checked
                oStageOverride.CollateStatementsAndLetters = chkCollateStatementsAndLetters.Checked
                oStageOverride.ShowOnReports = chkShowOnReports.Checked
                oStageOverride.StageID = mDelS.StageID
                oStageOverride.StatementHold = chkStatementHold.Checked
                oStageOverride.StatementNote = txtStatementNote.Text
                oStageOverride.AutoClose = chkAutoClose.Checked
                oStageOverride.DisplayOrder = mDelS.DisplayOrder
                ' A template is kept only when one is selected and the letter box is ticked;
                ' otherwise both template fields become DBNull and SendLetter is forced off.
                If Not cboTemplates.SelectedItem Is Nothing And oStageOverride.SendLetter Then
                    oStageOverride.TemplateID = CType(cboTemplates.SelectedItem, ListItem).Value
                    oStageOverride.TemplateName = CType(cboTemplates.SelectedItem, ListItem).Text
                Else
                    oStageOverride.TemplateID = DBNull.Value
                    oStageOverride.TemplateName = DBNull.Value
                    oStageOverride.SendLetter = False
                End If
                ' Second guard: a selected template whose value resolves to 0 also turns
                ' SendLetter off. Example: an item with Value 0 and the letter box ticked gives
                ' TemplateID 0 and SendLetter False.
                If iNull(oStageOverride.TemplateID, 0) = 0 Then
                    oStageOverride.SendLetter = False
                End If

                ' The mailing type comes from the checked list. Both kinds checked gives Both,
                ' only the external provider gives ExternalMailingProvider, and mail merge alone
                ' or nothing checked gives MailMerge.
                Dim _mailtype As Boolean = False
                Dim _extMailType As Boolean = False
                For Each dte As DevExpress.XtraEditors.Controls.CheckedListBoxItem In clbMailingTypes.CheckedItems
                    If dte.Value = Enums.DelinquencyMailingTypes.MailMerge Then
                        _mailtype = True
                    ElseIf dte.Value = Enums.DelinquencyMailingTypes.ExternalMailingProvider Then
                        _extMailType = True
                    End If
                Next
                If _mailtype And _extMailType Then
                    oStageOverride.MailingType = Enums.DelinquencyMailingTypes.Both
                Else
                    If _extMailType Then
                        oStageOverride.MailingType = Enums.DelinquencyMailingTypes.ExternalMailingProvider
                    Else
                        oStageOverride.MailingType = Enums.DelinquencyMailingTypes.MailMerge
                    End If
                End If

            'Save the override.
            If Not oStageOverride.Save(_Err) Then
                    ' A failed stage override save stops before this client's fee overrides are
                    ' processed.
                    MsgBox(_Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                'Fee overrides
                For Each dgr As DataGridViewRow In dgFees.Rows
                    ' Each grid row carries its DelinquencyFee in Tag, with the displayed amount
                    ' text in column 2 and the include checkbox in column 0.
                    Dim Fee As DelinquencyFee = dgr.Tag
                    Dim _amt As String = dgr.Cells(2).Value
                    Dim _amount As Decimal = 0
                    Dim _percentageamount As Decimal = 0
                    Dim isPercentage As Boolean = False
                    ' Text in the form "amount | percent", such as "$25.00 | 5%", gives _amount 25
                    ' and _percentageamount 5 with isPercentage False. A part that fails TryParse
                    ' stays 0.
                    If _amt.Contains("|") Then
                        Dim val() As String = _amt.Split("|")
                        Decimal.TryParse(val(0).Replace("$", "").Trim, _amount)
                        If val.Length > 1 Then
                            If val(1).Contains("%") Then
                                Decimal.TryParse(val(1).Replace("%", "").Trim(), _percentageamount)
                            End If
                        End If
                    ElseIf _amt.Contains("%") Then
                        ' A lone percentage such as "10%" loses its trailing percent sign and
                        ' converts to _amount 10 with isPercentage True, while _percentageamount
                        ' stays 0.
                        _amount = _amt.TrimEnd(Chr(37))
                        isPercentage = True

                    Else
                        ' Plain values are converted from the cell directly, so non-numeric text
                        ' raises a cast exception here rather than falling back to 0.
                        _amount = dgr.Cells(2).Value
                    End If

                    'Delete the old fee override.
                    SQL = "UPDATE DelinquencyStageFeeOverrides SET IsDeleted = 1 WHERE ClientID = " & iNull(ClientID) & " AND FeeID = " & iNull(Fee.FeeID)
                    ' Each existing fee override row for this client and fee is soft-deleted
                    ' first, whether or not the fee changed. The query filters on ClientID and
                    ' FeeID only, not on stage.
                    If Not DT.ExecuteSQL(SQL, _Err, Nothing) Then
                        MsgBox(_Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    'Only if something was changed, do we add anything to the database in the 'DelinquencyStageFeeOverrides' table.
                    If _amount <> Fee.Amount OrElse _percentageamount <> Fee.PercentageAmount Then

                        'Add the new or updated fee override.
                        Dim FeeOver As DelinquencyFeeOverride = Nothing
                        ' An override already held on mDelS for this client and fee is reused. A new
                        ' one is created only when none matches.
                        For Each dco As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                            If dco.FeeID = Fee.FeeID AndAlso dco.ClientID = ClientID Then
                                FeeOver = dco
                                Exit For
                            End If
                        Next
                        If FeeOver Is Nothing Then
                            FeeOver = New DelinquencyFeeOverride(ClientID)
                        End If
                        'update the data on the fee override object.
                        FeeOver.Amount = _amount
                        FeeOver.FeeID = Fee.FeeID
                        ' Include comes from the column 0 checkbox, passed through bNull with 0 as
                        ' its second argument.
                        FeeOver.Include = bNull(dgr.Cells(0).Value, 0)
                        FeeOver.Percentage = isPercentage
                        FeeOver.PercentageAmount = _percentageamount
                        ' Only new objects are added; a reused override is already in the
                        ' collection and would otherwise appear twice.
                        If Not mDelS.DelinquencyFeeOverrides.Contains(FeeOver) Then
                            mDelS.DelinquencyFeeOverrides.Add(FeeOver)
                        End If
                    Else
                        'The fee was not changed from the original.  If there was an override present previously, remove it.
                        For Each dfo As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                            ' Matching here uses FeeID alone, so the first override for this fee
                            ' in mDelS is flagged whichever client it belongs to.
                            If Fee.FeeID = dfo.FeeID Then
                                dfo.IsDeleted = True
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' The whole collection is saved on every client iteration, including overrides
                ' added for earlier clients and ones flagged IsDeleted.
                For Each dfo As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                    If Not dfo.Save(_Err) Then
                        MsgBox(_Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                Next

            Next
            End If
        Else
            ' Single-client path: edits the override already on mDelS, or creates one for
            ' mClientID when there is none.
            Dim _stageOverride As DelinquencyStageOverride

            If mDelS.DelinquencyOverride Is Nothing Then
                _stageOverride = New DelinquencyStageOverride(mClientID, mDelS.StageID, mDelS)
            Else
                _stageOverride = mDelS.DelinquencyOverride
            End If

            'update the mDelS object because we are walking out of here.
            mDelS.DelinquencyOverride = _stageOverride

            'Save selected values to the variable.
            _stageOverride.AdvanceIf = chkAdvanceIf.Checked
            If chkAdvanceIfNextDuesAmount.Checked Then
                _stageOverride.AdvanceMinimumAmount = -1
            Else
                _stageOverride.AdvanceMinimumAmount = txtAdvanceAmount.Text
            End If
            If Not cmbCalculationTypes.SelectedItem Is Nothing Then
                _stageOverride.AmountCalculationType = CType(cmbCalculationTypes.SelectedItem, SharedObjects.ComboObj).ID
            End If
            _stageOverride.AssessFine = chkAssessFees.Checked
            _stageOverride.ClientID = mClientID
            _stageOverride.DaysLate = nudFollowUp.Value
            _stageOverride.DoNotAcceptPayment1 = chkDoNotAcceptPayment.Checked
            _stageOverride.DoNotAllowWebLogin = chkNoWebLogin.Checked
            _stageOverride.DoNotSendViolation = chkDoNotSendViolation.Checked
            _stageOverride.FollowUpDays = nudFollowUp.Value
            _stageOverride.IncludeCoupon = chkIncludeCoupon.Checked
            _stageOverride.ManualStage = chkManualStage.Checked
            _stageOverride.NoActionIf = chkNoActionIf.Checked
            If chkNoAdvanceIfNextDuesAmount.Checked Then
                _stageOverride.NoActionMinimumAmount = -1
            Else
                _stageOverride.NoActionMinimumAmount = txtNoActionAmount.Text
            End If
            _stageOverride.OverrideMailMatrix = chkOverrrideMailMatrix.Checked
            _stageOverride.ProcessID = mDelS.ProcessID
            _stageOverride.RepeatIf = chkRepeatIf.Checked
            If chkRepeatIfNextDuesAmount.Checked Then
                _stageOverride.RepeatMinimumAmount = -1
            Else
                _stageOverride.RepeatMinimumAmount = txtRepeatAmount.Text
            End If
            _stageOverride.ResaleStatusID = 0
            If Not cboResaleStatus.SelectedItem Is Nothing Then
                _stageOverride.ResaleStatusID = CType(cboResaleStatus.SelectedItem, ListItem).Value
            End If
            _stageOverride.SendLetter = chkSendLetter.Checked
            _stageOverride.SendLetterOptional = chkSendLetterOptional.Checked
            _stageOverride.SendStatement = chkSendStatement.Checked
            _stageOverride.SendStatementOptional = chkSendStatementOptional.Checked
            _stageOverride.SendToAllUnitAddressess = chkSendToAllContactAddressess.Checked
            _stageOverride.CollateStatementsAndLetters = chkCollateStatementsAndLetters.Checked
            _stageOverride.ShowOnReports = chkShowOnReports.Checked
            _stageOverride.StageID = mDelS.StageID
            _stageOverride.StatementHold = chkStatementHold.Checked
            _stageOverride.StatementNote = txtStatementNote.Text
            _stageOverride.AutoClose = chkAutoClose.Checked
            _stageOverride.DisplayOrder = mDelS.DisplayOrder
            Dim _mailtype As Boolean = False
            Dim _extMailType As Boolean = False
            For Each dte As DevExpress.XtraEditors.Controls.CheckedListBoxItem In clbMailingTypes.CheckedItems
                If dte.Value = Enums.DelinquencyMailingTypes.MailMerge Then
                    _mailtype = True
                ElseIf dte.Value = Enums.DelinquencyMailingTypes.ExternalMailingProvider Then
                    _extMailType = True
                End If
            Next
            If _mailtype And _extMailType Then
                _stageOverride.MailingType = Enums.DelinquencyMailingTypes.Both
            Else
                If _extMailType Then
                    _stageOverride.MailingType = Enums.DelinquencyMailingTypes.ExternalMailingProvider
                Else
                    _stageOverride.MailingType = Enums.DelinquencyMailingTypes.MailMerge
                End If
            End If
            'Save the override.
            If Not _stageOverride.Save(_Err) Then
                MsgBox(_Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' Here the template is assigned after the first Save and written by a second Save.
            ' SendLetter keeps the ticked value even when the template is cleared, and a template
            ' value of 0 is not checked.
            If Not cboTemplates.SelectedItem Is Nothing And _stageOverride.SendLetter Then
                _stageOverride.TemplateID = CType(cboTemplates.SelectedItem, ListItem).Value
                _stageOverride.TemplateName = CType(cboTemplates.SelectedItem, ListItem).Text
            Else
                _stageOverride.TemplateID = DBNull.Value
                _stageOverride.TemplateName = DBNull.Value
            End If
            ' Second save writes the template fields set just above.
            If Not _stageOverride.Save(_Err) Then
                MsgBox(_Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' The amount cell is parsed exactly as in the stage setup loop, but no soft-delete SQL
            ' is run in this path.
            For Each dgr As DataGridViewRow In dgFees.Rows
                Dim Fee As DelinquencyFee = dgr.Tag
                Dim _amt As String = dgr.Cells(2).Value
                Dim _amount As Decimal = 0
                Dim _percentageamount As Decimal = 0
                Dim isPercentage As Boolean = False
                If _amt.Contains("|") Then
                    Dim val() As String = _amt.Split("|")
                    Decimal.TryParse(val(0).Replace("$", "").Trim, _amount)
                    If val.Length > 1 Then
                        If val(1).Contains("%") Then
                            Decimal.TryParse(val(1).Replace("%", "").Trim(), _percentageamount)
                        End If
                    End If
                ElseIf _amt.Contains("%") Then
                    _amount = _amt.TrimEnd(Chr(37))
                    isPercentage = True

                Else
                    _amount = dgr.Cells(2).Value
                End If
                ' An override is kept when Include is unticked, the amount differs from either the
                ' current or the original fee amount, or the percentage differs. Example: Amount
                ' 20, OriginalAmount 15 and typed 20 make the third test true, so an override is
                ' stored. Or and OrElse share one precedence level, so the first three tests are
                ' all evaluated.
                If dgr.Cells(0).Value = False Or _amount <> Fee.Amount Or _amount <> Fee.OriginalAmount OrElse _percentageamount <> Fee.PercentageAmount Then
                    'Add the new or updated fee override.
                    Dim FeeOver As DelinquencyFeeOverride = Nothing
                    For Each dco As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                        ' Matched by FeeID only; unlike the stage setup path, the client is not
                        ' compared.
                        If dco.FeeID = Fee.FeeID Then
                            FeeOver = dco
                            Exit For
                        End If
                    Next
                    If FeeOver Is Nothing Then
                        ' New overrides created in this path are tied to mClientID.
                        FeeOver = New DelinquencyFeeOverride(mClientID)
                    End If
                    'update the data on the fee override object.
                    FeeOver.Amount = _amount
                    FeeOver.FeeID = Fee.FeeID
                    FeeOver.Include = bNull(dgr.Cells(0).Value, 0)
                    FeeOver.Percentage = isPercentage
                    FeeOver.PercentageAmount = _percentageamount
                    If Not mDelS.DelinquencyFeeOverrides.Contains(FeeOver) Then
                        mDelS.DelinquencyFeeOverrides.Add(FeeOver)
                    End If
                Else
                    'The fee was not changed from the original.  If there was and override present previously, remove it.
                    For Each dfo As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                        ' The flagged override stays in the collection and is saved with IsDeleted
                        ' set in the loop below.
                        If Fee.FeeID = dfo.FeeID Then
                            dfo.IsDeleted = True
                            Exit For
                        End If
                    Next
                End If
            Next
            'Now save the fee overrides.
            For Each dfo As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                ' Every override in the collection is saved, including ones just flagged
                ' IsDeleted, and the first failure stops the loop with DialogResult left unset.
                If Not dfo.Save(_Err) Then
                    MsgBox(_Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Next


        End If
        ' Reached only when every save succeeded; setting OK on the modal dialog closes it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' Close also reports OK, so a caller checking the result cannot tell it apart from a
        ' successful save.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Discards unsaved edits by reloading the stage and its fees for mClientID from the database,
    ''' then refreshing the form.
    ''' </summary>
    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click
        Dim ds As New DataSet
        Dim _Err As String = ""
        Dim SQL As String
        SQL = "EXEC LoadDelinquencyStage " & iNull(mDelS.StageID)
        ' Both result sets go into one DataSet, as tables DS and DF; the fee table is passed to
        ' each DelinquencyStage built below.
        If Not DT.SelectFill(SQL, "DS", ds, _Err) Then
            MsgBox(_Err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        SQL = "EXEC LoadDelinquencyStageFees " & iNull(mDelS.ProcessID) & ", " & iNull(mClientID)
        If Not DT.SelectFill(SQL, "DF", ds, _Err) Then
            MsgBox(_Err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' mDelS is rebuilt from each stage row, so with several rows the last one wins, and with
        ' none mDelS keeps its old object.
        For Each dr As DataRow In ds.Tables("DS").Rows
            mDelS = New DelinquencyStage(dr, ds.Tables("DF"))
        Next
        ' LoadStageDetails is called with True only after mDelS has been replaced, and Save is
        ' enabled again afterwards.
        LoadStageDetails(True)
        btnSave.Enabled = True
    End Sub
End Class
