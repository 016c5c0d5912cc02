' Handles checking and unchecking entries in the list of billing imports. The first time an entry
' is checked, it loads the import process and the shared lookup tables, asks the user for options,
' and reads the source file. It then turns each source row into an ImportedTransactionRecord,
' raises AddRow for the rows it could match, and caches those rows on the entry. Checking the
' entry again replays the cached rows, and unchecking it raises RemoveSpecificRows with them.
' State lives in mdsClients, which holds Clients, the lookup tables loaded once, and an AOA table
' with one client's accounts at a time. Totals are recalculated after each fresh import.
Imports System.Data.SqlClient
Imports ControlsLib.TGGridViewExtensions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports SharedObjects
Imports System.Data.OleDb
Imports CaliberData.ConnectionHelper
Imports DevExpress.XtraSplashScreen
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports AlmeVo.Globals

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Methods"


    ''' <summary>
    ''' The checked-list item is read as a ComboImportObj whose DataRows field doubles as the cache
    ''' of rows already built from this import.
    ''' </summary>
    Private Sub clbImports_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbImports.ItemCheck
        ' Method timing is bracketed by this Enter call and the Log call in the outer Finally, so
        ' the elapsed time is recorded on every exit path.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Preview.Import", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim lSql As String = ""
                ' Used as a mode flag, not a count: 1 means one client chosen in the options
                ' dialog, and 2 means a multiple-client file where each row carries its own
                ' ClientID.
                Dim lClientCount As Integer = 1
                Dim lData As New CaliberData.Data(mCNString, mURL, mCNType)
                Application.DoEvents()
                Dim lErrorMessage As String = ""
                Dim lComboImportObj As ComboImportObj = clbImports.Items(e.Index)

                ' ItemCheck fires before the new state is applied, so NewValue is the state the
                ' user is moving to.
                If e.NewValue = CheckState.Checked Then
                    Cursor = Cursors.WaitCursor
                    Application.DoEvents()
                    ' Nothing means this import has not been built yet. A non-empty cached list
                    ' skips straight to replaying rows.
                    If lComboImportObj.DataRows Is Nothing Then
                        Try
                            Dim lImport As New DataImport.Import(Globals.gCore)
                            Dim lImportDT As DataTable = Nothing
                            ' Dropping any AOA table left by an earlier import makes the first row
                            ' of this import load addresses for its own client.
                            If mdsClients.Tables.Contains("AOA") Then mdsClients.Tables.Remove("AOA")

                            Dim lLoadedCustomProcess As Boolean = False
                            ' A tag holding an ImportDefinition object loads the process from that
                            ' object. Otherwise the fallback below loads it by the item's Text and
                            ' ID.
                            If lComboImportObj.ObjectTag IsNot Nothing AndAlso
                            TypeOf lComboImportObj.ObjectTag Is DataImport.ImportDefinition Then
                                lLoadedCustomProcess = True
                                If Not lImport.LoadImportProcessForBillingRecords(lComboImportObj.ObjectTag, lErrorMessage) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox("The existing import process failed to load for " &
                                    "the following reason: " & vbCrLf & lErrorMessage,
                                    MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                            End If

                            If Not lLoadedCustomProcess AndAlso Not lImport.LoadImportProcessForBillingRecords(lComboImportObj.Text, lComboImportObj.ID, lErrorMessage) Then
                                Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox("The existing import process failed to load for " &
                                       "the following reason: " & vbCrLf & lErrorMessage,
                                       MsgBoxStyle.Exclamation, gBrandName)
                                Exit Sub
                            End If

                            ' Only PostingCodes is tested, so posting codes, transaction accounts
                            ' and cost centers are treated as one set that is loaded together once
                            ' per dataset.
                            If Not mdsClients.Tables.Contains("PostingCodes") Then
                                lSql = "EXEC LoadAllPostingCodesShort"
                                If Not lData.SelectFill(lSql, "PostingCodes", mdsClients, lErrorMessage) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(lErrorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                                lSql = "EXEC LoadAllTransactionAccounts"
                                If Not lData.SelectFill(lSql, "TransactionAccounts", mdsClients, lErrorMessage) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(lErrorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                                lSql = "EXEC [LoadAllCostCenters]"
                                If Not lData.SelectFill(lSql, "CostCenters", mdsClients, lErrorMessage) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(lErrorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                            End If

                            Dim lBillingRecOptions As BillingRecordImportOptions = Nothing
                            ' The options dialog receives the dataset so it can offer the lookup
                            ' tables just loaded. Its chosen options and file location are read
                            ' back only when it returns OK.
                            Dim lBillingRecordImportOptions As New frmBillingRecordImportOptions(lImport.ImportFileLocation, lBillingRecOptions, lImport.ImportProc.ImportDefinitionID, mdsClients)

                            Cursor = Cursors.Default
                            Application.DoEvents()
                            If lBillingRecordImportOptions.ShowDialog() = DialogResult.OK Then
                                lBillingRecOptions = lBillingRecordImportOptions.BillingRecOptions
                                lImport.ImportFileLocation = lBillingRecordImportOptions.FileLocation
                                If lBillingRecordImportOptions.MultipleImport Then
                                    lClientCount = 2
                                    lImport.MultipleBillingImportMode = True
                                End If
                            Else
                                ' Cancelling leaves DataRows as Nothing, so checking the item
                                ' again starts the whole import over.
                                Exit Sub
                            End If
                            Cursor = Cursors.WaitCursor
                            Application.DoEvents()
                            ' The ClientID from the options is passed so the import can read the
                            ' source data for that client.
                            If Not lImport.LoadSourceDataForBillingRecords(lErrorMessage, lBillingRecOptions.ClientID) Then
                                Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox("The source data failed to load for " &
                                       "the following reason: " & vbCrLf & lErrorMessage,
                                       MsgBoxStyle.Exclamation, gBrandName)
                                Exit Sub
                            Else
                                lImportDT = lImport.FilledImportDataTable

                            End If

                            ' Finds the accounting basis of the client chosen in the dialog, using
                            ' 1 when the ClientID is null. If several rows match, the last one
                            ' wins; if none match, the basis stays Nothing.
                            Dim lBasisRows() As DataRow = mdsClients.Tables("Clients").Select("ClientID = " & iNull(lBillingRecOptions.ClientID, 1))
                            Dim lAccountingBasis As AccountingBasis = Nothing
                            For Each lRow As DataRow In lBasisRows
                                lAccountingBasis = iNull(lRow("ARBasis"))
                            Next


                            Dim lAddRows As New ArrayList
                            Dim lErrorRows As New ArrayList
                            Dim lErrorReasons As New ArrayList
                            For Each lDR As DataRow In lImportDT.Rows
                                Dim lRow As New ImportedTransactionRecord(0)
                                ' Multiple-client rows take client, basis, posting code and date
                                ' from the file itself, with a fixed ledger account. Single-client
                                ' rows take most values from the dialog options.
                                If lClientCount = 2 Then
                                    lRow.ClientID = iNull(lDR("ClientID"))
                                    ' The basis is overwritten per row, so in this mode each row
                                    ' gets its own client's ARBasis. It also carries over to later
                                    ' rows whose client is not found.
                                    Dim lClientRows() As DataRow = mdsClients.Tables("Clients").Select("ClientID = " & iNull(lRow.ClientID, 1))
                                    For Each lClientRow As DataRow In lClientRows
                                        lAccountingBasis = iNull(lClientRow("ARBasis"))
                                        lRow.ClientCode = sNull(lClientRow("ClientCode"))
                                        lRow.ClientName = sNull(lClientRow("ClientName"))
                                    Next
                                    ' Amounts are forced positive here, so a file value of -25.00
                                    ' becomes 25.00. The single-client branch keeps the sign as
                                    ' read.
                                    lRow.Amount = Math.Abs(decNull(lDR("Amount")))
                                    lRow.CostCenter = ""
                                    lRow.CostCenterID = Nothing
                                    If sNull(lDR("Description")) <> "" Then lRow.Description = sNull(lDR("Description"))
                                    ' A PostingCodeID that GetPostingCode cannot resolve leaves
                                    ' PostingCode as Nothing, which rejects the row further down.
                                    lRow.PostingCode = GetPostingCode(iNull(lDR("PostingCodeID")))
                                    lRow.PostingDate = dNull(lDR("PostingDate"))
                                    ' Any posting date earlier than 1 January 2001 is replaced by
                                    ' the fixed date literal.
                                    If lRow.PostingDate < #1/1/2001# Then lRow.PostingDate = #5/31/2018#
                                    lRow.Source = TransactionSources.Import
                                    lRow.SourceID = lImport.ImportProc.ImportDefinitionID
                                    lRow.TAcctID = 1
                                    lRow.TAcctName = "Primary Ledger"
                                    ' In this mode every row goes to transaction account 1 with
                                    ' payment type -1 instead of values chosen by the user.
                                    lRow.PaymentType = -1

                                    ' The numeric unit account ID falls back in order:
                                    ' UnitAccountNumber, then PriorAccountNumber, then
                                    ' AccountNumber2. Each fallback is tried only while the ID is
                                    ' still 0. The empty Catch blocks keep 0 if a column cannot be
                                    ' read.
                                    lRow.UnitAccountID = iNull(lDR("UnitAccountNumber"))

                                    If lRow.UnitAccountID = 0 Then
                                        Try
                                            lRow.UnitAccountID = iNull(lDR("PriorAccountNumber"))
                                        Catch ex As Exception

                                        End Try
                                    End If
                                    If lRow.UnitAccountID = 0 Then
                                        Try
                                            lRow.UnitAccountID = iNull(lDR("AccountNumber2"))
                                        Catch ex As Exception

                                        End Try
                                    End If

                                    ' The spaced column names supply the account number as text,
                                    ' in the same fallback order. It is used only to label the row
                                    ' if it fails.
                                    If lDR.Table.Columns.Contains("Unit Account Number") Then lRow.UnitAccountNumber = sNull(lDR("Unit Account Number"))
                                    If lRow.UnitAccountNumber = "" AndAlso lDR.Table.Columns.Contains("Prior Account Number") Then lRow.UnitAccountNumber = sNull(lDR("Prior Account Number"))
                                    If lRow.UnitAccountNumber = "" AndAlso lDR.Table.Columns.Contains("Account Number 2") Then lRow.UnitAccountNumber = sNull(lDR("Account Number 2"))
                                Else
                                    ' Client, ACH, cost center, posting code, transaction account
                                    ' and payment type all come from the options dialog and are
                                    ' the same for every row.
                                    lRow.ClientCode = lBillingRecOptions.ClientCode
                                    lRow.ClientID = lBillingRecOptions.ClientID
                                    lRow.ClientName = lBillingRecOptions.ClientName
                                    lRow.ACH = lBillingRecOptions.ACH
                                    lRow.Amount = decNull(lDR("Amount"))
                                    lRow.CostCenter = lBillingRecOptions.CostCenterName
                                    lRow.CostCenterID = lBillingRecOptions.CostCenterID
                                    ' A blank file description falls back to the description
                                    ' entered in the dialog.
                                    If sNull(lDR("Description")) <> "" Then lRow.Description = sNull(lDR("Description")) Else lRow.Description = lBillingRecOptions.Description
                                    lRow.PostingCode = lBillingRecOptions.PostingCode
                                    lRow.PostingDate = dNull(lDR("PostingDate"))
                                    lRow.Source = TransactionSources.Import
                                    lRow.SourceID = lImport.ImportProc.ImportDefinitionID
                                    lRow.TAcctID = lBillingRecOptions.TransactionAccountID
                                    lRow.TAcctName = lBillingRecOptions.TransactionAccount
                                    lRow.PaymentType = lBillingRecOptions.PaymentType
                                    ' Same numeric fallback chain as the multiple-client branch:
                                    ' UnitAccountNumber, then PriorAccountNumber, then
                                    ' AccountNumber2.
                                    lRow.UnitAccountID = iNull(lDR("UnitAccountNumber"))

                                    If lRow.UnitAccountID = 0 Then
                                        Try
                                            lRow.UnitAccountID = iNull(lDR("PriorAccountNumber"))
                                        Catch ex As Exception

                                        End Try
                                    End If
                                    If lRow.UnitAccountID = 0 Then
                                        Try
                                            lRow.UnitAccountID = iNull(lDR("AccountNumber2"))
                                        Catch ex As Exception

                                        End Try
                                    End If

                                    If lDR.Table.Columns.Contains("Unit Account Number") Then lRow.UnitAccountNumber = sNull(lDR("Unit Account Number"))
                                    If lRow.UnitAccountNumber = "" AndAlso lDR.Table.Columns.Contains("Prior Account Number") Then lRow.UnitAccountNumber = sNull(lDR("Prior Account Number"))
                                    If lRow.UnitAccountNumber = "" AndAlso lDR.Table.Columns.Contains("Account Number 2") Then lRow.UnitAccountNumber = sNull(lDR("Account Number 2"))
                                End If

                                lRow.RefNumber = sNull(lDR("RefNumber"))
                                ' AOA holds one client's accounts. It is reloaded whenever it has
                                ' no row for this record's client. For example, a file alternating
                                ' clients 5 and 7 reloads it on every switch. A client with no
                                ' accounts reloads it on every row.
                                If mdsClients.Tables.Contains("AOA") Then
                                    If mdsClients.Tables("AOA").Select("ClientID = " & iNull(lRow.ClientID, 1)).Count = 0 Then
                                        mdsClients.Tables.Remove("AOA")
                                    End If
                                End If
                                If Not mdsClients.Tables.Contains("AOA") Then
                                    lSql = "EXEC LoadAccountsOwnersAddresses " & iNull(lRow.ClientID, 1)
                                    If Not lData.SelectFill(lSql, "AOA", mdsClients, lErrorMessage) Then
                                        Cursor = Cursors.Default
                                        Application.DoEvents()
                                        MsgBox(lErrorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                        Exit Sub
                                    End If

                                End If
                                Dim lFoundUnit As Boolean = False
                                ' Matches on the numeric UnitAccountID. If several address rows
                                ' match, the values from the last one stay on the record.
                                Dim lUnitRows() As DataRow = mdsClients.Tables("AOA").Select("UnitAccountID = " & iNull(lRow.UnitAccountID, 1))
                                For Each lUnitRow As DataRow In lUnitRows
                                    lFoundUnit = True
                                    lRow.UnitAddress = sNull(lUnitRow("Address"))
                                    lRow.UnitID = iNull(lUnitRow("UnitID"))
                                    lRow.OwnerID = iNull(lUnitRow("OwnerID"))
                                    lRow.OwnerName = sNull(lUnitRow("Owner"))
                                Next
                                ' A row is kept only if its unit account was matched and a posting
                                ' code was resolved. Either failure sends it to the error list
                                ' with a reason.
                                Dim lCanAdd As Boolean = lFoundUnit
                                lRow.ARBasis = lAccountingBasis
                                If lRow.PostingCode Is Nothing Then lCanAdd = False
                                If lCanAdd Then
                                    ' Fresh rows are raised with False, while rows replayed from
                                    ' the cache further down are raised with True.
                                    RaiseEvent AddRow(lRow, False)
                                    lAddRows.Add(lRow)
                                Else
                                    ' The error label prefers the text account number, then the
                                    ' numeric ID, then "(blank)". For example, an empty number
                                    ' with ID 1043 shows as '1043'.
                                    Dim lErrorUnit As String = lRow.UnitAccountNumber
                                    If lErrorUnit = "" AndAlso lRow.UnitAccountID <> 0 Then lErrorUnit = lRow.UnitAccountID.ToString
                                    If lErrorUnit = "" Then lErrorUnit = "(blank)"
                                    Dim lErrorReason As String = ""
                                    If Not lFoundUnit Then lErrorReason = "Unit account '" & lErrorUnit & "' was not matched to an account for this client"
                                    If lRow.PostingCode Is Nothing Then
                                        ' When both checks fail, the two reasons are joined with
                                        ' "; " into one message.
                                        If lErrorReason <> "" Then lErrorReason &= "; "
                                        lErrorReason &= "No posting code could be resolved for this row"
                                    End If

                                    ' The source row and its reason are added at the same index,
                                    ' so the error table below can pair them by position.
                                    lErrorRows.Add(lDR)
                                    lErrorReasons.Add(lErrorReason)
                                End If
                            Next

                            ' Rows are cached only when at least one was added. An import that
                            ' matched nothing stays uncached and runs again on the next check.
                            If lAddRows.Count > 0 Then
                                lComboImportObj.DataRows = lAddRows
                            Else
                                MsgBox("No data could be found for the specified client.",
                                       MsgBoxStyle.Information, gBrandName)
                            End If

                            If lErrorRows.Count > 0 Then
                                MsgBox(lErrorRows.Count.ToString & " of " & lImportDT.Rows.Count.ToString & " rows failed to import and will NOT be included in this batch. The failed rows will now be displayed for review.",
                                       MsgBoxStyle.Exclamation, gBrandName)
                                ' Clone copies the columns but no rows. Failure Reason is appended
                                ' after them, so copying by index 0 to Columns.Count - 1 lines up
                                ' with the source.
                                Dim lErrorDT As DataTable = lImportDT.Clone
                                lErrorDT.TableName = "Errors"
                                lErrorDT.Columns.Add("Failure Reason", GetType(String))
                                For x As Integer = 0 To lErrorRows.Count - 1
                                    Dim lDR As DataRow = lErrorRows(x)
                                    Dim lR As DataRow = lErrorDT.NewRow
                                    For lC As Integer = 0 To lImportDT.Columns.Count - 1
                                        lR(lC) = lDR(lC)
                                    Next
                                    lR("Failure Reason") = sNull(lErrorReasons(x))
                                    lErrorDT.Rows.Add(lR)
                                Next
                                Dim lErrorView As New DataImport.frmErrorView(lErrorDT)
                                lErrorView.ShowDialog()
                            End If


                            ' The import process is saved back only when it has a positive
                            ' definition ID.
                            If lImport.ImportProc.ImportDefinitionID > 0 Then
                                If Not lImport.ImportProc.SaveProcess(lErrorMessage) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(lErrorMessage, MsgBoxStyle.Exclamation, gBrandName)
                                End If
                            End If

                            ' Totals are recalculated after the freshly built rows have been
                            ' raised.
                            CalculateTotals()
                        Catch ex As Exception
                            Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End Try
                    Else
                        ' Re-checking replays the cached records, so the file is not read again
                        ' and the dialog is not shown.
                        For Each lRow As ImportedTransactionRecord In CType(lComboImportObj.DataRows, ArrayList)
                            RaiseEvent AddRow(lRow, True)
                        Next
                    End If
                Else
                    ' Unchecking passes the cached list so only this import's rows are removed
                    ' from the preview.
                    RaiseEvent RemoveSpecificRows(CType(lComboImportObj.DataRows, ArrayList))
                End If

                lData.Dispose()
                lData = Nothing
            Catch ex As Exception
                ' Errors outside the import block, such as in replay or removal, are shown to the
                ' user instead of being raised.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Finally
                ' Runs on every path, including early exits, so the wait cursor never stays set.
                Cursor = Cursors.Default
                Application.DoEvents()
            End Try
        Catch ex As Exception
            ' Logs the fault with the method and rethrows it to the caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Preview.Import")
        End Try
    End Sub

#End Region

End Class
