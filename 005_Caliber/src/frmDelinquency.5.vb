' Advances one delinquency to the stage picked in the next-action combo. It can then print or
' email an account statement and send the stage letter, recording each step as a delinquency
' action. AdvanceStage confirms with the user and copies the chosen stage into a new object that
' the manual-options dialog works on. It then finds the AR account and the fee cost centre through
' stored procedures, passes them to DelinquencyProcessing.AdvanceDelinquencyStage, and saves the
' delinquency before producing any output. It relies on form state held elsewhere in the partial
' class: the combo, bIsPastDue, bLastNotificationExists, mCurDelinquency, curClient and _logger.
Imports System.IO
Imports AlmeVo.My.Resources
Imports APVBCheckPrinting
Imports Common_Objects
Imports CaliberData
Imports CaliberPrinting
Imports AlmeVo.Enums
Imports ControlsLib
Imports DevExpress.Export
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports Serilog

Partial Public Class frmDelinquency : Inherits XtraForm

    ' Added for holding for just the current client

    Private Function AdvanceStage(ActionDate As Date, ByRef erMsg As String) As Boolean
        ' Returns True when the work finishes. It also returns True with nothing done when no item
        ' is selected, when the item's Tag is not a stage, or when the user backs out at the
        ' not-past-due prompt or the manual-options dialog. Returns False when a load, save or
        ' print step fails. It also returns False when the user declines the same-stage prompt,
        ' and then erMsg is cleared so the caller can tell a refusal from an error.
        Try
            Dim ProcSQL As String = ""
            ' ds stays Nothing here and is only handed to PrintIndividualStatement as an argument.
            Dim ds As DataSet = Nothing
            If Not IsNothing(cboNextActions.SelectedItem) Then
                If TypeOf cboNextActions.SelectedItem.tag Is Common_Objects.DelinquencyStage Then
                    ' The prompt appears only when the next action is not past due and a previous
                    ' notification exists. Answering No returns True, so nothing changes and no
                    ' error is reported.
                    If Not bIsPastDue And bLastNotificationExists Then
                        Dim result As MsgBoxResult = MsgBox("This next action is not past due.  Do you want to take this action anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Not Past Due")
                        If result = vbNo Then Return True
                    End If
                    ' A new action for this delinquency goes to AdvanceDelinquencyStage. It is
                    ' later given the collate flag and passed to PrintThisDelinquency for the
                    ' letter.
                    Dim lLastAction As New DelinquencyAction(mCurDelinquency.DelinquencyID)
                    Dim lNextStage As DelinquencyStage = CType(cboNextActions.SelectedItem.Tag, DelinquencyStage)
                    ' make sure delinquencies in this stage are already in this stage.
                    Dim inStage As Boolean = False
                    ' Only the first Stage_Change or Manual_stage entry is compared, because Exit
                    ' For runs after it whatever the answer. New actions are inserted at index 0
                    ' further down, so that entry is the newest stage change. Example: with stage
                    ' actions for stage 3 then stage 2 and stage 2 chosen, no prompt appears.
                    For Each action As Common_Objects.DelinquencyAction In mCurDelinquency.Actions
                        If action.ActionType = DelinquencyActions.Stage_Change Or
                        action.ActionType = DelinquencyActions.Manual_stage Then
                            If action.StageID = lNextStage.StageID Then
                                Dim result As MsgBoxResult = MsgBox("The current delinquency process is already in this stage, do you wish to continue anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Continue?")
                                If result = vbNo Then
                                    erMsg = ""
                                    Return False
                                End If
                            End If
                            Exit For
                        End If
                    Next

                    ' Copying field by field gives the dialog below its own stage object to edit,
                    ' rather than the one stored in the combo item's Tag.
                    Dim lCurDeliqStage = New DelinquencyStage()
                    ' the next stage we be copying to all of selected processes
                    With lCurDeliqStage
                        .AssessFine = lNextStage.AssessFine
                        .DaysLate = lNextStage.DaysLate
                        .DelinquencyFeeOverrides = lNextStage.DelinquencyFeeOverrides
                        .DelinquencyFees = lNextStage.DelinquencyFees
                        .DelinquencyOverride = lNextStage.DelinquencyOverride
                        .DisplayOrder = lNextStage.DisplayOrder
                        .DoNotAcceptPayment = lNextStage.DoNotAcceptPayment
                        .DoNotAllowWebLogin = lNextStage.DoNotAllowWebLogin
                        .FollowUpDays = lNextStage.FollowUpDays
                        .IncludeCoupon = lNextStage.IncludeCoupon
                        .ProcessID = lNextStage.ProcessID
                        .SendLetter = lNextStage.SendLetter
                        .OverrideMailMatrix = lNextStage.OverrideMailMatrix
                        .SendStatement = lNextStage.SendStatement
                        .StatementNote = lNextStage.StatementNote
                        .StatementHold = lNextStage.StatementHold
                        .ShowOnReports = lNextStage.ShowOnReports
                        .StageCode = lNextStage.StageCode
                        .StageID = lNextStage.StageID
                        .StageName = lNextStage.StageName
                        .TemplateID = lNextStage.TemplateID
                        .TemplateName = lNextStage.TemplateName
                        .ManualStage = lNextStage.ManualStage
                        .SendToAllUnitAddressess = lNextStage.SendToAllUnitAddressess
                        .CollateStatementsAndLetters = lNextStage.CollateStatementsAndLetters
                    End With
                    ' force manual processing.
                    Dim mdlgManual As New frmManualDelinquencyOptions(lCurDeliqStage, False, mCurDelinquency.ClientID)
                    ' On OK the dialog's returned stage replaces the copy, so any edits made there
                    ' drive every later step. On Cancel the dialog is disposed and True is
                    ' returned without advancing.
                    If mdlgManual.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        lCurDeliqStage = mdlgManual.ManualDelinqStage
                        mdlgManual.Dispose()
                    Else
                        mdlgManual.Dispose()
                        ' Want to hit this return to pass user selection
                        Return True
                    End If

                    ' progress all delinquencies to this action 
                    Dim dtAsOf As Date = ActionDate
                    ' A separate as-of date is asked for only when the stage assesses a fine and
                    ' has at least one fee. Cancelling that dialog keeps ActionDate. dtAsOf goes
                    ' only to AdvanceDelinquencyStage; the delinquency's AsOfDate below still
                    ' takes ActionDate.
                    If lCurDeliqStage.AssessFine And lCurDeliqStage.DelinquencyFees.Count > 0 Then
                        Dim dlgDate As New SharedObjects.frmSelectDate
                        If dlgDate.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            dtAsOf = dlgDate.SelectedDate
                        End If
                        dlgDate.Dispose()
                    End If
                    Dim lDelinquencyProcessing As New DelinquencyProcessing(SharedObjects.Globals.gUsr)
                    Dim iAcct As Integer = 0
                    Dim iCC As Integer = 0
                    Dim bCostCenterChanged As Boolean = False
                    ' Takes the lowest TAcctID among this delinquency's AR transactions. That
                    ' account is used both for advancing the stage and for statement printing. If
                    ' the query fails, the method returns False.
                    Dim bStatusGood As Boolean = Globals.DT.SelectScalarInteger("SELECT TOP 1 TAcctID FROM ARTransactions WHERE DelinquencyID = " & xNullFunctions.iNull(mCurDelinquency.DelinquencyID, 1, True) & " ORDER BY TAcctID", iAcct, erMsg)
                    If Not bStatusGood Then Return False
                    ProcSQL = "EXEC [GetDelinquencyItemCharges]  " & xNullFunctions.iNull(mCurDelinquency.DelinquencyID, 1, True)

                    Dim dsCharges As New DataSet
                    ' A failed charge load only shows a message. Processing continues with iCC at
                    ' 0 and bCostCenterChanged False.
                    If Not Globals.DT.SelectFill(ProcSQL, "IC", dsCharges, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        ' iCC ends as the last row's cost centre. The flag is set only when a
                        ' value differs from an earlier nonzero one. Rows 5 then 7 leave iCC at 7
                        ' with the flag set. Rows 0 then 5 leave iCC at 5 with the flag still
                        ' False. No rows leave iCC at 0.
                        For Each row As DataRow In dsCharges.Tables("IC").Rows
                            If xNullFunctions.iNull(row.Item("CostCenterID"), , True) <> iCC Then
                                If iCC > 0 Then
                                    bCostCenterChanged = True
                                End If
                                iCC = CInt(xNullFunctions.iNull(row.Item("CostCenterID"), , True))
                            End If
                        Next
                    End If

                    ' The override result is filled as table CDP into the same DataSet that
                    ' already holds IC. A failure here returns False.
                    ProcSQL = "EXEC LoadClientProcessOverride " & xNullFunctions.iNull(mCurDelinquency.ClientID, 1, True) & ", " & xNullFunctions.iNull(mCurDelinquency.ProcessID, 1, True)

                    ' If several override rows come back, the last row's settings win.
                    If Not Globals.DT.SelectFill(ProcSQL, "CDP", dsCharges, erMsg) Then Return False
                    Dim FeeCostCenterOption As DelinquencyFeeCostCenterOption = DelinquencyFeeCostCenterOption.None
                    Dim iFeeCostCenterID As Integer = 0
                    For Each row As DataRow In dsCharges.Tables("CDP").Rows
                        ' The integer converts implicitly to the enum. With no rows, the option
                        ' stays None and the fee centre stays 0, so iCC is left as the charges
                        ' produced it.
                        FeeCostCenterOption = CInt(xNullFunctions.iNull(row.Item("FeeCostCenterOption"), , True))
                        iFeeCostCenterID = CInt(xNullFunctions.iNull(row.Item("FeeCostCenterID"), , True))
                    Next
                    ' The fee cost centre is picked here. With Same_Cost_Center_As_Transaction,
                    ' iCC keeps the charges' cost centre.
                    ' Otherwise it replaces the charges' cost centre only when the charges span
                    ' more than one cost centre and a fee cost centre is set. For example, charges
                    ' in 5 and 7 with fee centre 9 give 9, and charges all in 5 give 5.
                    If FeeCostCenterOption = DelinquencyFeeCostCenterOption.Same_Cost_Center_As_Transaction Then
                        ' Keep the transaction's cost centre in iCC.
                    Else
                        If bCostCenterChanged And iFeeCostCenterID > 0 Then
                            iCC = iFeeCostCenterID
                        End If
                    End If

                    ' AdvanceDelinquencyStage takes a list of delinquency IDs; here the list holds
                    ' only the current one.
                    Dim delIds As New ArrayList
                    delIds.Add(mCurDelinquency.DelinquencyID)

                    If Not lDelinquencyProcessing.AdvanceDelinquencyStage(mCurDelinquency, delIds, lCurDeliqStage,
                                                lLastAction, dtAsOf, ActionDate, iAcct, iCC, erMsg) Then Return False

                    ' The stage change is saved before any statement or letter is produced. A
                    ' later print or save failure therefore returns False with the advance already
                    ' stored. IsManualProcessOnly is only ever set to True here, never cleared.
                    mCurDelinquency.CurrentStageID = lCurDeliqStage.StageID
                    If lCurDeliqStage.ManualStage Then
                        mCurDelinquency.IsManualProcessOnly = True
                    End If

                    mCurDelinquency.AsOfDate = ActionDate
                    If Not mCurDelinquency.Save(erMsg) Then Return False

                    Dim dictPdoc As Dictionary(Of Integer, String) = Nothing

                    ' dictPdoc exists only when the stage sends statements and letters and also
                    ' collates them. Its presence is passed as the last flag to
                    ' PrintIndividualStatement, and the dictionary goes to PrintThisDelinquency.
                    ' Statement output is then gathered per contact instead of being opened file
                    ' by file.
                    If lCurDeliqStage.SendStatement AndAlso lCurDeliqStage.SendLetter AndAlso
                        lCurDeliqStage.CollateStatementsAndLetters Then
                        dictPdoc = New Dictionary(Of Integer, String)
                    End If

                    If lCurDeliqStage.SendStatement Then
                        Dim bStatementsPrinted As Boolean = False
                        ' pdocID, objectNums and modelName are passed into the print call.
                        ' Afterwards modelName is used as the path of the finished PDF.
                        Dim pdocID As Integer = 1
                        Dim objectNums As New ArrayList
                        Dim statements = New Statements()
                        Dim modelName As String = ""
                        ' Cancelling the statement-dates dialog skips statements altogether, but
                        ' the letter step below still runs.
                        Dim dlg As New SharedObjects.frmSelStatementDates(mCurDelinquency.DelinquencyDate, False, False)
                        Dim bIncCoupon As Boolean
                        Dim strCoupNote As String
                        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Dim begDate As Date = dlg.StatementBeginDate
                            Dim endDate As Date = dlg.StatementEndDate
                            Dim duedate As Date = CDate(dlg.StatementDueDate)
                            bIncCoupon = lCurDeliqStage.IncludeCoupon
                            strCoupNote = dlg.CouponNote
                            dlg.Dispose()

                            Dim couponSettings As New DataSet
                            ' Late-fee settings are loaded for curClient, the form's current
                            ' client. If several rows return, the last row's values are kept.
                            If Not Globals.DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(curClient.ClientID, 1, True), "CCS", couponSettings, erMsg) Then
                                Return False
                            End If
                            Dim lateFee As Decimal = 0
                            Dim lateFeePercentage As Decimal = 0
                            Dim lateDays As Integer = 0
                            For Each row As DataRow In couponSettings.Tables("CCS").Rows
                                lateFee = xNullFunctions.decNull(row.Item("StatementLateFee"), 0, True)
                                lateFeePercentage = xNullFunctions.decNull(row.Item("StatementLateFeePercentage"), 0, True)
                                lateDays = xNullFunctions.iNull(row.Item("StatementLateDays"), , True)
                            Next

                            'Get the client default coupon setting data
                            If lateDays = 0 Then
                                lateFee = Globals.gMgmtCO.DefaultStatementFixedLateFee
                                lateDays = Globals.gMgmtCO.DefaultStatementLateDay
                                lateFeePercentage = Globals.gMgmtCO.DefaultStatementPercentageLateFee
                            End If

                            Dim statementDelIDs As New ArrayList
                            statementDelIDs.Add(mCurDelinquency.DelinquencyID)
                            Dim accts As New ArrayList
                            accts.Add(iAcct)
                            Dim bStatementPrinted As Boolean = False
                            Dim bEmailed As Boolean = False
                            Dim statementDs As New DataSet
                            ProcSQL = "EXEC GetStatementDetails " & xNullFunctions.iNull(mCurDelinquency.UnitAccountID, 1, True)
                            If Not Globals.DT.SelectFill(ProcSQL, "Data", statementDs, erMsg) Then
                                Return False
                            End If
                            ' Only rows whose TAcctID matches the delinquency's TacctID are
                            ' processed. Each matching row is sent separately, and its ContactID
                            ' keys dictPdoc.
                            Dim drr() As DataRow = statementDs.Tables("Data").Select("TAcctID = " & xNullFunctions.iNull(mCurDelinquency.TacctID, 1, True))
                            For Each dr1 As DataRow In drr
                                Dim sError As String = ""
                                ' code added to email statement to alt-mail address OverrideMailMatrix
                                If lCurDeliqStage.OverrideMailMatrix Then
                                    dr1.Item("DelMailStatement") = True
                                    dr1.Item("DelEmail") = False
                                End If

                                Dim MailStatement As Boolean = xNullFunctions.bNull(dr1.Item("DelMailStatement"), , True)
                                Dim emailStatement As Boolean = xNullFunctions.bNull(dr1.Item("DelEmail"), , True)
                                Dim EmailAsMail As Boolean = True
                                ' The Del flags are copied into the MailStatement and Email
                                ' columns that the condition below reads. When OverrideMailMatrix
                                ' is set, the row is printed regardless of those flags.
                                dr1.Item("MailStatement") = dr1.Item("DelMailStatement")
                                dr1.Item("Email") = dr1.Item("DelEmail")
                                If xNullFunctions.bNull(dr1.Item("MailStatement"), , True) Or
                                xNullFunctions.bNull(dr1.Item("Email"), , True) Or lCurDeliqStage.OverrideMailMatrix Then
                                    Dim sRAddress As String = ""
                                    Dim sUAddress As String = ""
                                    ' Builds the r_ address in this order: a care-of line only
                                    ' when present; Address1, with " # " and the unit when a unit
                                    ' number exists; Address2 on its own line only when present;
                                    ' then city, a comma only if the city is non-empty, state, a
                                    ' space and zip.
                                    sRAddress = IIf(xNullFunctions.sNull(dr1.Item("r_InCareOf"), , True) = "", "", xNullFunctions.sNull(dr1.Item("r_InCareOf"), , True) & vbNewLine) &
                                        xNullFunctions.sNull(dr1.Item("r_Address1"), , True) & IIf(xNullFunctions.sNull(dr1.Item("r_UnitNumber"), , True) = "", "", " # " &
                                        xNullFunctions.sNull(dr1.Item("r_UnitNumber"), , True)) & vbNewLine & IIf(xNullFunctions.sNull(dr1.Item("r_Address2"), , True) = "", "", xNullFunctions.sNull(dr1.Item("r_Address2"), , True) & vbNewLine) &
                                        xNullFunctions.sNull(dr1.Item("r_City"), , True) & IIf(xNullFunctions.sNull(dr1.Item("r_City"), , True) = "", "", ", ") &
                                        xNullFunctions.sNull(dr1.Item("r_State"), , True) & " " &
                                        xNullFunctions.sNull(dr1.Item("r_ZipCode"), , True)

                                    ' The u_ address follows the same pattern as the r_ address,
                                    ' without a care-of line.
                                    sUAddress = xNullFunctions.sNull(dr1.Item("u_Address1"), , True) & IIf(xNullFunctions.sNull(dr1.Item("u_UnitNumber"), , True) = "", "", " # " & xNullFunctions.sNull(dr1.Item("u_UnitNumber"), , True)) & vbNewLine &
                                        IIf(xNullFunctions.sNull(dr1.Item("u_Address2"), , True) = "", "", xNullFunctions.sNull(dr1.Item("u_Address2"), , True) & vbNewLine) &
                                        xNullFunctions.sNull(dr1.Item("u_City"), , True) & IIf(xNullFunctions.sNull(dr1.Item("u_City"), , True) = "", "", ", ") &
                                        xNullFunctions.sNull(dr1.Item("u_State"), , True) & " " &
                                        xNullFunctions.sNull(dr1.Item("u_ZipCode"), , True)

                                    ' On success, bStatementPrinted, bEmailed, modelName and
                                    ' sError are read to decide which actions to record and which
                                    ' file to open. EmailAsMail is always True in this call.
                                    If statements.PrintIndividualStatement(curClient.Code, begDate, endDate, duedate,
                                            0, curClient.ClientID, mCurDelinquency.UnitAccountID, 0, bIncCoupon,
                                            pdocID, lateFee, lateFeePercentage, statementDelIDs,
                                            ObjectTypes.DelinquncyPdf, modelName, objectNums, True, False, accts,
                                            bStatementPrinted, bEmailed, False,
                                            xNullFunctions.iNull(dr1.Item("ContactID"), , True),
                                            lCurDeliqStage.StatementNote, True, erMsg, lCurDeliqStage.OverrideMailMatrix, False, 0, 0, False,
                                            MailStatement, emailStatement, strCoupNote, sRAddress, sUAddress, EmailAsMail, True, ds,
                                            False, (Not dictPdoc Is Nothing), sError) Then
                                        ' Each recorded action is inserted at the front of Actions
                                        ' and saved at once. A save failure returns False, and the
                                        ' earlier saves are not undone here.
                                        If bStatementPrinted Then
                                            '' track that statement was printed.
                                            Dim lDeliqActionStmt As New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID)
                                            lDeliqActionStmt.Action = "Printed 'Account Statement'."
                                            lDeliqActionStmt.ActionDate = ActionDate
                                            lDeliqActionStmt.ActionType = DelinquencyActions.Statement
                                            lDeliqActionStmt.SendLetter = lCurDeliqStage.SendLetter
                                            lDeliqActionStmt.SendToAllUnitAddressess1 = lCurDeliqStage.SendToAllUnitAddressess
                                            lDeliqActionStmt.CollateStatementsAndLetters1 = lCurDeliqStage.CollateStatementsAndLetters
                                            lDeliqActionStmt.MailingType = lCurDeliqStage.MailingType
                                            lDeliqActionStmt.OverrideMailMatrix = lCurDeliqStage.OverrideMailMatrix
                                            lDeliqActionStmt.SendStatement = lCurDeliqStage.SendStatement
                                            lDeliqActionStmt.IncludeCoupon = lCurDeliqStage.IncludeCoupon
                                            lDeliqActionStmt.StatementBeginDate = begDate
                                            lDeliqActionStmt.StatementDueDate = duedate
                                            lDeliqActionStmt.StatementRunDate = endDate
                                            lDeliqActionStmt.StageID = lCurDeliqStage.StageID
                                            lDeliqActionStmt.TemplateID = lCurDeliqStage.TemplateID
                                            lDeliqActionStmt.TemplateName = lCurDeliqStage.TemplateName
                                            mCurDelinquency.Actions.Insert(0, lDeliqActionStmt)
                                            If Not lDeliqActionStmt.Save(erMsg, Globals.DT) Then Return False
                                        End If

                                        ' The emailed action is also recorded when sError holds
                                        ' text, even if bEmailed is False.
                                        If bEmailed OrElse Not sError = "" Then
                                            '' track that statement emailed.
                                            Dim lDeliqActionStmt As New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID)
                                            lDeliqActionStmt.Action = "Emailed 'Account Statement'."
                                            lDeliqActionStmt.ActionDate = ActionDate
                                            lDeliqActionStmt.ActionType = DelinquencyActions.Statement_email
                                            lDeliqActionStmt.SendLetter = lCurDeliqStage.SendLetter
                                            lDeliqActionStmt.SendToAllUnitAddressess1 = lCurDeliqStage.SendToAllUnitAddressess
                                            lDeliqActionStmt.CollateStatementsAndLetters1 = lCurDeliqStage.CollateStatementsAndLetters
                                            lDeliqActionStmt.OverrideMailMatrix = lCurDeliqStage.OverrideMailMatrix
                                            lDeliqActionStmt.SendStatement = lCurDeliqStage.SendStatement
                                            lDeliqActionStmt.IncludeCoupon = lCurDeliqStage.IncludeCoupon
                                            lDeliqActionStmt.StatementBeginDate = begDate
                                            lDeliqActionStmt.StatementDueDate = duedate
                                            lDeliqActionStmt.StatementRunDate = endDate
                                            lDeliqActionStmt.StageID = lCurDeliqStage.StageID
                                            lDeliqActionStmt.TemplateID = lCurDeliqStage.TemplateID
                                            lDeliqActionStmt.TemplateName = lCurDeliqStage.TemplateName
                                            mCurDelinquency.Actions.Insert(0, lDeliqActionStmt)
                                            If Not lDeliqActionStmt.Save(erMsg, Globals.DT) Then Return False
                                        End If
                                        If bStatementPrinted Then
                                            ' open file with external program
                                            If statements.FinalizePDFDocPdfCopy() Then
                                                If Not dictPdoc Is Nothing Then
                                                    dictPdoc(xNullFunctions.iNull(dr1.Item("ContactID"), , True)) = modelName
                                                Else
                                                    System.Diagnostics.Process.Start(modelName)
                                                End If
                                            End If
                                        End If
                                        ' For the same contact, error text replaces any stored
                                        ' path.
                                        If Not dictPdoc Is Nothing AndAlso sError <> "" Then
                                            dictPdoc(xNullFunctions.iNull(dr1.Item("ContactID"), , True)) = sError
                                        End If
                                    Else
                                        ' A failed print shows erMsg and the loop moves on to the
                                        ' next row without returning.
                                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    End If
                                End If
                            Next
                        Else
                            dlg.Dispose()
                        End If
                    End If
                    ' mail based on stage
                    If lCurDeliqStage.SendLetter Then
                        Dim ndoc As Integer = 0
                        lLastAction.CollateStatementsAndLetters1 = lCurDeliqStage.CollateStatementsAndLetters
                        ' PrintThisDelinquency receives dictPdoc, which is Nothing unless
                        ' collating, and fills ndoc. ndoc is stored as the letter action's PDocID.
                        ' If the letter fails, the method returns False after the stage change has
                        ' already been saved.
                        If PrintThisDelinquency(lLastAction, ActionDate, False, False, False, ndoc, dictPdoc) Then
                            Dim lDeliqActionLtr As New Common_Objects.DelinquencyAction(mCurDelinquency.DelinquencyID)
                            lDeliqActionLtr.Action = "Sent '" & lCurDeliqStage.TemplateName & "' letter."
                            lDeliqActionLtr.ActionDate = ActionDate
                            lDeliqActionLtr.ActionType = DelinquencyActions.Letter
                            lDeliqActionLtr.SendLetter = lCurDeliqStage.SendLetter
                            lDeliqActionLtr.SendToAllUnitAddressess1 = lCurDeliqStage.SendToAllUnitAddressess
                            lDeliqActionLtr.CollateStatementsAndLetters1 = lCurDeliqStage.CollateStatementsAndLetters
                            lDeliqActionLtr.MailingType = lCurDeliqStage.MailingType
                            lDeliqActionLtr.OverrideMailMatrix = lCurDeliqStage.OverrideMailMatrix
                            lDeliqActionLtr.SendStatement = lCurDeliqStage.SendStatement
                            lDeliqActionLtr.IncludeCoupon = lCurDeliqStage.IncludeCoupon
                            lDeliqActionLtr.StageID = lCurDeliqStage.StageID
                            lDeliqActionLtr.TemplateID = lCurDeliqStage.TemplateID
                            lDeliqActionLtr.TemplateName = lCurDeliqStage.TemplateName
                            lDeliqActionLtr.PDocID = ndoc
                            mCurDelinquency.Actions.Insert(0, lDeliqActionLtr)
                            If Not lDeliqActionLtr.Save(erMsg, Globals.DT) Then Return False
                        Else
                            Return False
                        End If
                    End If
                End If
            End If
            ' Also reached when nothing is selected or the selected Tag is not a stage, so those
            ' cases count as success.
            Return True
        Catch ex As Exception
            ' The exception message is prefixed and logged through Serilog with a MethodName
            ' context property.
            erMsg = "Failed to advance delinquency to next stage: " & ex.Message
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, erMsg)
            Return False
        End Try
    End Function

End Class
