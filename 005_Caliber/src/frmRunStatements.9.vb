' Handles the statement screen's toolbar and button events: collapsing the tree, checking or
' unchecking every item, showing help, and starting a statement run. Each method uses the same
' timing pattern: it logs entry under "AR.Statements", starts a stopwatch, logs any fault and
' rethrows it, and logs the elapsed time in Finally. The run button checks the min/max limit and
' may ask for print options. It then disables the form, awaits RunStatements with values read from
' the controls, and enables the form again. A nested class holds one contact's delivery choices.
Imports System.Reflection
Imports CaliberData
Imports DevExpress.XtraEditors.Controls
Imports AlmeVo
Imports Serilog.Events
Imports ThirdPartyPrinting

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Collapses the whole tree, then expands only the first root node again, so the top level
    ''' stays visible.
    ''' </summary>
    Private Sub bbiCollapseAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiCollapseAll.ItemClick
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements", New Object() {sender, e}, False)
        Dim loex As Exception = Nothing
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            tvMain.CollapseAll()
            Try
                ' Item(0) throws when the tree has no nodes; the inner Catch keeps that exception
                ' in loex and does not rethrow it, so an empty tree does not fault the handler.
                tvMain.Nodes.Item(0).Expanded = True
            Catch ex As Exception
                loex = ex
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "AR.Statements")
        End Try
    End Sub

    Private Sub bbiCheckUncheck_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiCheckUncheck.ItemClick
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements", New Object() {sender, e}, False)
        Dim lsError As String
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' The flag is flipped before the call so CheckUncheckAll receives the target state. If
            ' the call fails, the flag is flipped back and matches the unchanged caption again.
            mbCheckedAll = Not mbCheckedAll

            lsError = ""
            If Not CheckUncheckAll(mbCheckedAll, lsError) Then
                MsgBox(lsError, , gBrandName)
                mbCheckedAll = Not mbCheckedAll
            Else
                ' The caption names the next action: after everything is checked it reads "Uncheck
                ' All".
                If Not mbCheckedAll Then
                    Me.bbiCheckUncheck.Caption = "Check All"
                Else
                    Me.bbiCheckUncheck.Caption = "Uncheck All"
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "AR.Statements")
        End Try
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "AR.Statements")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for FabPearl_IraCoupon; every other coupon type gives False.
    ''' </summary>
    Private Function IsFormatAllowedForCynoViaScheduledPayments(ByVal couponType As Enums.CouponTypes) As Boolean
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements", New Object() {couponType}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Return couponType = Enums.CouponTypes.FabPearl_IraCoupon
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "AR.Statements")
        End Try
    End Function

    ''' <summary>
    ''' Holds one contact's delivery choices (email, mail, address). Each field starts at zero,
    ''' False or an empty string until it is set.
    ''' </summary>
    Private Class ContactMMStatement
        Private mContactID As Integer = 0
        Private mEmail As Boolean = False
        Private mMail As Boolean = False
        Private mEmailAddress As String = ""
        Private mClientiD As Integer = 0
        Private mAccountNumber As String = ""

        Public Property ContactID As Integer
            Get
                Return mContactID
            End Get
            Set(value As Integer)
                mContactID = value
            End Set
        End Property

        Public Property Email As Boolean
            Get
                Return mEmail
            End Get
            Set(value As Boolean)
                mEmail = value
            End Set
        End Property

        Public Property Mail As Boolean
            Get
                Return mMail
            End Get
            Set(value As Boolean)
                mMail = value
            End Set
        End Property

        Public Property EmailAddress As String
            Get
                Return mEmailAddress
            End Get
            Set(value As String)
                mEmailAddress = value
            End Set
        End Property

    End Class

    Private Async Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        ' Looks the handler up by name and parameter types instead of calling GetCurrentMethod, so
        ' the logged method is btnRun_Click itself even though its body runs asynchronously.
        ' Unlike the other handlers, no argument array is passed to Enter.
        Dim timedMethod As MethodBase = GetType(frmRunStatements).GetMethod("btnRun_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements", False)
        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            'Validate that min and max OK for getting statements.
            If chkOnlyInclude.Checked Then
                ' If the maximum is not above the minimum, no range remains. For example, min 500
                ' and max 200 (or both 100) warn and exit before the form is disabled.
                If xNullFunctions.decNull(txtMax.Text.Trim, 0, True) <= xNullFunctions.decNull(txtMin.Text.Trim, 0, True) Then
                    MsgBox("You have chosen to limit statements to a minimum and maximum value, however the selected values will result in no statements being generated.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
            End If

            ' These defaults apply when the print options dialog is not shown: the email job is
            ' sent, but email statements are not included.
            Dim emailJobSelected As Boolean = True
            Dim includeEmailStatements As Boolean = False
            Dim tpFuncs As New ThirdPartyPrinting.Functions
            Dim batchPrintJob As Assignment = Nothing
            batchPrintJob = tpFuncs.GetAssignmentFromJobType(Assignment.PrintJobTypes.AutomatedStatementMailing)
            'If user selects to print we need to ask the option if they want to send the scheduled emails
            'and also if the want to send the associated email statements along with those emails.
            If rdoOutput.Checked Or (batchPrintJob IsNot Nothing AndAlso batchPrintJob.Provider IsNot Nothing AndAlso
                                    batchPrintJob.Provider.PrinterProvider = Enums.PrintingProviders.Signature AndAlso
                                rdoAutomatedOutput.Checked) Then
                ' The dialog appears for plain output, or for automated output when the automated
                ' statement mailing assignment uses the Signature provider. Cancel aborts the run
                ' before anything is disabled.
                Dim printOptionsFrm As New frmStatementOptionsThirdParty
                If printOptionsFrm.ShowDialog = DialogResult.Cancel Then
                    Exit Sub
                Else
                    emailJobSelected = printOptionsFrm.SendEmail
                    includeEmailStatements = printOptionsFrm.IncludeEmailStatements
                End If
            End If

            ' Disabling the form blocks further clicks while RunStatements is awaited. The form is
            ' enabled again after the inner Try, because its Catch does not rethrow.
            Me.Enabled = False

            Try

                ' Index 0 means owners only, 1 means issuers only, and 2 means both. Any other
                ' index leaves both flags False.
                Dim lbOwner As Boolean = (cmbIncludeOwners.SelectedIndex = 0) Or (cmbIncludeOwners.SelectedIndex = 2)
                Dim lbIssuers As Boolean = (cmbIncludeOwners.SelectedIndex = 1) Or (cmbIncludeOwners.SelectedIndex = 2)

                ' The limits are passed as DecimalText, not as the trimmed Text values checked
                ' above.
                Await RunStatements(chkBatch.Checked, lbOwner, lbIssuers, chkOnlyInclude.Checked,
                                                    txtMin.DecimalText, txtMax.DecimalText, chkHardCopies.Checked,
                                                    chkForcePDF.Checked, chkSaveStatement.Checked, chkIgnoreHold.Checked,
                                           emailJobSelected, includeEmailStatements)

            Catch Exception As Exception
                ' A failed run is logged and reported to the user without rethrowing, so the code
                ' below still resets the cursor and enables the form.
                LoggingService.MethodTimeLogger.Fault(timedMethod, Exception)
                MsgBox("Statements were not generated: " & Exception.Message, MsgBoxStyle.Critical, gBrandName)
            End Try

            Me.Cursor = Cursors.Default
            ' Processes pending messages so the cursor reset takes effect before the form is
            ' enabled again.
            Application.DoEvents()

            Me.Enabled = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            ' The logged time covers the whole handler, including the user's time in the options
            ' dialog and the awaited run.
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, qosStopwatch.ElapsedMilliseconds, "AR.Statements")
        End Try
    End Sub

End Class
