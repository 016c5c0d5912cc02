' Prints, emails or reprints the account statement for the delinquency shown in the form, and
' records each delivery as a new delinquency action. The button handler finds the pending
' statement action, or, if the user agrees, the last printed or emailed one. It then either
' rebuilds that past statement or produces a new one through the Statements class. The lookup
' functions scan mCurDelinquency.Actions in list order and stop at the first match. Because the
' handler inserts every new action at index 0, the list reads newest first, so "first match" means
' "most recent". That ordering is the state the lookups and the handler share.
Imports System.Net.Mail
Imports System.Reflection
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Globals
Imports CommonClasses

Partial Public Class frmDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Two paths. With no pending statement and a yes from the user, the newest printed or emailed
    ''' statement is reconstituted, logged as a reprint and opened. Otherwise coupon late-fee
    ''' settings, the lowest transaction account and the statement detail rows are loaded. Each
    ''' qualifying row is passed to PrintIndividualStatement, and each print or email it reports is
    ''' logged. The delinquency is saved only if control reaches the end of the Try.
    ''' </summary>
    Private Sub btnSendStatement_Click(sender As Object, e As EventArgs) Handles btnSendStatement.Click
        ' Entry is logged here and the elapsed time in Finally, so every early Exit Sub still
        ' produces a timing record.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As DataSet = Nothing
            Dim action As DelinquencyAction
            ' Returns Nothing both when no PrintStatement action exists and when a
            ' PrintedStatement action is newer than it, so an already-printed statement counts as
            ' not pending.
            Dim dAction As DelinquencyAction = GetReadyToPrintStatementDelinquencyAction()
            Dim [continue] As Boolean = False
            ' Both branches replace it with the chosen statement action's date.
            Dim statementBeginDate As DateTime = New Date(2000, 1, 1)
            Dim SQL As String = ""
            If dAction Is Nothing Then
                ' Answering No leaves the form without creating an action or saving the
                ' delinquency.
                If MsgBox("There is not a pending statement.  Do you want to resend the last statement?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Resend Previous Statement") = MsgBoxResult.Yes Then
                    ' Takes the newest action that is either a PrintedStatement or an
                    ' EmailedStatement, whichever comes first in the newest-first list.
                    dAction = GetLastStatementPrintDelinquencyAction()
                    If dAction Is Nothing Then
                        MsgBox("Unable to resend the last statement.  To resend a statement, try going to the Actions/Notifications tab and right-click on a sent statement for more options.", MsgBoxStyle.Exclamation, "Resend Statement Failed")
                        Exit Sub
                    End If
                    [continue] = True
                    ' The chosen action's ActionDate is the date handed to
                    ' ReconstitueIndividualStatement to locate the statement being resent.
                    statementBeginDate = dAction.ActionDate

                Else
                    Exit Sub
                End If
            Else
                statementBeginDate = dAction.ActionDate
            End If

            Dim _errorMessage = ""
            Dim statements As New Statements
            Dim output As String = ""
            If [continue] Then
                ' On success output holds the path of the rebuilt statement; on failure
                ' _errorMessage carries the reason shown below.
                If statements.ReconstitueIndividualStatement(mCurDelinquency.DelinquencyID, 47, output, statementBeginDate, _errorMessage) Then
                    ' The reprint action copies every delivery and template setting from the
                    ' action being resent, so the log shows the same stage, template and statement
                    ' dates as the original.
                    action = New DelinquencyAction(mCurDelinquency.DelinquencyID, 0)
                    action.Action = "Reprinted 'Account Statement'."
                    action.ActionDate = Date.Today
                    action.ActionType = Enums.DelinquencyActions.ReprintedStatement
                    action.SendLetter = dAction.SendLetter
                    action.SendToAllUnitAddressess1 = dAction.SendToAllUnitAddressess1
                    action.CollateStatementsAndLetters1 = dAction.CollateStatementsAndLetters1
                    action.MailingType = dAction.MailingType
                    action.OverrideMailMatrix = dAction.OverrideMailMatrix
                    action.SendStatement = dAction.SendStatement
                    action.IncludeCoupon = dAction.IncludeCoupon
                    action.StatementBeginDate = dAction.StatementBeginDate
                    action.StatementDueDate = dAction.StatementDueDate
                    action.StatementRunDate = dAction.StatementRunDate
                    action.StageID = dAction.StageID
                    action.TemplateID = dAction.TemplateID
                    action.TemplateName = dAction.TemplateName

                    ' Inserting at index 0 keeps the action list newest first, which every lookup
                    ' function in this file depends on. The action is already in the list when
                    ' Save runs, so a failed save leaves it in memory.
                    mCurDelinquency.Actions.Insert(0, action)
                    If action.Save(_errorMessage, DT) Then
                    Else
                        MsgBox(_errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If

                    ' Opens the rebuilt file with its default handler, and only after the reprint
                    ' action has been saved.
                    Process.Start(output)
                Else
                    MsgBox("Unable to reconstitute the statement." & vbNewLine & _errorMessage)
                    Exit Sub
                End If
            Else

                Dim RestrictPrint As Boolean = False
                ' A single statement is produced for a single delinquency, matching the one ID
                ' added to DelinquencyIDs below.
                Dim TotalStatements As Integer = 1


                '2019-03-06
                Dim DelinquencyIDs As New ArrayList
                DelinquencyIDs.Add(mCurDelinquency.DelinquencyID)
                Dim PrintStatements As Boolean = False
                Dim IncludeCoupon As Boolean = False
                Dim StatementList As New ArrayList

                ' The statement period comes from the pending PrintStatement action, not from
                ' statementBeginDate. These three values are also stamped on the printed and
                ' emailed actions logged later.
                Dim DefaultStatementBeginDate As Date = dAction.StatementBeginDate
                Dim DefaultStatementRunDate As Date = dAction.StatementRunDate
                Dim DefaultStatementDueDate As Date = dAction.StatementDueDate

                IncludeCoupon = dAction.IncludeCoupon

                Dim ccs As New DataSet
                ' Late-fee settings for the current client are loaded first; if the query fails,
                ' the user sees the error and nothing is printed.
                If DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(curClient.ClientID), "CCS", ccs, _errorMessage) = False Then
                    MsgBox(_errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                Dim LateFee As Decimal = 0
                Dim LateFeePercentage As Decimal = 0
                Dim LateDay As Integer = 0
                Dim err As Exception = Nothing
                ' Each row overwrites the previous values, so with several rows the last one wins.
                ' With no rows, all three stay 0.
                For Each rw As DataRow In ccs.Tables("CCS").Rows
                    LateFee = xNullFunctions.decNull(rw("StatementLateFee"), 0, True, err)
                    LateFeePercentage = xNullFunctions.decNull(rw("StatementLateFeePercentage"), 0, True, err)
                    LateDay = xNullFunctions.iNull(rw("StatementLateDays"), 0, True)
                Next

                ' LateDay alone decides the fallback. For example, a row with fee 25, percentage 0
                ' and days 0 is discarded entirely, and all three values come from the management
                ' company defaults.
                If LateDay = 0 Then
                    LateFee = gMgmtCO.DefaultStatementFixedLateFee
                    LateFeePercentage = gMgmtCO.DefaultStatementPercentageLateFee
                    LateDay = gMgmtCO.DefaultStatementLateDay
                End If

                Dim TAcctID As Integer = 0
                ' ORDER BY with TOP 1 picks the lowest TAcctID tied to this delinquency. A failed
                ' query exits without a message.
                If DT.SelectScalarInteger("SELECT TOP 1 TAcctID FROM ARTransactions WHERE DelinquencyID = " & xNullFunctions.iNull(mCurDelinquency.DelinquencyID) & " ORDER BY TAcctID", TAcctID, _errorMessage) = False Then Exit Sub

                Dim DelinquencyAccountIDs As New ArrayList    'Holds the account ids that are being processed.
                DelinquencyAccountIDs.Add(TAcctID)

                ' The dialog is modal and its result is not read here, so the handler continues
                ' whatever the user chooses.
                Dim FrmStatOptions As New frmStatementOptionsThirdParty
                FrmStatOptions.ShowDialog()

                Dim EmailedStatement As Boolean = False
                Dim PrintedStatement As Boolean = False
                Dim StatementData As New DataSet
                ' Statement details are fetched for the whole unit account; the rows are narrowed
                ' to the one transaction account below.
                SQL = "EXEC GetStatementDetails " & xNullFunctions.iNull(mCurDelinquency.UnitAccountID)

                If DT.SelectFill(SQL, "Data", StatementData, _errorMessage) = False Then Exit Sub
                Dim StatementNote As String = ""
                ' Because the list is newest first, the note comes from the most recent action
                ' that has a nonzero StageID. If there is none, the note is empty.
                For Each DA As DelinquencyAction In mCurDelinquency.Actions
                    If DA.StageID <> 0 Then
                        StatementNote = DA.StatementNote
                        Exit For
                    End If
                Next

                ' Only rows for the transaction account found above are processed; each row
                ' carries its own contact and address columns.
                For Each row As DataRow In StatementData.Tables("Data").Select("TacctID = " & xNullFunctions.iNull(TAcctID))
                    'I have to mark when the statement is being printed or e-mailed
                    Dim memPrintStatement As Boolean = xNullFunctions.bNull(row("DelMailStatement"))
                    Dim memEmailStatement As Boolean = xNullFunctions.bNull(row("DelEmail"))
                    Dim statement As Boolean = True
                    ' The delinquency-specific delivery flags replace the regular mail and email
                    ' flags on the row, so the statement code delivers according to the
                    ' delinquency settings.
                    row("MailStatement") = row("DelMailStatement")
                    row("Email") = row("DelEmail")
                    ' A row with neither flag set is skipped unless the delinquency overrides the
                    ' mail matrix, in which case every row is sent.
                    If xNullFunctions.bNull(row("MailStatement")) = True Or xNullFunctions.bNull(row("Email")) = True Or mCurDelinquency.OverrideMailMatrix = True Then

                        Dim tenantAddress As String = ""
                        Dim UnitAddress As String = ""
                        ' Empty parts drop out with their separators. For example, in-care-of
                        ' empty, address "1 A St", unit "4", address2 empty, city "Town", state
                        ' "ST", zip "00000" gives "1 A St # 4", a new line, then "Town, ST 00000".
                        tenantAddress = xNullFunctions.sNull(row("r_InCareOf"), 0, True) & If(xNullFunctions.sNull(row("r_InCareOf"), 0, True) = "", "", vbNewLine) &
                                                xNullFunctions.sNull(row("r_Address1"), 0, True) &
                                        If(xNullFunctions.sNull(row("r_UnitNumber"), 0, True) = "", "", " # " & xNullFunctions.sNull(row("r_UnitNumber"), 0, True)) & vbNewLine &
                                        If(xNullFunctions.sNull(row("r_Address2"), 0, True) = "", "", xNullFunctions.sNull(row("r_Address2"), 0, True) & vbNewLine) &
                                        xNullFunctions.sNull(row("r_City"), 0, True) & If(xNullFunctions.sNull(row("r_City"), 0, True) = "", "", ", ") &
                                        xNullFunctions.sNull(row("r_State"), 0, True) & " " & xNullFunctions.sNull(row("r_ZipCode"), 0, True)
                        ' Uses the same layout as the tenant address, for the unit itself and
                        ' without an in-care-of line.
                        UnitAddress = xNullFunctions.sNull(row("u_Address1"), 0, True) &
                                                If(xNullFunctions.sNull(row("u_UnitNumber"), 0, True) = "", "", " # " & xNullFunctions.sNull(row("u_UnitNumber"), 0, True)) & vbNewLine &
                                                If(xNullFunctions.sNull(row("u_Address2"), 0, True) = "", "", xNullFunctions.sNull(row("u_Address2"), 0, True) & vbNewLine) &
                                                xNullFunctions.sNull(row("u_City"), 0, True) & If(xNullFunctions.sNull(row("u_City"), 0, True) = "", "", ", ") &
                                                xNullFunctions.sNull(row("u_State"), 0, True) & " " & xNullFunctions.sNull(row("u_ZipCode"), 0, True)

                        With statements
                            ' Besides failure, the call reports through PrintedStatement and
                            ' EmailedStatement what it actually did, and those flags decide which
                            ' actions get logged below.
                            If .PrintIndividualStatement(curClient.Code, DefaultStatementBeginDate, DefaultStatementRunDate, DefaultStatementDueDate, 0, curClient.ClientID, mCurDelinquency.UnitAccountID, 0, IncludeCoupon, TotalStatements, LateFee, LateFeePercentage, DelinquencyIDs, 47, output, StatementList, True, PrintStatements, DelinquencyAccountIDs, PrintedStatement, EmailedStatement, False, xNullFunctions.iNull(row("ContactID"), 0, True), StatementNote, True, _errorMessage, mCurDelinquency.OverrideMailMatrix, False, 0, 0, False, memPrintStatement, memEmailStatement, "", tenantAddress, UnitAddress, statement, True, dsTacctLockboxCode:=ds) = False Then
                                MsgBox(_errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                Exit Sub
                            Else
                                ' The printed action copies the pending action's settings but
                                ' stamps the period dates used for this run.
                                If PrintedStatement Then
                                    'Save the log not that it was printed
                                    action = New DelinquencyAction(mCurDelinquency.DelinquencyID, 0)
                                    action.Action = "Printed 'Account Statement'."
                                    action.ActionDate = Date.Today
                                    action.ActionType = Enums.DelinquencyActions.PrintedStatement
                                    action.SendLetter = dAction.SendLetter
                                    action.SendToAllUnitAddressess1 = dAction.SendToAllUnitAddressess1
                                    action.CollateStatementsAndLetters1 = dAction.CollateStatementsAndLetters1
                                    action.OverrideMailMatrix = dAction.OverrideMailMatrix
                                    action.SendStatement = dAction.SendStatement
                                    action.IncludeCoupon = dAction.IncludeCoupon
                                    action.StatementBeginDate = DefaultStatementBeginDate
                                    action.StatementDueDate = DefaultStatementDueDate
                                    action.StatementRunDate = DefaultStatementRunDate
                                    action.StageID = dAction.StageID
                                    action.TemplateID = dAction.TemplateID
                                    action.TemplateName = dAction.TemplateName

                                    mCurDelinquency.Actions.Insert(0, action)
                                    If action.Save(_errorMessage, DT) Then
                                    Else
                                        MsgBox(_errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                        Exit Sub
                                    End If
                                End If

                                ' This is checked independently of the printed flag, so one row
                                ' can log both a printed and an emailed action, each inserted at
                                ' index 0.
                                If EmailedStatement Then
                                    'Save the log not that it was emailed
                                    action = New DelinquencyAction(mCurDelinquency.DelinquencyID, 0)
                                    action.Action = "Emailed 'Account Statement'."
                                    action.ActionDate = Date.Today
                                    action.ActionType = Enums.DelinquencyActions.EmailedStatement
                                    action.SendLetter = dAction.SendLetter
                                    action.SendToAllUnitAddressess1 = dAction.SendToAllUnitAddressess1
                                    action.CollateStatementsAndLetters1 = dAction.CollateStatementsAndLetters1
                                    action.OverrideMailMatrix = dAction.OverrideMailMatrix
                                    action.SendStatement = dAction.SendStatement
                                    action.IncludeCoupon = dAction.IncludeCoupon
                                    action.StatementBeginDate = DefaultStatementBeginDate
                                    action.StatementDueDate = DefaultStatementDueDate
                                    action.StatementRunDate = DefaultStatementRunDate
                                    action.StageID = dAction.StageID
                                    action.TemplateID = dAction.TemplateID
                                    action.TemplateName = dAction.TemplateName


                                    mCurDelinquency.Actions.Insert(0, action)
                                    If action.Save(_errorMessage, DT) Then
                                    Else
                                        MsgBox(_errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                        Exit Sub
                                    End If
                                End If
                                '2018-02-20 Statement appending optimization because the time it took to add 6 years of statements
                                'Finalize the statements
                                If .FinalizePDFDocPdfCopy() Then
                                    ' The statement file is opened only when finalizing succeeds
                                    ' and something was printed. An email-only run opens nothing.
                                    If PrintedStatement Then
                                        System.Diagnostics.Process.Start(output)
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next row
            End If
            ' Persists the delinquency after either path finishes. Every Exit Sub above skips this
            ' save, although actions may already have been saved individually.
            SaveDelinquency(False)

        Catch ex As Exception
            ' The fault is logged and rethrown unchanged, so callers see the original exception
            ' and stack.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the document counterpart of the statement lookup: the newest PrintDocument action,
    ''' or Nothing if a PrintedDocument action is newer or neither exists.
    ''' </summary>
    Private Function GetReadyToPrintDelinquencyAction() As DelinquencyAction
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            For Each delinqAction As DelinquencyAction In mCurDelinquency.Actions
                If delinqAction.ActionType = Enums.DelinquencyActions.PrintDocument Then
                    'This is the one ready to print
                    Return delinqAction
                ElseIf delinqAction.ActionType = Enums.DelinquencyActions.PrintedDocument Then
                    'Already printed.
                    Return Nothing
                End If
            Next
            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Walks the newest-first list and stops at whichever comes first. A PrintStatement action
    ''' returns the action, and a PrintedStatement action returns Nothing, since that statement has
    ''' already gone out.
    ''' </summary>
    Private Function GetReadyToPrintStatementDelinquencyAction() As DelinquencyAction
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            For Each delinqAction As DelinquencyAction In mCurDelinquency.Actions
                If delinqAction.ActionType = Enums.DelinquencyActions.PrintStatement Then
                    'This is the one ready to print
                    Return delinqAction
                ElseIf delinqAction.ActionType = Enums.DelinquencyActions.PrintedStatement Then
                    'Already printed.
                    Return Nothing
                End If
            Next
            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Prefers the newest PrintedDocument action and falls back to the newest PrintDocument action.
    ''' It returns Nothing only when the list has neither type.
    ''' </summary>
    Private Function GetLastPrintDelinquencyAction() As DelinquencyAction
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim dAction As DelinquencyAction = Nothing
            For Each delinqAction As DelinquencyAction In mCurDelinquency.Actions
                If delinqAction.ActionType = Enums.DelinquencyActions.PrintedDocument Then
                    dAction = delinqAction
                    Exit For
                End If
            Next

            ' Reached only when nothing has been printed yet, so the pending print request stands
            ' in as the last print.
            If dAction Is Nothing Then
                'Find the last print
                For Each delinqAction As DelinquencyAction In mCurDelinquency.Actions
                    If delinqAction.ActionType = Enums.DelinquencyActions.PrintDocument Then
                        dAction = delinqAction
                        Exit For
                    End If
                Next

            End If

            Return dAction
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function

    ''' <summary>
    ''' Either delivery type counts. The first one met in the newest-first list is the most recent
    ''' statement sent by any means, and an empty or unmatched list yields Nothing.
    ''' </summary>
    Private Function GetLastStatementPrintDelinquencyAction() As DelinquencyAction
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Delinquency", False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            For Each delinqAction As DelinquencyAction In mCurDelinquency.Actions
                If delinqAction.ActionType = Enums.DelinquencyActions.PrintedStatement Or delinqAction.ActionType = Enums.DelinquencyActions.EmailedStatement Then
                    Return delinqAction
                End If
            Next

            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Delinquency")
        End Try
    End Function
End Class
