' Advances a group of delinquencies to the stage picked in cboNextActions. It works through the
' form's primary delinquency and pushes the manual-process flags to every delinquency in
' mARDelinquencies. Control runs through several steps in order: user confirmations, the manual
' stage options dialog, the fee date, cost center resolution from queries, the stage advance
' itself, saving each delinquency, and then optional statement and letter output. Each printed or
' emailed output becomes a DelinquencyAction, inserted at the front of the primary's Actions and
' saved through DT. When statements and letters are collated, one dictionary keyed by ContactID
' gathers the file paths and is handed on to PrintThisDelinquency.
#Region " Imports "

Imports System.Data.SqlClient
Imports APClasses.APClasses
Imports AutoUpdaterDotNET
Imports CaliberData
Imports Common_Objects
Imports ControlsLib.Layout.dlg
Imports AlmeVo
Imports AlmeVo.Enums
Imports Notes
Imports SharedObjects
Imports ToolTips
Imports Utility

#End Region

Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Member Variables "

#End Region

#Region " Methods "

#Region "Logic"

#Region " GroupDelinquency Helpers "

    ''' <summary>
    ''' Returns True both on success and when the user backs out at the past-due prompt or the
    ''' options dialog, so in those cases nothing is changed. It also returns True with no work done
    ''' when no action is selected or the selected tag is not a DelinquencyStage. It returns False
    ''' with erMsg on failure, and False with an empty erMsg when the user declines the same-stage
    ''' warning.
    ''' </summary>
    Private Function AdvanceStageForMultiple(ByVal ActionDate As Date, ByVal arDelinquencyIDS As ArrayList, ByRef erMsg As String) As Boolean

        ' Every exception below, including a CDate failure on unparseable follow-up date text,
        ' ends up in the Catch and becomes a False result.
        Try
            Dim StoredProc As String = ""

            ' The ds variable is only passed through to PrintIndividualStatement.
            Dim ds As DataSet = Nothing

            If cboNextActions.SelectedItem IsNot Nothing Then
                If TypeOf (cboNextActions.SelectedItem.tag) Is DelinquencyStage Then
                    ' If the follow-up date is after today, the user is asked first; answering No
                    ' returns True, which callers see as success with nothing done.
                    If CDate(dpNextFollowUpDate.text) > Date.Today Then

                        If MsgBox("This next action is not past due.  Do you want to take this action anyway?",
                            MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Not Past Due") = MsgBoxResult.No Then _
                            Return True

                    End If

                    ' This action carries the grouped IDs and is handed to both
                    ' AdvanceDelinquencyStage and PrintThisDelinquency.
                    Dim DelinqAction As New DelinquencyAction(arDelinquencyIDS)

                    Dim del As DelinquencyStage = CType(cboNextActions.SelectedItem.Tag, DelinquencyStage)

                    'Warn the user that this process is already in this stage if it is
                    For Each Act As DelinquencyAction In mPrimaryDelinquency.Actions
                        ' Only the first Process or TemporaryActivateProcess action in list order
                        ' is checked, because of the Exit For. New actions in this method are
                        ' inserted at index 0.
                        If Act.ActionType = DelinquencyActions.Process Or Act.ActionType = DelinquencyActions.TemporaryActivateProcess Then
                            If Act.StageID = del.StageID Then
                                If MsgBox("The current delinquency process is already in this stage, do you wish to continue anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Continue?") = MsgBoxResult.No Then
                                    ' Clearing erMsg lets the caller tell a user cancel apart from
                                    ' an error, since both return False.
                                    erMsg = ""
                                    Return False
                                End If
                            End If
                            Exit For
                        End If

                    Next


                    ' The selected stage is copied field by field so the options dialog edits a
                    ' new object rather than the tag held by the combo item. After OK, DelStage
                    ' becomes the dialog's ManualDelinqStage, so every later read comes from the
                    ' dialog result.
                    Dim DelStage As New Common_Objects.DelinquencyStage
                    DelStage.AssessFine = del.AssessFine
                    DelStage.DaysLate = del.DaysLate
                    DelStage.DelinquencyFeeOverrides = del.DelinquencyFeeOverrides
                    DelStage.DelinquencyFees = del.DelinquencyFees
                    DelStage.DelinquencyOverride = del.DelinquencyOverride
                    DelStage.DisplayOrder = del.DisplayOrder
                    DelStage.DoNotAcceptPayment = del.DoNotAcceptPayment
                    DelStage.DoNotAllowWebLogin = del.DoNotAllowWebLogin
                    DelStage.FollowUpDays = del.FollowUpDays
                    DelStage.IncludeCoupon = del.IncludeCoupon
                    DelStage.ProcessID = del.ProcessID
                    DelStage.SendLetter = del.SendLetter
                    DelStage.OverrideMailMatrix = del.OverrideMailMatrix
                    DelStage.SendStatement = del.SendStatement
                    DelStage.StatementNote = del.StatementNote
                    DelStage.StatementHold = del.StatementHold
                    DelStage.ShowOnReports = del.ShowOnReports
                    DelStage.StageCode = del.StageCode
                    DelStage.StageID = del.StageID
                    DelStage.StageName = del.StageName
                    DelStage.TemplateID = del.TemplateID
                    DelStage.TemplateName = del.TemplateName
                    DelStage.SendToAllUnitAddressess = del.SendToAllUnitAddressess
                    DelStage.CollateStatementsAndLetters = del.CollateStatementsAndLetters
                    Dim frmMnlDelinqOp As New frmManualDelinquencyOptions(DelStage, False, mPrimaryDelinquency.ClientID)
                    If frmMnlDelinqOp.ShowDialog() = DialogResult.OK Then
                        DelStage = frmMnlDelinqOp.ManualDelinqStage
                    Else
                        ' Cancelling the options dialog stops here and reports success, before any
                        ' fees, saves or printing.
                        Return True
                    End If

                    'want to apply fees as this date?
                    Dim FeeDate As Date = ActionDate
                    ' The fee date defaults to ActionDate and is only asked for when the stage
                    ' assesses fines with at least one fee. Cancelling the date dialog keeps
                    ' ActionDate.
                    If DelStage.AssessFine And DelStage.DelinquencyFees.Count > 0 Then
                        Dim frmSelDt As New frmSelectDate()
                        If frmSelDt.ShowDialog() = DialogResult.OK Then
                            FeeDate = frmSelDt.SelectedDate
                        End If
                    End If

                    Dim dp As New DelinquencyProcessing(SharedObjects.Globals.gUsr)
                    Dim UserTAcctID As Integer = 0
                    Dim userCostCenterID As Integer = 0
                    Dim overrideCCID As Boolean = False
                    ' Takes the lowest TAcctID on the primary delinquency's transactions; iNull
                    ' puts 1 in the query when DelinquencyID is null.
                    StoredProc = "SELECT TOP 1 TAcctID FROM ARTransactions WHERE DelinquencyID = " & xNullFunctions.iNull(mPrimaryDelinquency.DelinquencyID, 1) & " ORDER BY TAcctID"
                    If Not DT.SelectScalarInteger(StoredProc, UserTAcctID, erMsg) Then Return False

                    ' A failure here only shows a message and continues, leaving userCostCenterID
                    ' at 0 and overrideCCID False.
                    StoredProc = "EXEC [GetDelinquencyItemCharges]  " & xNullFunctions.iNull(mPrimaryDelinquency.DelinquencyID, 1)
                    Dim ldsICCC As New DataSet
                    If Not DT.SelectFill(StoredProc, "IC", ldsICCC, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        For Each ncc As DataRow In ldsICCC.Tables("IC").Rows
                            ' overrideCCID becomes True once the cost center changes after a
                            ' nonzero one was seen. For example, rows 5, 5, 7 give
                            ' userCostCenterID 7 with overrideCCID True, while rows 5, 5 give 5
                            ' with overrideCCID False.
                            If xNullFunctions.iNull(ncc("CostCenterID"), 0) <> userCostCenterID Then
                                If userCostCenterID > 0 Then overrideCCID = True
                                userCostCenterID = xNullFunctions.iNull(ncc("CostCenterID"), 0)
                            End If
                        Next
                    End If

                    ' The client/process override table is added to the same DataSet under a
                    ' second table name.
                    StoredProc = "EXEC LoadClientProcessOverride " & xNullFunctions.iNull(mPrimaryDelinquency.ClientID, 1) & ", " & xNullFunctions.iNull(mPrimaryDelinquency.ProcessID, 1)
                    ' Only the last CDP row's option and cost center are kept.
                    If Not DT.SelectFill(StoredProc, "CDP", ldsICCC, erMsg) Then Return False
                    Dim CostCenterOption As AlmeVo.Enums.DelinquencyFeeCostCenterOption = 0
                    Dim CostCenterID As Integer = 0
                    For Each rIn As DataRow In ldsICCC.Tables("CDP").Rows
                        CostCenterOption = xNullFunctions.iNull(rIn("FeeCostCenterOption"), 0)
                        CostCenterID = xNullFunctions.iNull(rIn("FeeCostCenterID"), 0)
                    Next
                    'if only one cc on item charges override User settings
                    If CostCenterOption = Enums.DelinquencyFeeCostCenterOption.UseSingleCostCenter Then
                        userCostCenterID = CostCenterID
                    Else
                        If overrideCCID And CostCenterID > 0 Then
                            userCostCenterID = CostCenterID
                        End If
                    End If


                    ' The actual stage change happens here. A failure returns False with the
                    ' message produced by AdvanceDelinquencyStage, and nothing after this point
                    ' runs.
                    If Not dp.AdvanceDelinquencyStage(mPrimaryDelinquency, arDelinquencyIDS, DelStage, DelinqAction, FeeDate, ActionDate, UserTAcctID, userCostCenterID, erMsg) Then Return False
                    mPrimaryDelinquency.CurrentStageID = DelStage.StageID

                    ' The flag is only ever set to True here, never cleared, so a non-manual stage
                    ' leaves any earlier True in place.
                    If DelStage.ManualStage Then mPrimaryDelinquency.IsManualProcessOnly = True
                    mPrimaryDelinquency.AsOfDate = ActionDate

                    'update each delinquency
                    For Each delinq As Delinquency.Delinquency In mARDelinquencies
                        delinq.ManualProcessReason = mPrimaryDelinquency.ManualProcessReason
                        delinq.IsManualProcessOnly = mPrimaryDelinquency.IsManualProcessOnly
                        If Not delinq.Save(erMsg) Then Return False
                    Next

                    'Print Statement
                    Dim dictPrintTogether As Dictionary(Of Integer, String) = Nothing

                    'if user wants to print letters and statements together, use a dictionary to capture all the pdf's so they can be grouped afterwards
                    If DelStage.SendStatement And DelStage.SendLetter And DelStage.CollateStatementsAndLetters Then
                        dictPrintTogether = New Dictionary(Of Integer, String)
                    End If

                    If DelStage.SendStatement Then
                        Dim IncludesCoupon As Boolean = False
                        ' PDocID starts at 1 here, whereas the letter step starts its own at 0.
                        Dim PDocID As Integer = 1
                        Dim PrintedPdocs As New ArrayList
                        Dim Statements As New Statements

                        Dim docFullPath As String = ""
                        Dim StatementBeginDate As Date
                        Dim StatementEndDate As Date
                        Dim StatementDueDate As Date

                        'open the frm to get the dates
                        Dim frmSDates As New frmSelStatementDates(mPrimaryDelinquency.DelinquencyDate, False, False)

                        If frmSDates.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            StatementBeginDate = frmSDates.StatementBeginDate
                            StatementEndDate = frmSDates.StatementEndDate
                            StatementDueDate = frmSDates.StatementDueDate
                            IncludesCoupon = DelStage.IncludeCoupon
                            Dim CouponNote As String = frmSDates.CouponNote

                            'See if the statement should have a coupon attached
                            Dim CouponData As New DataSet
                            ' Only the last CCS row's values are kept. When its late days are 0 or
                            ' no row exists, all three values come from gMgmtCO; for example, a
                            ' row with fee 25 and days 0 still ends with the global fee.
                            If Not DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(mPrimaryDelinquency.ClientID, 1), "CCS", CouponData, erMsg) Then Return False
                            Dim defaultLateFee As Decimal = 0.0
                            Dim defaultPercentage As Decimal = 0.0
                            Dim defaultDays As Integer = 0
                            For Each r As DataRow In CouponData.Tables("CCS").Rows
                                defaultLateFee = xNullFunctions.decNull(r("StatementLateFee"), 0, True, Nothing)
                                defaultPercentage = xNullFunctions.decNull(r("StatementLateFeePercentage"), 0, True, Nothing)
                                defaultDays = xNullFunctions.iNull(r("StatementLateDays"), 0)
                            Next
                            'if no default coupon then use globals
                            If defaultDays = 0 Then
                                defaultLateFee = gMgmtCO.DefaultStatementFixedLateFee
                                defaultDays = gMgmtCO.DefaultStatementLateDay
                                defaultPercentage = gMgmtCO.DefaultStatementPercentageLateFee
                            End If

                            'delinquecnies
                            Dim DelID As New ArrayList
                            DelID.Add(mPrimaryDelinquency.DelinquencyID)
                            Dim TacctID As New ArrayList
                            TacctID.Add(UserTAcctID)

                            Dim Printed As Boolean = False
                            Dim Emailed As Boolean = False

                            Dim ldsStatementDetails As New DataSet
                            ' Details are loaded for the whole unit account, and the loop below
                            ' keeps only rows matching the primary's TacctID.
                            StoredProc = "EXEC GetStatementDetails " & xNullFunctions.iNull(mPrimaryDelinquency.UnitAccountID, 1)
                            If Not DT.SelectFill(StoredProc, "Data", ldsStatementDetails, erMsg) Then Return False

                            'print the statements
                            For Each rStmnt As DataRow In ldsStatementDetails.Tables("Data").Select("TAcctID = " & xNullFunctions.iNull(mPrimaryDelinquency.TacctID, 1))
                                Dim statementFilePath As String = ""
                                Dim mailstatement As Boolean = xNullFunctions.bNull(rStmnt("DelMailStatement"))
                                Dim email As Boolean = xNullFunctions.bNull(rStmnt("DelEmail"))
                                Dim overrideSetting As Boolean = True
                                ' The general mail and email columns are overwritten with the
                                ' delinquency-specific ones, so the condition below and
                                ' PrintIndividualStatement see the delinquency settings.
                                rStmnt("MailStatement") = rStmnt("DelMailStatement")
                                rStmnt("Email") = rStmnt("DelEmail")

                                ' A row is processed when it is set to mail or email, or when the
                                ' stage overrides the mail matrix regardless of those flags.
                                If xNullFunctions.bNull(rStmnt("MailStatement")) Or xNullFunctions.bNull(rStmnt("Email")) Or DelStage.OverrideMailMatrix Then
                                    Dim LetterAddress As String = ""
                                    Dim StatementAddress As String = ""

                                    LetterAddress &= IIf(xNullFunctions.sNull(rStmnt("r_InCareOf"), 0) = "", "", xNullFunctions.sNull(rStmnt("r_InCareOf"), 0) & ControlChars.NewLine) & xNullFunctions.sNull(rStmnt("r_Address1"), 0) & IIf(xNullFunctions.sNull(rStmnt("r_UnitNumber"), 0) = "", "", " # " & xNullFunctions.sNull(rStmnt("r_UnitNumber"), 0)) & ControlChars.NewLine & IIf(xNullFunctions.sNull(rStmnt("r_Address2"), 0) = "", "", xNullFunctions.sNull(rStmnt("r_Address2"), 0) & ControlChars.NewLine) & xNullFunctions.sNull(rStmnt("r_City"), 0) & IIf(xNullFunctions.sNull(rStmnt("r_City"), 0) = "", "", ", ") & xNullFunctions.sNull(rStmnt("r_State"), 0) & " " & xNullFunctions.sNull(rStmnt("r_ZipCode"), 0)
                                    StatementAddress &= xNullFunctions.sNull(rStmnt("u_Address1"), 0) & IIf(xNullFunctions.sNull(rStmnt("u_UnitNumber"), 0) = "", "", " # " & xNullFunctions.sNull(rStmnt("u_UnitNumber"), 0)) & ControlChars.NewLine & IIf(xNullFunctions.sNull(rStmnt("u_Address2"), 0) = "", "", xNullFunctions.sNull(rStmnt("u_Address2"), 0) & ControlChars.NewLine) & xNullFunctions.sNull(rStmnt("u_City"), 0) & IIf(xNullFunctions.sNull(rStmnt("u_City"), 0) = "", "", ", ") & xNullFunctions.sNull(rStmnt("u_State"), 0) & " " & xNullFunctions.sNull(rStmnt("u_ZipCode"), 0)

                                    ' A failed statement shows its message and moves on to the
                                    ' next row instead of aborting the whole method.
                                    If Not Statements.PrintIndividualStatement(mCurClient.Code, StatementBeginDate, StatementEndDate, StatementDueDate, 0, mPrimaryDelinquency.ClientID, mPrimaryDelinquency.UnitAccountID, 0, IncludesCoupon, PDocID, defaultLateFee, defaultPercentage, DelID, ObjectTypes.Delinquency, docFullPath, PrintedPdocs, True, False, TacctID, Printed, Emailed, False, xNullFunctions.iNull(rStmnt("ContactID"), 0), DelStage.StatementNote, True, erMsg, DelStage.OverrideMailMatrix, False, 0.0, 0.0, False, mailstatement, email, CouponNote, LetterAddress, StatementAddress, overrideSetting, True, ds, False, dictPrintTogether IsNot Nothing, statementFilePath) Then
                                        MsgBox(erMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                                        Continue For
                                    Else
                                        ' A print and an email can both be recorded for the same
                                        ' row, because the print uses Printed while the email
                                        ' check also accepts a non-empty statementFilePath.
                                        If Printed Then
                                            'create the action inserts for the statement
                                            Dim delAction As New DelinquencyAction(arDelinquencyIDS)
                                            delAction.Action = "Printed 'Account Statement'."
                                            delAction.ActionDate = ActionDate
                                            delAction.ActionType = DelinquencyActions.PrintStatement
                                            delAction.SendLetter = DelStage.SendLetter
                                            delAction.SendToAllUnitAddressess1 = DelStage.SendToAllUnitAddressess
                                            delAction.CollateStatementsAndLetters1 = DelStage.CollateStatementsAndLetters
                                            delAction.OverrideMailMatrix = DelStage.OverrideMailMatrix
                                            delAction.SendStatement = DelStage.SendStatement
                                            delAction.IncludeCoupon = DelStage.IncludeCoupon
                                            delAction.StatementBeginDate = StatementBeginDate
                                            delAction.StatementDueDate = StatementDueDate
                                            delAction.StatementRunDate = StatementEndDate
                                            delAction.StageID = DelStage.StageID
                                            delAction.TemplateID = DelStage.TemplateID
                                            delAction.TemplateName = DelStage.TemplateName
                                            'Add this delinquency action to the current delinquency
                                            mPrimaryDelinquency.Actions.Insert(0, delAction)
                                            If Not delAction.Save(erMsg, DT) Then Return False
                                        End If

                                        If Emailed OrElse statementFilePath <> "" Then
                                            Dim emailAction As New DelinquencyAction(arDelinquencyIDS)
                                            emailAction.Action = "Emailed 'Account Statement'."
                                            emailAction.ActionDate = ActionDate
                                            emailAction.ActionType = DelinquencyActions.EmailStatement
                                            emailAction.SendLetter = DelStage.SendLetter
                                            emailAction.SendToAllUnitAddressess1 = DelStage.SendToAllUnitAddressess
                                            emailAction.CollateStatementsAndLetters1 = DelStage.CollateStatementsAndLetters
                                            emailAction.OverrideMailMatrix = DelStage.OverrideMailMatrix
                                            emailAction.SendStatement = DelStage.SendStatement
                                            emailAction.IncludeCoupon = DelStage.IncludeCoupon
                                            emailAction.StatementBeginDate = StatementBeginDate
                                            emailAction.StatementDueDate = StatementDueDate
                                            emailAction.StatementRunDate = StatementEndDate
                                            emailAction.StageID = DelStage.StageID
                                            emailAction.TemplateID = DelStage.TemplateID
                                            emailAction.TemplateName = DelStage.TemplateName
                                            'Add this delinquency action to the current delinquency
                                            mPrimaryDelinquency.Actions.Insert(0, emailAction)
                                            If Not emailAction.Save(erMsg, DT) Then Return False
                                        End If

                                        ' The printed PDF is only used when FinalizePDFDocPdfCopy
                                        ' succeeds. It is either held for collation under its
                                        ' ContactID or opened at once through the shell.
                                        If Printed Then
                                            If Statements.FinalizePDFDocPdfCopy() Then
                                                If dictPrintTogether IsNot Nothing Then
                                                    dictPrintTogether(xNullFunctions.iNull(rStmnt("ContactID"), 0)) = docFullPath
                                                Else
                                                    System.Diagnostics.Process.Start(docFullPath)
                                                End If
                                            End If
                                        End If

                                        ' For the same contact, statementFilePath replaces a
                                        ' docFullPath stored just above.
                                        If dictPrintTogether IsNot Nothing AndAlso statementFilePath <> "" Then
                                            dictPrintTogether(xNullFunctions.iNull(rStmnt("ContactID"), 0)) = statementFilePath
                                        End If
                                    End If
                                End If

                            Next
                        End If

                    End If

                    ' The letter step runs independently of whether any statement was produced. It
                    ' receives the collation dictionary so letters can be grouped with the
                    ' statements gathered above.
                    If DelStage.SendLetter Then
                        Dim PDocID As Integer = 0
                        DelinqAction.CollateStatementsAndLetters1 = DelStage.CollateStatementsAndLetters
                        ' A False result returns False without setting erMsg here, although the
                        ' stage advance and saves have already happened.
                        If PrintThisDelinquency(DelinqAction, ActionDate, False, Nothing, Nothing, PDocID, True, dictPrintTogether) Then
                            'create the letter information
                            Dim delAction As New DelinquencyAction(arDelinquencyIDS)
                            delAction.Action = "Sent '" & DelStage.TemplateName & "' letter."
                            delAction.ActionDate = ActionDate
                            delAction.ActionType = DelinquencyActions.PrintLetter
                            delAction.SendLetter = DelStage.SendLetter
                            delAction.SendToAllUnitAddressess1 = DelStage.SendToAllUnitAddressess
                            delAction.CollateStatementsAndLetters1 = DelStage.CollateStatementsAndLetters
                            delAction.MailingType = DelStage.MailingType
                            delAction.OverrideMailMatrix = DelStage.OverrideMailMatrix
                            delAction.SendStatement = DelStage.SendStatement
                            delAction.IncludeCoupon = DelStage.IncludeCoupon
                            delAction.StageID = DelStage.StageID
                            delAction.TemplateID = DelStage.TemplateID
                            delAction.TemplateName = DelStage.TemplateName
                            ' The PDocID filled in by PrintThisDelinquency is recorded on the
                            ' letter action.
                            delAction.PDocID = PDocID
                            'Add this delinquency action to the current delinquency
                            mPrimaryDelinquency.Actions.Insert(0, delAction)
                            If Not delAction.Save(erMsg, DT) Then Return False
                        Else
                            Return False
                        End If

                    End If

                End If
            End If

        Catch ex As Exception
            ' The exception text is prefixed so the caller's message says which step of the
            ' workflow failed.
            erMsg = "Failed to advance delinquency to next stage: " & ex.Message
            Return False
        End Try

        ' Also reached when no stage action was selected, so a True result does not by itself mean
        ' a stage was advanced.
        Return True

    End Function
#End Region

#End Region

#End Region

#Region " Event Handlers "

#Region " Delinquency Actions "

#End Region

#End Region

End Class
