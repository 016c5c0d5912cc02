' Loads the bank reconciliation screen for one account, reading each data set from stored
' procedures and putting it into the form's controls and fields. LoadForm runs the steps in order.
' It first sets every date picker to the last day of the previous month. It then reads the current
' balance, interest and fees, reconciled balance, last reconciliation, auto-rec items,
' transactions, GL accounts and cost centers. GetInterestAndFees reads dtpStatementDate, so it
' must run after the dates are set. The last reconciliation must be read before the GL combos are
' filled, because its posting account IDs choose which combo items are selected. LoadColors builds
' two lists of row colours that share the same indexes.
Imports Caliber.GeneralLedger
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Newtonsoft
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.Web.WebView2.Core

Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

#Region "Auto Receipting"

#End Region

#Region "Controls"
#End Region

#Region "Interest and Fees"
    ''' <summary>
    ''' Reads the total interest and fees for the statement month, from the 1st of that month up to
    ''' the statement date, and shows them as dollar amounts. For example, a statement date on the
    ''' 30th of a month queries from the 1st to the 30th.
    ''' </summary>
    Private Sub GetInterestAndFees()
        ' The empty type array makes GetMethod match the parameterless overload. The Fault and Log
        ' calls below use the same lookup so that their entries pair up.
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("GetInterestAndFees", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "GL.Reconciliation")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim DS As DataSet = New DataSet

            Dim sError As String = ""
            Dim sSQL As String = ""

            ' The range start is built from the statement date's year and month with day 1, so
            ' only the day part changes between the two date arguments.
            sSQL = "EXEC GetAutoRecInterestAndFeesForAccountID " & AlmeVo.xNullFunctions.iNull(mAccountID, 1) & ", " & AlmeVo.xNullFunctions.dNull(New Date(Me.dtpStatementDate.Value.Year, Me.dtpStatementDate.Value.Month, 1), 1) & ", " & AlmeVo.xNullFunctions.dNull(Me.dtpStatementDate.Value, 1)

            ' If the query fails, sError is not shown and both text boxes keep whatever they held
            ' before.
            If DT.SelectFill(sSQL, "IF", DS, sError) Then

                For Each row As DataRow In DS.Tables("IF").Rows

                    ' Interest
                    _suppressInterestNegativePrompt = True
                    ' The flag is raised only around this programmatic assignment, so code that
                    ' checks _suppressInterestNegativePrompt can tell this update apart from user
                    ' input.
                    Me.txtInterestEarned.Text = Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(row("TotalInterest")), , , , , "$")
                    _suppressInterestNegativePrompt = False

                    ' Bank Fees
                    Me.txtBankFees.Text = Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(row("TotalFees")), , , , , "$")

                    ' Only the first returned row is used. If there are no rows, both boxes are
                    ' left unchanged.
                    Exit For

                Next

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("GetInterestAndFees", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            ' Rethrows after logging the fault, so the caller still sees the exception. The
            ' Finally block records the elapsed time in both cases.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("GetInterestAndFees", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
#End Region

#Region "Load"
    ''' <summary>
    ''' Fills mARDepositSlipColors1 and mARDepositSlipContrastingColors in step, so index i of one
    ''' pairs with index i of the other. The loop runs 0 To colCount inclusive: colCount = 3 yields
    ''' 4 entries in each list.
    ''' </summary>
    Private Sub LoadColors(ByVal colCount As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("LoadColors", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Int32)}, Nothing), "GL.Reconciliation", {colCount})
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim R As Integer
            Dim G As Integer
            Dim B As Integer
            Dim rndColor As Random
            Dim timeSeed As Date
            Dim ColorCount As Integer

            ' Both lists are replaced on each call, so earlier colours never build up.
            mARDepositSlipColors1 = New ArrayList
            mARDepositSlipContrastingColors = New ArrayList

            ' Use date time as seed
            timeSeed = DateTime.Now

            ' The seed is the seconds part of the clock (0 to 59), so loads made at the same
            ' second value produce the same colour sequence.
            rndColor = New Random(timeSeed.Second)

            ' Load some random colors
            For ColorCount = 0 To colCount

                ' Random.Next excludes its upper bound, so R falls in 165–254, G in 120–224 and B
                ' in 120–199. This keeps every colour light enough for the black text in the
                ' paired list.
                R = rndColor.Next(165, 255)
                G = rndColor.Next(120, 225)
                B = rndColor.Next(120, 200)

                mARDepositSlipColors1.Add(Color.FromArgb(R, G, B))
                mARDepositSlipContrastingColors.Add(Color.Black)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("LoadColors", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Int32)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("LoadColors", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Int32)}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' The inner Try catches every exception, shows its message and lets the method return
    ''' normally. The outer block therefore mostly serves to time and log the call.
    ''' </summary>
    Private Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("LoadForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "GL.Reconciliation")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim sError As String
                Dim sSQL As String
                Dim dtMonthEnd As Date

                sError = ""
                sSQL = ""

                ' The grids and both GL combos are cleared first, so calling LoadForm again does
                ' not duplicate rows or items.
                Me.dgChecks.ClearDG()
                Me.dgDeposits.ClearDG()
                Me.cmbBankFeeGLAccount.Items.Clear()
                Me.cmbInterestGLAccount.Items.Clear()

                ' bloading stays True while the dates are set programmatically and until DoEvents
                ' has processed the resulting messages.
                bloading = True
                dtMonthEnd = System.DateTime.Today

                ' Moving to day 1 and then back one day gives the last day of the previous month.
                ' If today is the 15th, the result is the last day of the month before. In
                ' January, the year rolls back to December 31.
                dtMonthEnd = New System.DateTime(dtMonthEnd.Year, dtMonthEnd.Month, 1)
                dtMonthEnd = dtMonthEnd.AddDays(-1)

                Me.dtpStatementDate.Value = dtMonthEnd
                Me.dtpBankFeesPostDate.Value = dtMonthEnd
                Me.dtpInterestPostDate.Value = dtMonthEnd

                ' The Text of the two posting-date pickers is set to the short date string as well
                ' as their Value.
                Me.dtpBankFeesPostDate.Text = Me.dtpBankFeesPostDate.Value.ToShortDateString
                Me.dtpInterestPostDate.Text = Me.dtpInterestPostDate.Value.ToShortDateString

                If Me.btnAttachDocument.Visible Then SetupDocumentButton()
                Application.DoEvents()
                bloading = False

                ' A fresh mDS is created on each load. Each query below adds a table to it under
                ' its own name.
                mDS = New DataSet
                ' Current Balance
                If Not GetCurrentBalance(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                End If

                ' Interest and Fees
                GetInterestAndFees()

                ' reconciled balance
                sSQL = "EXEC GetReconciledBalance " & AlmeVo.xNullFunctions.iNull(mAccountID, 1)
                ' Any failed query from here on ends the load early. Later steps are skipped, but
                ' the timing is still logged.
                If Not DT.SelectFill(sSQL, "ReconciledBalance", mDS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                ' If several rows come back, the last one wins. If none do, mReconciledBalance
                ' keeps its previous value.
                For Each DR As DataRow In mDS.Tables("ReconciledBalance").Rows
                    mReconciledBalance = AlmeVo.xNullFunctions.decNull(DR("ReconciledBalance"))
                Next

                ' LAST RECONCILIATION
                sSQL = "EXEC GetLastAccountReconciliation " & AlmeVo.xNullFunctions.iNull(mAccountID, 1)
                If Not DT.SelectFill(sSQL, "LastAccountRecon", mDS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                For Each DR As DataRow In mDS.Tables("LastAccountRecon").Rows
                    mLastReconciliationID = AlmeVo.xNullFunctions.iNull(DR("ReconciliationID"))
                    mLastReconciledDate = AlmeVo.xNullFunctions.dNull(DR("ReconciliationDate"))
                    ' Dates earlier than the cutoff display as an empty string instead of the
                    ' date.
                    mLastReconciledDateString = IIf(mLastReconciledDate < New Date(2002, 1, 1), "", mLastReconciledDate.ToShortDateString)

                    ' These two IDs are matched against the GL account list below to preselect the
                    ' posting accounts used last time.
                    mLastInterestPostingCodeID = AlmeVo.xNullFunctions.iNull(DR("InterestGLAccountID"))
                    mLastBankFeePostingCodeID = AlmeVo.xNullFunctions.iNull(DR("BankFeeGLAccountID"))
                Next

                'load auto rec items
                sSQL = "EXEC LoadAutoRecItems " & AlmeVo.xNullFunctions.iNull(mAccountID, 1)
                If Not DT.SelectFill(sSQL, "AutoRecItems", mDS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                ' The user is asked about auto-rec only when saved items exist. Every other path
                ' sets bEnableAutoRecItems to False.
                If mDS.Tables("AutoRecItems").Rows.Count > 0 Then
                    If MsgBox("There are existing auto reconciliation items in the data, do you wish to enable auto reconciliation?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Auto-Rec") = MsgBoxResult.Yes Then

                        ' The popup is shown at 1x1 and then hidden, so it gets created without
                        ' appearing to the user.
                        fRecPopup = New frmReconciliationPopup(mDS.Tables("AutoRecItems"))
                        fRecPopup.Size = New Size(1, 1)
                        bEnableAutoRecItems = True
                        fRecPopup.Show()
                        Application.DoEvents()
                        fRecPopup.Visible = False

                        'load auto rec item popup settings
                        fRecPopupSettings = New frmReconciliationPopup.frmRecPopupSettings
                        fRecPopupSettings.LoadFormSettings(fRecPopupSettings)
                        ' An empty saved location means there are no stored settings. The popup is
                        ' then placed against the right edge of this form: with Me.Right = 1200
                        ' and a popup width of 300, x = 890.
                        If fRecPopupSettings.FormLocation <> Point.Empty Then
                            fRecPopup.Location = fRecPopupSettings.FormLocation
                            fRecPopup.Size = fRecPopupSettings.FormSize
                        Else
                            fRecPopup.Location = New Point(Me.Right - fRecPopup.Width - 10, Me.Top)
                        End If
                        ' The popup stays hidden after it is positioned.
                        fRecPopup.Visible = False

                    Else
                        bEnableAutoRecItems = False
                    End If
                Else
                    bEnableAutoRecItems = False
                End If


                ' Messages are pumped and this form is brought back to the front after the popup
                ' work.
                Application.DoEvents()
                Me.BringToFront()

                ' load the gl transactions
                LoadTransactions()


                ' GL Accounts
                sSQL = "EXEC LoadChartOfAccountsShort " & AlmeVo.xNullFunctions.iNull(mClientID, 1)
                If Not DT.SelectFill(sSQL, "GLAccounts", mDS, sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                Dim cboNone As SharedObjects.ComboObj
                Dim GLbo As SharedObjects.ComboObj
                Dim BankFeesBO As SharedObjects.ComboObj
                Dim ccbo As SharedObjects.ComboObj

                GLbo = Nothing
                BankFeesBO = Nothing

                ' Each combo gets its own <None> item with ID -1, and this item stays selected
                ' when no account matches the last posting ID.
                cboNone = New SharedObjects.ComboObj(-1, "<None>")
                Me.cmbBankFeeGLAccount.Items.Add(cboNone)
                BankFeesBO = cboNone

                cboNone = New SharedObjects.ComboObj(-1, "<None>")
                Me.cmbInterestGLAccount.Items.Add(cboNone)
                GLbo = cboNone

                For Each DR As DataRow In mDS.Tables("GLAccounts").Rows
                    ' Separate ComboObj instances are created for the two combos. If two rows
                    ' share an ID, the later row becomes the selection.
                    ccbo = New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(DR("AccountID")), AlmeVo.xNullFunctions.sNull(DR("DisplayName")))
                    Me.cmbBankFeeGLAccount.Items.Add(ccbo)
                    If ccbo.ID = mLastBankFeePostingCodeID Then
                        BankFeesBO = ccbo
                    End If

                    ccbo = New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(DR("AccountID")), AlmeVo.xNullFunctions.sNull(DR("DisplayName")))
                    Me.cmbInterestGLAccount.Items.Add(ccbo)
                    If ccbo.ID = mLastInterestPostingCodeID Then
                        GLbo = ccbo
                    End If
                Next

                If Not GLbo Is Nothing Then
                    ' The flag is held only around the programmatic selection, matching how the
                    ' interest text is set in GetInterestAndFees.
                    _suppressInterestNegativePrompt = True
                    Me.cmbInterestGLAccount.SelectedItem = GLbo
                    _suppressInterestNegativePrompt = False
                End If

                If Not BankFeesBO Is Nothing Then
                    Me.cmbBankFeeGLAccount.SelectedItem = BankFeesBO
                End If

                Dim DS As DataSet
                DS = New DataSet
                ' Load the CostCenters
                Me.cmbBankFeeCC.Items.Clear()
                ' The cost center <None> item uses ID 0, unlike the -1 used in the GL account
                ' combos.
                Me.cmbBankFeeCC.Items.Add(New SharedObjects.ComboObj(0, "<None>"))
                ' If the cost center load fails, sError is shown and the combo holds only
                ' <None>.
                If DT.SelectFill("EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID, 1), "CC", DS, sError) Then
                    For Each row As DataRow In DS.Tables("CC").Rows
                        ' Each entry is shown as "number - name", with null fields turned into
                        ' strings by sNull.
                        Me.cmbBankFeeCC.Items.Add(New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(row("CostCenterID")), AlmeVo.xNullFunctions.sNull(row("CostCenterNumber")) & " - " & AlmeVo.xNullFunctions.sNull(row("CostCenterName"))))
                    Next
                Else
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                End If


            Catch ex As Exception
                ' The exception is shown to the user and not rethrown, so the outer Fault logging
                ' is not reached on this path.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("LoadForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            ' Logs the fault and rethrows. The Finally block still records the elapsed time.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("LoadForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
#End Region

#Region "Auto Rec"
#End Region
End Class
