' Checks, totals, saves and restores the billing entries held in the grid gvmain and in the
' "Master" table of mDSClients. ValidateInput walks the grid rows before posting and stops at the
' first row missing required data, focusing that row. It then asks about held accounts and stores
' the answers in form fields. CalculateTotals rebuilds the batch count and signed total labels
' from each row's posting code. The save and restore toolbar handlers write the Master table to
' XML with its schema and read it back; restore then reloads each client's child data and rebuilds
' the grid's lookup editors from the Owners, PC, CC, TA and GRP tables.
#Region "Imports..."
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Reflection
Imports System.Xml
Imports AlmeVo.Functions
Imports CaliberData
Imports CaliberData.PostingCodeData
Imports CaliberData.CostCenterData
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo.Enums
Imports SharedObjects
Imports AlmeVo
Imports LoggingService
Imports Validation
#End Region

Partial Public Class frmBilling
    Inherits DevExpress.XtraEditors.XtraForm

#Region "SessionCode..."

    ''' <summary>
    ''' Returns True only when every row with a client passes all checks, in order: account,
    ''' transaction account, posting code, posting date, amount, closed period, posting-limit
    ''' window, forced cost center. On the first failure it shows a message, focuses the row where
    ''' it can, and returns False without checking later rows. The pattern of Enter, stopwatch,
    ''' Fault with rethrow, and Log in Finally is repeated by every method here.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim lHasDoNotAcceptAccounts As Boolean
        Dim lHasAccountingHoldAccounts As Boolean
        Dim lStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            lHasDoNotAcceptAccounts = False
            lHasAccountingHoldAccounts = False
            ' The validator is created on each call, so dates the user confirms below are kept
            ' only for this validation pass.
            Dim lDateValidation As DateValidation = New DateValidation(Globals.gMgmtCO.PostingLimitDays)
            If gvmain.RowCount > 0 Then
                ' First pass covers required fields and period rules. The hold-status scan in the
                ' second loop runs only if every row gets through this loop.
                For lRowIndex As Integer = 0 To gvmain.RowCount - 1
                    Dim lDataRow As DataRow = gvmain.GetDataRow(lRowIndex)
                    If lDataRow IsNot Nothing Then
                        Dim lObjectValid As Boolean
                        lObjectValid = True
                        ' A row whose client value is zero or below is treated as an empty line
                        ' and skipped by every check in this pass.
                        If xNullFunctions.iNull(lDataRow.Item("Client Name"), 0, True) <= 0 Then
                            lObjectValid = False
                        End If
                        If lObjectValid Then
                            If xNullFunctions.iNull(lDataRow.Item("Account #"), 0, True) <= 0 Then
                                MsgBox("All entries must have a unit account specified, transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                ' IndexOf gives the row's position in the underlying table, and
                                ' GetRowHandle maps that data-source index to the grid handle.
                                ' This way the offending row is focused even when the grid is
                                ' sorted or filtered.
                                gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                gvmain.SelectRow(gvmain.FocusedRowHandle)
                                ValidateInput = False
                                Exit Function
                            End If
                            If xNullFunctions.iNull(lDataRow.Item("Transaction Account"), 0, True) <= 0 Then
                                MsgBox("All entries must have a transaction account specified, transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                gvmain.SelectRow(gvmain.FocusedRowHandle)
                                ValidateInput = False
                                Exit Function
                            End If
                            ' Earlier we were checking the posting code to be non zero; 
                            ' consequently no validation was done if the posting code had 
                            ' not been chosen by the user. 
                            ' As per the latest requirement - Posting Code should be selected
                            ' by the user before posting a billing change.
                            ' Hence we are removing the posting code 0 check.
                            If xNullFunctions.iNull(lDataRow.Item("Posting Code"), 0, True) <= 0 Then
                                MsgBox("All entries must have a posting code specified, transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                gvmain.SelectRow(gvmain.FocusedRowHandle)
                                ValidateInput = False
                                Exit Function
                            End If

                            ' Any posting date on or before the literal cut-off date counts as not
                            ' entered, so an empty value read as a minimal date fails here.
                            If CDate(xNullFunctions.dNull(lDataRow.Item("Posting Date"), 0, True)) <= #1/1/2000# Then
                                MsgBox("All entries must have a posting date specified, transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                gvmain.SelectRow(gvmain.FocusedRowHandle)
                                ValidateInput = False
                                Exit Function
                            End If
                            ' Zero and negative amounts are rejected with separate messages. For
                            ' example, 0 reports a missing amount and -25 reports a non-positive
                            ' amount.
                            Dim lAmount As Decimal = xNullFunctions.decNull(lDataRow("Amount"), 0, True)
                            If lAmount = 0 Then
                                MsgBox("All entries must have an amount specified, transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                gvmain.SelectRow(gvmain.FocusedRowHandle)
                                ValidateInput = False
                                Exit Function
                            ElseIf lAmount < 0 Then
                                MsgBox("All entries must have a positive amount specified, transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                gvmain.SelectRow(gvmain.FocusedRowHandle)
                                ValidateInput = False
                                Exit Function
                            End If

                            Dim lPostingDate As DateTime = CDate(xNullFunctions.dNull(lDataRow.Item("Posting Date"), 0, True))

                            ' When the client's AR period for this date is closed,
                            ' ClosedPeriodMsgBox decides whether posting may go on. If it returns
                            ' False, validation fails on this row.
                            If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(CInt(xNullFunctions.iNull(lDataRow.Item("Client Name"), 0, True)), Enums.ClosingTypes.ARClosed, lPostingDate) Then
                                If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                                    gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                    gvmain.SelectRow(gvmain.FocusedRowHandle)
                                    ValidateInput = False
                                    Exit Function
                                End If
                            End If

                            ' A date outside the PostingLimitDays window relative to today is not
                            ' rejected outright. The user is asked, and answering No ends
                            ' validation with False without refocusing the row.
                            If Not lDateValidation.ValidateDate(lPostingDate, Date.Today) Then
                                If MsgBox(lDateValidation.ErrorMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                                    ' A confirmed date is recorded in this call's AllowedDates
                                    ' list.
                                    lDateValidation.AllowedDates.Add(lPostingDate)
                                Else
                                    ValidateInput = False
                                    Exit Function
                                End If
                            End If

                            ' Cost centers are only required for clients whose settings force
                            ' them. A cost center value of exactly zero is what fails the check.
                            If SharedObjects.Globals.CCSettings.ForceCostCenters(CType(xNullFunctions.iNull(lDataRow.Item("Client Name"), 0, True), Integer)) Then
                                If xNullFunctions.iNull(lDataRow.Item("Cost Center"), 0, True) = 0 Then
                                    Dim lClientName As String = ""
                                    ' The client name is only used for the message. If several
                                    ' rows match, the last one wins; if none match, the name stays
                                    ' empty.
                                    Dim lClientRows() As DataRow = mDSClients.Tables("Clients").Select("ClientID = " & xNullFunctions.iNull(lDataRow.Item("Client Name"), 0, True))
                                    For lClientRowIndex As Integer = 0 To lClientRows.Length - 1
                                        lClientName = xNullFunctions.sNull(lClientRows(lClientRowIndex).Item("ClientName"), 0, True)
                                    Next
                                    MsgBox("A cost center must be specified for all entries for " & lClientName & ", transactions will not be posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    ' make the row which the user did not specify requried field visible
                                    gvmain.FocusedRowHandle = gvmain.GetRowHandle(lDataRow.Table.Rows.IndexOf(lDataRow))
                                    gvmain.SelectRow(gvmain.FocusedRowHandle)
                                    ValidateInput = False
                                    Exit Function
                                End If
                            End If

                        End If
                    End If
                Next
                ' Second pass over all rows, including rows without a client, to find owners on
                ' hold. Each flag only ever turns on here and is never reset within this call.
                For lRowControl As Integer = 0 To gvmain.RowCount - 1
                    Dim lDataRow As DataRow = gvmain.GetDataRow(lRowControl)
                    If lDataRow IsNot Nothing Then
                        Dim lUnitAccountID As Integer = 0
                        lUnitAccountID = xNullFunctions.iNull(lDataRow.Item("Account #"), 0, True)
                        ' An account value of zero or less yields a lookup with no owners, so such
                        ' a row sets neither flag.
                        Dim lDSAccountOwners() As DataRow = mDSClients.Tables("Owners").Select("UnitAccountID = " & xNullFunctions.iNull(lUnitAccountID, 1, True))
                        For Each lRow In lDSAccountOwners
                            If xNullFunctions.bNull(lRow.Item("Hold"), 0, True) Then
                                lHasDoNotAcceptAccounts = True
                            End If
                            If xNullFunctions.bNull(lRow.Item("AccountingHold"), 0, True) Then
                                lHasAccountingHoldAccounts = True
                            End If
                            ' Only the first owner row found for the account is examined for Hold
                            ' and AccountingHold.
                            Exit For
                        Next
                    End If
                Next
            End If
            ' These prompts never make validation fail. A field is only written when its hold type
            ' was found, so otherwise it keeps whatever value it had before.
            If lHasAccountingHoldAccounts Then
                If MsgBox("There are entries for accounts that are in an 'Accounting Hold' status, do you wish to post transactions for those accounts?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    mPostPaymentsForAccountingHoldAccounts = True
                Else
                    mPostPaymentsForAccountingHoldAccounts = False
                End If
            End If
            If lHasDoNotAcceptAccounts Then
                If MsgBox("There are entries for accounts that are in a 'Do Not Accept Payment' delinquency status, do you wish to post payments for those accounts?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    mPostPaymentsForDoNotAcceptAccounts = True
                Else
                    mPostPaymentsForDoNotAcceptAccounts = False
                End If
            End If
            ' Reached after all rows pass, whatever the user answered to the hold prompts.
            ValidateInput = True

        Catch Ex As Exception
            ' Exceptions are logged and rethrown to the caller. The early Exit Function paths
            ' still run the Finally timing log.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            lStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), lStopwatch.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Function

#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' Counts only rows whose posting code resolves through GetPostingCode. Charge codes add the
    ''' row amount and all other types subtract it. For example, a 100 charge and a 30 non-charge
    ''' give a count of 2 and a total of 70.
    ''' </summary>
    Private Sub CalculateTotals()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", False)
        Dim lStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lBatchTotal As Decimal = 0.0
            Dim lBatchCount As Integer = 0
            ' Errors while reading rows or setting labels are absorbed by this inner Catch, so the
            ' outer handler does not see them and the labels may keep their previous text.
            Try
                For lRowIndex As Integer = 0 To gvmain.RowCount - 1
                    If gvmain.GetRow(lRowIndex) IsNot Nothing Then
                        ' A row with no posting code looks up code 0; if that returns Nothing, the
                        ' row adds to neither the count nor the total.
                        Dim lCurPostingCode As PostingCode = GetPostingCode(xNullFunctions.iNull(gvmain.GetRow(lRowIndex)("Posting Code"), 0, True))
                        If lCurPostingCode IsNot Nothing Then
                            lBatchCount += 1
                            If lCurPostingCode.Type = PostingCodeTypes.Charge Then
                                lBatchTotal += xNullFunctions.decNull(gvmain.GetRow(lRowIndex)("Amount"), 0, True)
                            Else
                                lBatchTotal -= xNullFunctions.decNull(gvmain.GetRow(lRowIndex)("Amount"), 0, True)
                            End If
                        End If
                    End If
                Next
                ' Currency is formatted with the optional arguments left at their defaults and "$"
                ' passed as the symbol.
                lblBatchCount.Text = lBatchCount.ToString
                lblBatchTotal.Text = Functions.FormatCurrency(lBatchTotal, , , , , "$")
            Catch Ex As Exception
            End Try
            Exit Sub
        Catch Ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            lStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), lStopwatch.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

#End Region

#Region "ToolBar Actions..."

    ''' <summary>
    ''' Saves only the Master table, which holds the entered rows, so a session file carries no
    ''' client child data. That data is rebuilt on restore.
    ''' </summary>
    Private Sub bbiSaveSession_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bbiSaveSession.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim lStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lSFD As SaveFileDialog = New SaveFileDialog()
            lSFD.AddExtension = True
            lSFD.DefaultExt = "clbrbill"
            ' The default name is built from today's month, day and year joined by hyphens without
            ' zero padding; the user can change it in the dialog.
            lSFD.FileName = "BillingEntry-" & DateTime.Today.Month & "-" & DateTime.Today.Day & "-" & DateTime.Today.Year & ".clbrbill"
            If lSFD.ShowDialog() = DialogResult.OK Then
                Try
                    Dim lDS As DataSet = New DataSet()
                    ' A copy is added because a DataTable can belong to only one DataSet, and
                    ' Master already belongs to mDSClients.
                    lDS.Tables.Add(mDSClients.Tables("Master").Copy())
                    ' WriteSchema embeds column definitions and types, which restore relies on by
                    ' reading with ReadSchema.
                    lDS.WriteXml(lSFD.FileName, XmlWriteMode.WriteSchema)
                    lDS.Dispose()
                Catch Ex As Exception
                    MsgBox("Save Failed: " & Ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Save Failed")
                    Exit Sub
                End Try
                MsgBox("Session Saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
            Exit Sub
        Catch Ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            lStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), lStopwatch.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid's Master rows with those in a chosen session file, then reloads child data
    ''' for each distinct client and rebinds the lookup editors. Any error inside is shown as a
    ''' message and the handler exits.
    ''' </summary>
    Private Sub bbiRestoreSession_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bbiRestoreSession.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Entry", New Object() {sender, e}, False)
        Dim lStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' The overwrite warning is only shown when the grid has a first row with data
                ' behind it; answering No leaves the current rows untouched.
                If gvmain.RowCount > 0 Then
                    If gvmain.GetRow(0) IsNot Nothing Then
                        If MsgBox("Reopening a session will remove any existing data that has been entered by the user.  Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
                Dim lOFD As OpenFileDialog = New OpenFileDialog()
                lOFD.Filter = "caliber billing files (*.clbrbill)|*.clbrbill"
                lOFD.CheckFileExists = True
                If lOFD.ShowDialog() = DialogResult.OK Then
                    Dim lDS As DataSet = New DataSet()
                    Dim lReaderSettings As XmlReaderSettings = New XmlReaderSettings()
                    ' Prohibiting DTDs and clearing the resolver stops the reader from processing
                    ' document type declarations or fetching external resources named in the file.
                    lReaderSettings.DtdProcessing = DtdProcessing.Prohibit
                    lReaderSettings.XmlResolver = Nothing
                    Using lReader As XmlReader = XmlReader.Create(lOFD.FileName, lReaderSettings)
                        lDS.ReadXml(lReader, XmlReadMode.ReadSchema)
                    End Using
                    ' Existing rows are cleared only after the file has been read.
                    mDSClients.Tables("Master").Rows.Clear()
                    ' ImportRow copies each row with its values and row state into the form's own
                    ' Master table, since rows cannot be moved between tables directly.
                    For Each lRow As DataRow In lDS.Tables("Master").Rows
                        mDSClients.Tables("Master").ImportRow(lRow)
                    Next
                    lDS.Dispose()
                    ' The set makes LoadClientChildren run once per client even when many rows
                    ' share a client, and rows without a client are left out.
                    Dim lClientIDs As HashSet(Of Integer) = New HashSet(Of Integer)()
                    For Each lRow As DataRow In mDSClients.Tables("Master").Rows
                        Dim lCheckInt As Integer = CInt(xNullFunctions.iNull(lRow.Item("Client Name"), 0, True))
                        If lCheckInt > 0 Then
                            lClientIDs.Add(lCheckInt)
                        End If
                    Next
                    ' The key output from LoadClientChildren is discarded; only its loading of
                    ' child tables into mDSClients is used here.
                    For Each lClientID In lClientIDs
                        Dim lRetKy As String = ""
                        LoadClientChildren(lClientID, lRetKy)
                    Next
                    ' Each lookup editor is rebuilt only when its source table exists and has
                    ' rows; otherwise the column keeps its current editor.
                    If mDSClients.Tables.Contains("Owners") AndAlso mDSClients.Tables("Owners").Rows.Count > 0 Then
                        gvmain.Columns("Owner Name").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "Owner", "UnitAccountID", "Owner Name")
                        gvmain.Columns("Address").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "Address", "UnitAccountID", "Address")
                        gvmain.Columns("Account #").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "AccountNumber", "UnitAccountID", "Account #")
                        gvmain.Columns("Prior Account #").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "PriorAccountNumber", "UnitAccountID", "Prior Account #")
                        gvmain.Columns("Unit Number").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "UnitNumber", "UnitAccountID", "Unit Number")
                    End If
                    If mDSClients.Tables.Contains("PC") AndAlso mDSClients.Tables("PC").Rows.Count > 0 Then
                        gvmain.Columns("Posting Code").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("PC"), "PostingCode", "PostingCodeID", "Posting Code")
                    End If
                    If mDSClients.Tables.Contains("CC") AndAlso mDSClients.Tables("CC").Rows.Count > 0 Then
                        gvmain.Columns("Cost Center").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("CC"), "CostCenter", "CostCenterID", "Cost Center")
                    End If
                    If mDSClients.Tables.Contains("TA") AndAlso mDSClients.Tables("TA").Rows.Count > 0 Then
                        ' Transaction Account Selection (reopening session)
                        gvmain.Columns("Transaction Account").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("TA"), "TAcctName", "TAcctID", "Transaction Account")
                    End If
                    If mDSClients.Tables.Contains("GRP") AndAlso mDSClients.Tables("GRP").Rows.Count > 0 Then
                        gvmain.Columns("Group Name").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("GRP"), "GroupName", "GroupID", "Group Name")
                        gvmain.Columns("Group Code").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("GRP"), "GroupCode", "GroupID", "Group Name")
                    End If
                    ' Redraws the grid so the imported rows show with the new lookup editors.
                    gvmain.RefreshData()
                End If
            Catch Ex As Exception
                ' Read, import or binding errors are reported to the user and not rethrown, so the
                ' outer Fault logging is not reached for them.
                MsgBox(Ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try
        Catch Ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)
            Throw
        Finally
            lStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), lStopwatch.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

#End Region

End Class
