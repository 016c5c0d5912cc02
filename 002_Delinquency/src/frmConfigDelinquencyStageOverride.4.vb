' Fills the delinquency stage override form from the stage object mDelS and keeps dependent
' controls in step as the user edits. LoadStageDetails loads resale statuses from the database and
' writes the stage's default settings into every control. It then lays any non-empty values from
' mDelS.DelinquencyOverride over those defaults and rebuilds the fee grid, optionally merging
' per-fee overrides. CheckObjectForNothingAndNull decides which override values count as set,
' while a shared change handler and a grid click handler enable Save and switch dependent options
' on or off.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Drawing
Partial Public Class frmConfigDelinquencyStageOverride
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Load Stage Details "

    ''' <summary>
    ''' IgnoreOverride only affects the fee grid: when True, each fee shows its own stored values
    ''' and no fee override is applied or highlighted, while stage-level overrides are applied
    ''' either way. cboTemplates and cmbCalculationTypes must already hold their items, because this
    ''' method only selects among them.
    ''' </summary>
    Private Sub LoadStageDetails(ByVal IgnoreOverride As Boolean)
        Dim strSQL As String = ""
        Dim ds As New DataSet
        Dim _DRError As String = ""
        cboResaleStatus.Items.Clear()
        strSQL = "SELECT * FROM ResaleStatuses ORDER BY DisplayOrder"
        ' SelectFill reports success through its return value and puts any error text in _DRError;
        ' on failure the combo stays empty and no resale status is selected.
        If DT.SelectFill(strSQL, "RS", ds, _DRError) Then
            For Each dr As DataRow In ds.Tables("RS").Rows
                ' Each item shows the ResaleStatus name and carries rsID as its value, which the
                ' later loops compare against ResaleStatusID.
                cboResaleStatus.Items.Add(New ListItem(sNull(dr("ResaleStatus")), iNull(dr("rsID"))))
            Next
        End If
        If cboResaleStatus.Items.Count > 0 Then cboResaleStatus.SelectedIndex = 0

        ' The stage's own defaults go in first so that every control has a value before any
        ' override is laid over it.
        With mDelS
            '-- load up general defaults 
            chkAssessFees.Checked = .AssessFine
            chkAutoClose.Checked = .AutoClose
            chkDoNotAcceptPayment.Checked = .DoNotAcceptPayment
            chkNoWebLogin.Checked = .DoNotAllowWebLogin
            nudFollowUp.Value = .FollowUpDays
            chkSendLetter.Checked = .SendLetter
            chkOverrrideMailMatrix.Checked = .OverrideMailMatrix
            chkSendStatement.Checked = .SendStatement
            chkIncludeCoupon.Checked = .IncludeCoupon
            chkShowOnReports.Checked = .ShowOnReports
            chkStatementHold.Checked = .StatementHold
            chkSendLetterOptional.Checked = .SendLetterOptional
            chkSendStatementOptional.Checked = .SendStatementOptional
            chkDoNotSendViolation.Checked = .DoNotSendViolation
            chkManualStage.Checked = .ManualStage
            txtStatementNote.Text = .StatementNote
            chkSendToAllContactAddressess.Checked = .SendToAllUnitAddressess
            chkCollateStatementsAndLetters.Checked = .CollateStatementsAndLetters
            ' MailingType is a single value, but the list has separate Rentee and Unit items, and
            ' Both checks the two. For example, MailingType = Unit checks the Unit item and clears
            ' the Rentee item; items with any other value are left as they are.
            For Each ck As CheckedListBoxItem In clbMailingTypes.Items
                If ck.Value = Enums.DelinquencyMailingTypes.Rentee Then
                    If .MailingType = Enums.DelinquencyMailingTypes.Rentee Or .MailingType = Enums.DelinquencyMailingTypes.Both Then
                        ck.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        ck.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                ElseIf ck.Value = Enums.DelinquencyMailingTypes.Unit Then
                    If .MailingType = Enums.DelinquencyMailingTypes.Unit Or .MailingType = Enums.DelinquencyMailingTypes.Both Then
                        ck.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        ck.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                End If
            Next
            ' There is no Exit For here, so if two items share an ID the last one stays selected;
            ' with no match the previous selection is kept.
            For Each cbo As ComboObj In cmbCalculationTypes.Items
                If cbo.ID = .AmountCalculationType Then
                    cmbCalculationTypes.SelectedItem = cbo
                End If
            Next
            chkAdvanceIf.Checked = .AdvanceIf
            ' An amount of -1 stands for the next dues amount: the checkbox is ticked and the
            ' amount box is left as it was. Any other number is written into the text box.
            If .AdvanceMinimumAmount = -1 Then
                chkAdvanceIfNextDuesAmount.Checked = True
            Else
                txtAdvanceAmount.Text = .AdvanceMinimumAmount
            End If
            chkRepeatIf.Checked = .RepeatIf
            ' Same -1 convention as the advance amount.
            If .RepeatMinimumAmount = -1 Then
                chkRepeatIfNextDuesAmount.Checked = True
            Else
                txtRepeatAmount.Text = .RepeatMinimumAmount
            End If
            chkNoActionIf.Checked = .NoActionIf
            ' Same -1 convention, which here ticks the no-advance next-dues checkbox.
            If .NoActionMinimumAmount = -1 Then
                chkNoAdvanceIfNextDuesAmount.Checked = True
            Else
                txtNoActionAmount.Text = .NoActionMinimumAmount
            End If
            For Each rs As ListItem In cboResaleStatus.Items
                If rs.Value = .ResaleStatusID Then
                    cboResaleStatus.SelectedItem = rs
                    Exit For
                End If
            Next
        End With

        'load the default settings for template choices
        If mDelS.TemplateID > 0 Then
            ' Index 0 is left out of the search and serves as the fallback when the stage has no
            ' template; a TemplateID that matches no item keeps the current selection.
            For i As Integer = 1 To cboTemplates.Items.Count - 1
                If CType(cboTemplates.Items.Item(i), ListItem).Value = mDelS.TemplateID Then
                    cboTemplates.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            cboTemplates.SelectedIndex = 0
        End If

        'now fill the unsaved stuff
        If Not mDelS.DelinquencyOverride Is Nothing AndAlso iNull(mDelS.DelinquencyOverride.TemplateID) > 0 Then
            ' An override template greater than zero replaces the default selection made just
            ' above.
            For i As Integer = 1 To cboTemplates.Items.Count - 1
                If CType(cboTemplates.Items.Item(i), ListItem).Value = mDelS.DelinquencyOverride.TemplateID Then
                    cboTemplates.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

        ' AssessFine and AutoClose are reset to the stage defaults here, so the override block
        ' below starts again from those values.
        chkAssessFees.Checked = mDelS.AssessFine
        chkAutoClose.Checked = mDelS.AutoClose

        ' Each override field is copied only when CheckObjectForNothingAndNull accepts it, so
        ' Nothing, DBNull and -1 leave the default from above in place. Unlike the defaults, an
        ' override amount of -1 is not turned into a ticked next-dues checkbox; it is simply
        ' skipped.
        If Not mDelS.DelinquencyOverride Is Nothing Then
            With mDelS.DelinquencyOverride
                If CheckObjectForNothingAndNull(.AssessFine) = True Then
                    chkAssessFees.Checked = CBool(.AssessFine)
                End If

                If CheckObjectForNothingAndNull(.DoNotAcceptPayment1) = True Then
                    chkDoNotAcceptPayment.Checked = CBool(.DoNotAcceptPayment1)
                End If
                If CheckObjectForNothingAndNull(.DoNotSendViolation) = True Then
                    chkDoNotSendViolation.Checked = CBool(.DoNotSendViolation)
                End If
                ' Same Rentee/Unit/Both split as for the defaults, applied only when the override
                ' has its own mailing type.
                If CheckObjectForNothingAndNull(.MailingType) = True Then
                    For Each ck As CheckedListBoxItem In clbMailingTypes.Items
                        If ck.Value = Enums.DelinquencyMailingTypes.Rentee Then
                            If .MailingType = Enums.DelinquencyMailingTypes.Rentee Or .MailingType = Enums.DelinquencyMailingTypes.Both Then
                                ck.CheckState = System.Windows.Forms.CheckState.Checked
                            Else
                                ck.CheckState = System.Windows.Forms.CheckState.Unchecked
                            End If
                        ElseIf ck.Value = Enums.DelinquencyMailingTypes.Unit Then
                            If .MailingType = Enums.DelinquencyMailingTypes.Unit Or .MailingType = Enums.DelinquencyMailingTypes.Both Then
                                ck.CheckState = System.Windows.Forms.CheckState.Checked
                            Else
                                ck.CheckState = System.Windows.Forms.CheckState.Unchecked
                            End If
                        End If
                    Next
                End If

                If CheckObjectForNothingAndNull(.DoNotAllowWebLogin) = True Then
                    chkNoWebLogin.Checked = CBool(.DoNotAllowWebLogin)
                End If
                If CheckObjectForNothingAndNull(.FollowUpDays) = True Then
                    nudFollowUp.Value = CDec(.FollowUpDays)
                End If
                If CheckObjectForNothingAndNull(.SendLetter) = True Then
                    chkSendLetter.Checked = CBool(.SendLetter)
                End If
                If CheckObjectForNothingAndNull(.OverrideMailMatrix) = True Then
                    chkOverrrideMailMatrix.Checked = CBool(.OverrideMailMatrix)
                End If
                If CheckObjectForNothingAndNull(.SendStatement) = True Then
                    chkSendStatement.Checked = CBool(.SendStatement)
                End If
                If CheckObjectForNothingAndNull(.IncludeCoupon) = True Then
                    chkIncludeCoupon.Checked = CBool(.IncludeCoupon)
                End If
                If CheckObjectForNothingAndNull(.ShowOnReports) = True Then
                    chkShowOnReports.Checked = CBool(.ShowOnReports)
                End If
                If CheckObjectForNothingAndNull(.StatementHold) = True Then
                    chkStatementHold.Checked = CBool(.StatementHold)
                End If
                If CheckObjectForNothingAndNull(.SendLetterOptional) = True Then
                    chkSendLetterOptional.Checked = CBool(.SendLetterOptional)
                End If
                If CheckObjectForNothingAndNull(.SendStatementOptional) = True Then
                    chkSendStatementOptional.Checked = CBool(.SendStatementOptional)
                End If
                If CheckObjectForNothingAndNull(.ManualStage) = True Then
                    chkManualStage.Checked = CBool(.ManualStage)
                End If
                If CheckObjectForNothingAndNull(.StatementNote) = True Then
                    txtStatementNote.Text = CStr(.StatementNote)
                End If
                If CheckObjectForNothingAndNull(.SendToAllUnitAddressess) = True Then
                    chkSendToAllContactAddressess.Checked = CBool(.SendToAllUnitAddressess)
                End If
                If CheckObjectForNothingAndNull(.CollateStatementsAndLetters) = True Then
                    chkCollateStatementsAndLetters.Checked = CBool(.CollateStatementsAndLetters)
                End If
                If CheckObjectForNothingAndNull(.AmountCalculationType) = True Then
                    For Each cbo As ComboObj In cmbCalculationTypes.Items
                        If cbo.ID = .AmountCalculationType Then
                            cmbCalculationTypes.SelectedItem = cbo
                        End If
                    Next
                End If

                If CheckObjectForNothingAndNull(.AdvanceIf) = True Then
                    chkAdvanceIf.Checked = CBool(.AdvanceIf)
                End If
                If CheckObjectForNothingAndNull(.AdvanceMinimumAmount) = True Then
                    txtAdvanceAmount.Text = CStr(.AdvanceMinimumAmount)
                End If

                If CheckObjectForNothingAndNull(.RepeatIf) = True Then
                    chkRepeatIf.Checked = CBool(.RepeatIf)
                End If
                If CheckObjectForNothingAndNull(.RepeatMinimumAmount) = True Then
                    txtRepeatAmount.Text = CStr(.RepeatMinimumAmount)
                End If
                If CheckObjectForNothingAndNull(.NoActionIf) = True Then
                    chkNoActionIf.Checked = CBool(.NoActionIf)
                End If
                If CheckObjectForNothingAndNull(.NoActionMinimumAmount) = True Then
                    txtNoActionAmount.Text = CStr(.NoActionMinimumAmount)
                End If
                If CheckObjectForNothingAndNull(.ResaleStatusID) = True Then
                    For Each rs As ListItem In cboResaleStatus.Items
                        If rs.Value = .ResaleStatusID Then
                            cboResaleStatus.SelectedItem = rs
                            Exit For
                        End If
                    Next
                End If
            End With

            ' Runs when the override has no usable TemplateID. With a stage template, the first
            ' pass copies mDelS.TemplateID into the override, which is then greater than zero, so
            ' later passes look for the matching item; without one, the first item is selected.
            ' This writes to the override object, not only to the form.
            If Not CheckObjectForNothingAndNull(mDelS.DelinquencyOverride.TemplateID) Then
                'load the default settings for template choices
                If mDelS.TemplateID > 0 Then
                    For i As Integer = 1 To cboTemplates.Items.Count - 1
                        If iNull(mDelS.DelinquencyOverride.TemplateID) > 0 Then
                            If CType(cboTemplates.Items.Item(i), ListItem).Value = mDelS.DelinquencyOverride.TemplateID Then
                                cboTemplates.SelectedIndex = i
                                Exit For
                            End If
                        Else
                            mDelS.DelinquencyOverride.TemplateID = mDelS.TemplateID
                        End If
                    Next
                Else
                    cboTemplates.SelectedIndex = 0
                End If
            End If

            ' AutoClose is handled outside the With block but follows the same rule: only a
            ' non-empty override value replaces the default.
            If CheckObjectForNothingAndNull(mDelS.DelinquencyOverride.AutoClose) = True Then
                chkAutoClose.Checked = CBool(mDelS.DelinquencyOverride.AutoClose)
            End If
        End If

        ' The grid is cleared and rebuilt, so calling this method again does not duplicate rows.
        dgFees.Rows.Clear()

        For Each mFee As DelinquencyFee In mDelS.DelinquencyFees
            Dim Include As Boolean = True
            Dim Amt As Decimal = mFee.Amount
            Dim PerAmt As Decimal = mFee.PercentageAmount
            Dim IsPer As Boolean = False
            If mFee.Percentage = True Then
                IsPer = True
            End If
            Dim colored As Boolean = False
            If IgnoreOverride = False Then
                ' Only the first override with the same FeeID is used.
                For Each dFeeOver As DelinquencyFeeOverride In mDelS.DelinquencyFeeOverrides
                    If dFeeOver.FeeID = mFee.FeeID Then
                        ' The amount cell is flagged when the override differs from the fee in
                        ' amount, percentage flag or percentage amount, or when the fee amount
                        ' differs from the override's OriginalAmount. For example, fee amount 25
                        ' with override Amount 25 and OriginalAmount 20 is still flagged.
                        If Amt <> dFeeOver.Amount Or Amt <> dFeeOver.OriginalAmount Or mFee.Percentage <> dFeeOver.Percentage OrElse mFee.PercentageAmount <> dFeeOver.PercentageAmount Then
                            colored = True
                        End If
                        If dFeeOver.Percentage = True Then
                            IsPer = True
                        Else
                            IsPer = False
                        End If
                        ' The displayed values and the Include tick now come from the override;
                        ' mFee itself is not changed.
                        Amt = dFeeOver.Amount
                        PerAmt = dFeeOver.PercentageAmount
                        Include = dFeeOver.Include
                        Exit For
                    End If
                Next
            End If

            Dim mRow As New DataGridViewRow
            Dim Fee As String = ""
            ' Amounts are held as whole percentages, so they are divided by 100 before
            ' FormatPercent: 5 becomes 0.05 and shows as five percent in the current culture's
            ' format.
            If IsPer = True Then
                Fee = FormatPercent(Amt / 100)
            Else
                ' A flat fee that also has a percentage shows both, joined by a pipe. For example,
                ' Amt 25 and PerAmt 10 give something like $25.00|10.00% under US settings;
                ' otherwise only the currency amount is shown.
                If Amt > 0 AndAlso PerAmt > 0 Then
                    Fee = FormatCurrency(Amt) & "|" & FormatPercent(PerAmt / 100)
                Else
                    Fee = FormatCurrency(Amt)
                End If
            End If

            ' Cell values are positional and must match the grid's column order: include tick, fee
            ' type, formatted fee, description.
            mRow.CreateCells(dgFees, Include, mFee.FeeTypeName, Fee, mFee.Description)
            ' Tag keeps the fee object on the row so the row can be traced back to its fee.
            mRow.Tag = mFee
            dgFees.Rows.Add(mRow)
            If colored = True Then
                ' Only the amount cell is highlighted, marking fees whose override differs from
                ' the stored fee.
                mRow.Cells(dgFees.Columns.IndexOf(colAmount)).Style.BackColor = Color.Firebrick
            End If
        Next

    End Sub

    ''' <summary>
    ''' Checks to see if an passed in oject contains a NULL value, an EMPTY (-1) variable or is NOTHING.
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns>Returns FALSE if the object is NOTHING, NULL or EMPTY (-1); TRUE if it CONTAINS SOMETHING or cannot be checked.</returns>
    ''' <remarks></remarks>
    Private Function CheckObjectForNothingAndNull(ByVal obj As Object) As Boolean
        'if it is nothing do not check it.
        Try
            ' iNull is tried first so that a -1 value counts as empty. If it throws for a value it
            ' cannot convert, the Catch treats the value as set.
            If iNull(obj) = -1 Then Return False
            ' Reached only when iNull gave something other than -1, so Nothing and DBNull are
            ' rejected here.
            If obj Is Nothing OrElse obj Is DBNull.Value Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

#End Region


#Region " Datagrid Events "

    ''' <summary>
    ''' One handler serves many controls: any change enables Save, and only the letter, statement
    ''' and fee-assessment boxes also change which other controls are usable. It does not check
    ''' where a change came from, so a value set in code that raises one of these events is handled
    ''' the same way as a user edit.
    ''' </summary>
    Private Sub chkAssessFees_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
        chkAssessFees.CheckedChanged, chkSendLetter.CheckedChanged, _
        chkIncludeCoupon.CheckedChanged, chkSendStatement.CheckedChanged, cboTemplates.SelectedIndexChanged, chkSendStatementOptional.CheckedChanged, chkSendLetterOptional.CheckedChanged, chkStatementHold.CheckedChanged, txtStatementNote.TextChanged, chkSendToAllContactAddressess.CheckedChanged, chkCollateStatementsAndLetters.CheckedChanged

        btnSave.Enabled = True

        If sender Is chkSendLetter Then
            cboTemplates.Enabled = chkSendLetter.Checked
            If chkSendLetter.Checked = True Then
                chkSendLetterOptional.Enabled = True
                chkSendToAllContactAddressess.Enabled = True
                clbMailingTypes.Enabled = True
            Else
                ' Turning the letter off also clears its dependent options, so they cannot stay
                ' ticked while disabled.
                chkSendLetterOptional.Enabled = False
                chkSendLetterOptional.Checked = False
                chkSendToAllContactAddressess.Enabled = False
                chkSendToAllContactAddressess.Checked = False
                clbMailingTypes.Enabled = False
            End If
        End If
        If sender Is chkSendStatement Then
            chkIncludeCoupon.Enabled = chkSendStatement.Checked
            If chkSendStatement.Checked = True Then
                chkSendStatementOptional.Enabled = True
            Else
                ' Turning statements off clears the optional-statement tick for the same reason.
                chkSendStatementOptional.Enabled = False
                chkSendStatementOptional.Checked = False
            End If
            ' Collation depends on the statement setting, so its enabled state is refreshed
            ' whenever that box changes.
            UpdateCollateEnabled()
        End If
        If sender Is chkAssessFees Then
            ' The fee grid is usable only while fees are assessed.
            dgFees.Enabled = chkAssessFees.Checked
        End If
    End Sub


    Private Sub dgFees_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgFees.CellClick
        ' Column 0 holds the Include tick placed first by CreateCells in LoadStageDetails; clicks
        ' on other columns do not enable Save.
        If e.ColumnIndex = 0 Then
            btnSave.Enabled = True
        End If
    End Sub

#End Region

End Class
