' Fills the delinquency stage form's controls from the stage object held in mDS. LoadDelStage
' first rebuilds the resale status list from the database, so the stage's resale status can then
' be matched against it. It then copies the stage's flags, texts, threshold amounts, mailing type,
' template and fees into the matching controls. The shared bIsLoading flag stays True while the
' controls are being set. Each fee grid row keeps its DelinquencyFee object in the row's Tag.
Imports Com.Caliber.Common2
Imports CommonObjects
Imports SharedObjects
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmDelinquencyStage
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Vars"
#End Region

#Region "Controls"
#End Region

#Region "Functions"
    Private Sub LoadDelStage()
        LoadResaleStatuses()

        ' When mDS is Nothing the controls keep their current values, but the resale status list
        ' is still rebuilt and bIsLoading is still cleared.
        If mDS Is Nothing Then

        Else
            bIsLoading = True

            With mDS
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
                txtStageName.Text = .StageName
                txtStageCode.Text = .StageCode
                chkSendLetterOptional.Checked = .SendLetterOptional
                chkSendStatementOptional.Checked = .SendStatementOptional
                chkManualStage.Checked = .ManualStage
                txtStatementNote.Text = .StatementNote
                chkSendToAllContactAddressess.Checked = .SendToAllUnitAddressess
                chkCollateStatementsAndLetters.Checked = .CollateStatementsAndLetters
                chkDoNotSendViolation.Checked = .DoNotSendViolation


                ' There is no Exit For here, so if several items share the ID the last one is
                ' selected; if none matches, the current selection stays.
                For Each itm As ComboObj In cmbCalculationTypes.Items
                    If itm.ID = .AmountCalculationType Then
                        cmbCalculationTypes.SelectedItem = itm
                    End If
                Next

                chkAdvanceIf.Checked = .AdvanceIf
                ' A value of -1 means "next dues amount": the check box is ticked and the text box
                ' is left as it was. For example, 50 shows "50", while -1 ticks
                ' chkAdvanceIfNextDuesAmount.
                If .AdvanceMinimumAmount = -1 Then
                    chkAdvanceIfNextDuesAmount.Checked = True
                Else
                    txtAdvanceAmount.Text = .AdvanceMinimumAmount
                End If

                chkRepeatIf.Checked = .RepeatIf
                If .RepeatMinimumAmount = -1 Then
                    chkRepeatIfNextDuesAmount.Checked = True
                Else
                    txtRepeatAmount.Text = .RepeatMinimumAmount
                End If

                chkNoActionIf.Checked = .NoActionIf
                If .NoActionMinimumAmount = -1 Then
                    chkNoAdvanceIfNextDuesAmount.Checked = True
                Else
                    txtNoActionAmount.Text = .NoActionMinimumAmount
                End If

                ' Both ticks both the Renter and the Owner items, while Renter or Owner ticks only
                ' its own item. Items with any other value are left untouched.
                For Each itm As CheckedListBoxItem In clbMailingTypes.Items
                    If itm.Value = DelinquencyMailingTypes.Renter Then
                        If .MailingType = DelinquencyMailingTypes.Renter Or .MailingType = DelinquencyMailingTypes.Both Then
                            itm.CheckState = CheckState.Checked
                        Else
                            itm.CheckState = CheckState.Unchecked
                        End If
                    ElseIf itm.Value = DelinquencyMailingTypes.Owner Then
                        If .MailingType = DelinquencyMailingTypes.Owner Or .MailingType = DelinquencyMailingTypes.Both Then
                            itm.CheckState = CheckState.Checked
                        Else
                            itm.CheckState = CheckState.Unchecked
                        End If
                    End If
                Next

                ' This depends on LoadResaleStatuses having filled the list at the top of this
                ' method; the first item with a matching value is selected.
                For Each itm As ListItem In cboResaleStatus.Items
                    If itm.Value = .ResaleStatusID Then
                        cboResaleStatus.SelectedItem = itm
                        Exit For
                    End If
                Next

            End With

            ' The search starts at index 1 because index 0 is the entry selected for a TemplateID
            ' of zero or less. If no item matches, the selection is unchanged.
            If mDS.TemplateID > 0 Then
                For i As Integer = 1 To cboTemplates.Items.Count - 1
                    If DirectCast(cboTemplates.Items(i), ListItem).Value = mDS.TemplateID Then
                        cboTemplates.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                cboTemplates.SelectedIndex = 0
            End If

            chkAssessFees.Checked = mDS.AssessFine
            chkAutoClose.Checked = mDS.AutoClose

            ' Clearing the grid first stops a reload from adding the fee rows a second time.
            dgFees.Rows.Clear()

            For Each fee As DelinquencyFee In mDS.DelinquencyFees

                Dim rowsingle As New DataGridViewRow()
                ' LoadFeeInDG supplies the cell values. The Tag keeps the fee object so each row
                ' can be mapped back to it.
                rowsingle.CreateCells(dgFees, LoadFeeInDG(fee))
                rowsingle.Tag = fee
                dgFees.Rows.Add(rowsingle)

            Next

        End If
        ' This is reached on both branches, so the flag always ends False.
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with every row of ResaleStatuses in DisplayOrder. If the query
    ''' fails, the list stays empty and ErrorString is not used.
    ''' </summary>
    Private Sub LoadResaleStatuses()
        Dim ExDS As New DataSet
        Dim ErrorString As String = ""
        Dim SQL As String = ""

        cboResaleStatus.Items.Clear()

        SQL = "SELECT * FROM ResaleStatuses ORDER BY DisplayOrder"

        If Globals.DT.SelectFill(SQL, "RS", ExDS, ErrorString) Then
            For Each row As DataRow In ExDS.Tables("RS").Rows
                ' The display text comes from the ResaleStatus column and the value from rsID.
                cboResaleStatus.Items.Add(New ListItem(sNull(row("ResaleStatus"), , True), iNull(row("rsID"), , True)))
            Next
        End If

        ' The first status is the default whenever any rows exist; LoadDelStage overrides it when
        ' the stage's ResaleStatusID matches an item.
        If cboResaleStatus.Items.Count > 0 Then
            cboResaleStatus.SelectedIndex = 0
        End If
    End Sub
#End Region

End Class
