' TestImport fills an in-memory input table from a raw data-file table so an import can be
' previewed and checked before it is saved. It takes one destination column at a time. For lookup
' (combo or link) columns it first loads the lookup table, then converts each data-file row's
' value into the matching input row. The arguments are stored in the class fields mArDestCols,
' mDTInput, mDTDataFile and mImportDef, and mDTInput is changed in place, so the caller sees every
' added column and row. Lockbox and ACH lookups also load the transaction-account tables used
' later when checking TAcctID. StepPB and SBTextChanged report progress throughout.
Imports System.IO, System.Data.OleDb, CaliberData.DataHelper.Schema
Imports System.Runtime.InteropServices
Imports AlmeVo.xNullFunctions
Imports CommonClasses.Columns
Imports ProResultData
Imports CommonObjects.Obvifen.Models.Common.Enums
Imports System.Reflection
Imports DataCore.Entities
Imports DataImport.Validations
Imports LoggingService
Imports CaliberData.DataHelper.SqlParam
Imports CaliberData.DataHelper.SqlParam.ParamList


Partial Public Class Import

#Region "Properties"

#Region "Handle Events"
    ''' <summary>
    ''' Raised once per processed destination column, once per data row within it, and once more
    ''' when the inner Catch handles a failure.
    ''' </summary>
    Public Event StepPB As StepPBEventHandler
    ''' <summary>
    ''' Carries the status text for the current column and row; an empty string is sent when the
    ''' import fails.
    ''' </summary>
    Public Event SBTextChanged As SBTextChangedEventHandler
#End Region

#Region "Variables"


#End Region

#End Region

#Region "Public Methods"

    'returns true if successful, false if any errors encountered.
    Public Function TestImport(ByVal ArDestCols As ArrayList, ByVal dtInput As DataTable, ByVal dtDataFile As DataTable, ByRef erMsg As String, ByVal ImportDef As ImportDefinition, Optional bAllowPriorAccountNumbers As Boolean = False, Optional iClientID As Integer = 0) As Boolean
        ' Records entry with the argument values; the matching elapsed-time entry is written in
        ' the Finally block, so every exit path is timed.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Data Import", New Object() {ArDestCols, dtInput, dtDataFile, erMsg, ImportDef, bAllowPriorAccountNumbers, iClientID}, True)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            ' In multiple billing import mode the client filter is dropped; with iClientID at 0,
            ' the unit-account query in the BillingRecords branch gets no ClientID clause, so
            ' accounts for every client load.
            If MultipleBillingImportMode Then
                iClientID = 0
            End If
            Dim DS As New DataSet
            Dim strSQL As String = ""
            ' Active clients are loaded once here and used later to fill each row's Client name
            ' from its ClientID; a failure here reaches the outer Catch, which logs and rethrows
            ' instead of returning False.
            Globals.DT.SelectFill("SELECT ClientID,ClientName FROM Clients WHERE IsDeleted = 0 ", "Clients", DS)

            ' DataTable and ArrayList are reference types, so everything done below to mDTInput
            ' and mDTDataFile changes the caller's tables; mArDestCols is replaced (not edited)
            ' when lockbox reordering happens.
            mArDestCols = ArDestCols
            mDTInput = dtInput
            mDTDataFile = dtDataFile
            mImportDef = ImportDef


            Dim bResult As Boolean = True 'used to determine if multiple billing import can import for multiple clients
            Try


                'If there are any columns in the mDTInput that are not defined with a type, then this new column gets added by default as a 
                'datetime column because of the function AddDataColNamesInput in Datafile.vb after this column is mapped properly by the user it is not deleted.
                'The code below checks for mDTInput date columns and attempts to change their type.
                For Each objColumn As Column In mArDestCols
                    ' Link-table columns get a String column under their display name, which is
                    ' later renamed to the system name; if a column of that name already exists,
                    ' Add throws and the inner Catch returns False.
                    If objColumn.IsLinkTable Then

                        mDTInput.Columns.Add(objColumn.DisplayColumnName, GetType(System.String))

                    End If

                    Select Case objColumn.DataType
                        Case Globals.DataTypes.dtDate
                            Try
                                ' The type change fails if the column is missing or already holds
                                ' data; that failure is ignored and the column keeps its current
                                ' type.
                                mDTInput.Columns.Item(objColumn.SystemColName).DataType = GetType(System.DateTime)
                            Catch ex As System.Exception

                            End Try
                    End Select
                Next
                ' Client is only added together with a newly added ClientID; if ClientID already
                ' exists without Client, no name is filled in later.
                If Not mDTInput.Columns.Contains("ClientID") Then
                    mDTInput.Columns.Add("ClientID", GetType(System.Int32))
                    If Not mDTInput.Columns.Contains("Client") Then
                        mDTInput.Columns.Add("Client", GetType(System.String))
                    End If
                End If
                ' Example: columns [AccountNumber, PostingCode, Amount] become [PostingCode,
                ' AccountNumber, Amount]; all other columns keep their relative order.
                If mImportDef.ImportTypeEnum = Globals.ImportTypes.Lockbox Then
                    'for lockbox the PostingCode columns come first
                    Dim _alColumns As New ArrayList
                    For Each objColumn As Column In mArDestCols
                        If objColumn.SystemColName = "PostingCode" Then
                            _alColumns.Add(objColumn)
                        End If
                    Next

                    For Each objColumn As Column In mArDestCols
                        If Not _alColumns.Contains(objColumn) Then
                            _alColumns.Add(objColumn)
                        End If
                    Next
                    mArDestCols = _alColumns
                End If

                ' Row index into both tables; it is reset to 0 for each destination column.
                Dim i As Integer = 0
                For Each DestCol As Column In mArDestCols
                    ' Columns with an empty display name get no lookup and no data.
                    If DestCol.DisplayColumnName = "" Then
                        'do nothing
                    Else
                        RaiseEvent SBTextChanged("Generating Data for " & DestCol.DisplayColumnName)
                        RaiseEvent StepPB()
                        Dim sData As String = ""

                        ' Lets the form repaint the status text and progress bar during long
                        ' loops.
                        System.Windows.Forms.Application.DoEvents()

                        ' Hidden columns and identity columns are skipped, except LotNumber, which
                        ' is processed even when it is an identity.
                        If DestCol.IsHidden = False And (DestCol.IsIdentity = False Or DestCol.SystemColName = "LotNumber") Then


                            If DestCol.IsLinkTable Then

                                ' Renames the column added earlier to the system name, so values
                                ' written below by SystemColName go into it; nothing is renamed if
                                ' the system-name column already exists.
                                If mDTInput.Columns.Contains(DestCol.DisplayColumnName) And Not mDTInput.Columns.Contains(DestCol.SystemColName) Then
                                    mDTInput.Columns(DestCol.DisplayColumnName).ColumnName = DestCol.SystemColName
                                End If

                                ' Lookup tables load only when ComboTable is still Nothing, so a
                                ' Column object that was already filled reuses its data; table
                                ' names containing "accounts" also bring ClientID.
                                If DestCol.ComboTable Is Nothing Then
                                    If DestCol.ComboTableName.Trim.ToLower.IndexOf("accounts") > -1 Then
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & ",ClientID" & " FROM " & DestCol.ComboTableName
                                    Else
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & " FROM " & DestCol.ComboTableName
                                    End If

                                    If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    End If
                                End If
                            ElseIf DestCol.IsCombo Then
                                If DestCol.ComboTable Is Nothing Then
                                    ' The first matching branch decides the lookup query. Lockbox
                                    ' or ACH with prior account numbers allowed adds
                                    ' PriorAccountNumber, AccountNumber2 and ClientID, so account
                                    ' matching can use the older numbers too.
                                    If (ImportProc.ImportTypeEnum = Globals.ImportTypes.Lockbox Or ImportProc.ImportTypeEnum = Globals.ImportTypes.ACH) And bAllowPriorAccountNumbers And DestCol.ComboTableName.Trim.ToLower.IndexOf("unitaccounts") > -1 Then
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & ",PriorAccountNumber, AccountNumber2 ,ClientID" & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0"
                                        ' The join is used only when the built text exactly
                                        ' matches this unit-account query; any other field names
                                        ' or spacing keep the generic query. The join leaves out
                                        ' accounts of deleted clients and adds GroupID.
                                        If strSQL = "SELECT UnitAccountID,AccountNumber,PriorAccountNumber, AccountNumber2 ,ClientID FROM UnitAccounts WHERE IsDeleted = 0" Then
                                            strSQL = "SELECT ua.UnitAccountID, ua.AccountNumber, ua.PriorAccountNumber, ua.AccountNumber2, ua.ClientID, ua.GroupID FROM UnitAccounts ua INNER JOIN Clients c ON c.ClientID = ua.ClientID WHERE ua.IsDeleted = 0 AND c.IsDeleted = 0"
                                        End If
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                        ' These two tables hold active transaction accounts and
                                        ' the client-to-transaction-account links with their
                                        ' defaults; the TAcctID check on each data row relies on
                                        ' the latter.
                                        mDTTransactionAccounts = New DataTable
                                        strSQL = "SELECT TAcctID FROM TransactionAccounts WHERE IsDeleted = 0"
                                        If Not Globals.DT.SelectFillTable(strSQL, mDTTransactionAccounts, erMsg, "TransactionAccounts") Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                        mDTClientTransactionAccounts = New DataTable
                                        strSQL = "EXEC [LoadAllClientTransactionAccounts]"
                                        If Not Globals.DT.SelectFillTable(strSQL, mDTClientTransactionAccounts, erMsg, "ClientTransactionAccounts") Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                        ' Gives each input row a place to hold the TAcctID taken
                                        ' from the data file.
                                        If Not mDTInput.Columns.Contains("TAcctID") Then
                                            mDTInput.Columns.Add("TAcctID", GetType(System.Int32))
                                        End If
                                    ElseIf ImportProc.ImportTypeEnum = Globals.ImportTypes.ACH And DestCol.ComboTableName.Trim.ToLower.IndexOf("unitaccounts") > -1 Then
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & ",PriorAccountNumber, AccountNumber2, ClientID" & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0"
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                    ElseIf ImportProc.ImportTypeEnum = Globals.ImportTypes.BillingRecords And DestCol.ComboTableName.Trim.ToLower.IndexOf("unitaccounts") > -1 Then
                                        If MultipleBillingImportMode Then
                                            iClientID = 0
                                        End If
                                        ' With iClientID above 0 only that client's accounts are
                                        ' loaded; with 0, accounts of all clients are loaded.
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & ", ClientID" & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0 " & IIf(iClientID > 0, " AND ClientID = " & iNull(iClientID, 1, True), "")
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                    ElseIf ImportProc.ImportTypeEnum = Globals.ImportTypes.Lockbox And DestCol.ComboTableName.Trim.ToLower.IndexOf("unitaccounts") > -1 Then
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & ",ClientID" & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0"
                                        If strSQL = "SELECT UnitAccountID,AccountNumber,ClientID FROM UnitAccounts WHERE IsDeleted = 0" Then
                                            strSQL = "SELECT ua.UnitAccountID, ua.AccountNumber, ua.ClientID FROM UnitAccounts ua INNER JOIN Clients c ON c.ClientID = ua.ClientID WHERE ua.IsDeleted = 0 AND c.IsDeleted = 0"
                                        End If
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                        mDTTransactionAccounts = New DataTable
                                        strSQL = "SELECT TAcctID FROM TransactionAccounts WHERE IsDeleted = 0"
                                        If Not Globals.DT.SelectFillTable(strSQL, mDTTransactionAccounts, erMsg, "TransactionAccounts") Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                        mDTClientTransactionAccounts = New DataTable
                                        strSQL = "EXEC [LoadAllClientTransactionAccounts]"
                                        If Not Globals.DT.SelectFillTable(strSQL, mDTClientTransactionAccounts, erMsg, "ClientTransactionAccounts") Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                        If Not mDTInput.Columns.Contains("TAcctID") Then
                                            mDTInput.Columns.Add("TAcctID", GetType(System.Int32))
                                        End If
                                    ElseIf DestCol.ComboTableName.Trim.ToLower = "postingcodes" Then
                                        strSQL = "SELECT pc.PostingCodeID, pc.PostingCode, pc.LockBoxCode, pc.ClientID" &
                                        " FROM PostingCodes pc " &
                                        " INNER JOIN Clients c ON c.ClientID = pc.ClientID " &
                                        " WHERE pc.IsDeleted = 0 AND c.IsDeleted = 0"
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                    ElseIf DestCol.ComboTableName = "Accounts" Then
                                        ' Accounts and cost centers are limited to the client on
                                        ' the import definition, not to iClientID.
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0 AND ClientID = " & iNull(mImportDef.ClientID, 1, True)
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If
                                    ElseIf DestCol.ComboTableName = "CostCenters" Then


                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0 AND ClientID = " & iNull(mImportDef.ClientID, 1, True)
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        End If

                                    Else
                                        ' The first query assumes an IsDeleted column; if it
                                        ' fails, the query is retried without the filter, and a
                                        ' message shows only if both fail.
                                        strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & " FROM " & DestCol.ComboTableName & " WHERE IsDeleted = 0"
                                        ' A failed lookup load only shows a message box;
                                        ' processing goes on with whatever ComboTable holds.
                                        If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                            strSQL = "SELECT " & DestCol.ComboTableIDField & "," & DestCol.ComboTableDataField & " FROM " & DestCol.ComboTableName
                                            If Not Globals.DT.SelectFillTable(strSQL, DestCol.ComboTable, erMsg, DestCol.ComboTableName) Then
                                                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                            End If
                                        End If
                                    End If
                                End If

                            End If

                            i = 0
                            ' Columns with no mapped source columns write no data.
                            If DestCol.SourceCols.Count > 0 Then
                                For Each dr As DataRow In mDTDataFile.Rows
                                    RaiseEvent SBTextChanged("Generating Data for " & DestCol.DisplayColumnName & " rows " & (i + 1).ToString & " of " & mDTDataFile.Rows.Count.ToString)
                                    RaiseEvent StepPB()
                                    Dim ddr As DataRow
                                    ' While the row counts differ, each data row adds a new input
                                    ' row; once they match, rows are reused by position. Example:
                                    ' input empty, file of 3 rows, so the first column adds 3 rows
                                    ' and later columns write into rows 0 to 2. If input started
                                    ' with 2 rows, the first column makes 5 and later columns keep
                                    ' adding.
                                    If mDTInput.Rows.Count <> mDTDataFile.Rows.Count Then
                                        ddr = mDTInput.NewRow
                                        mDTInput.Rows.Add(ddr)
                                    Else
                                        ddr = mDTInput.AsEnumerable.ElementAtOrDefault(i)
                                    End If
                                    sData = DestCol.GetDataForThisColumn(dr)
                                    ' This renames the Column object itself, so CostCenterID2
                                    ' values go into CostCenterID, and the new name stays for
                                    ' later rows and any later use of the same object.
                                    If DestCol.SystemColName.Trim = "CostCenterID2" Then
                                        DestCol.SystemColName = "CostCenterID"
                                    End If
                                    Select Case DestCol.DataType
                                        Case Globals.DataTypes.dtBool
                                            ddr.Item(DestCol.SystemColName) = bNull(sData)
                                        Case Globals.DataTypes.dtDate
                                            Try
                                                ' A value that cannot become a date is ignored, so a
                                                ' new row keeps DBNull in that cell.
                                                ddr.Item(DestCol.SystemColName) = dNull(sData)
                                            Catch ex As System.Exception

                                            End Try
                                        Case Globals.DataTypes.dtDecimal
                                            ddr.Item(DestCol.SystemColName) = decNull(sData)
                                            If DestCol.SystemColName = "CreditAmount" Then
                                                Try
                                                    ' CreditAmount is replaced by a two-decimal currency
                                                    ' string in the current culture's format; if the
                                                    ' column cannot take that string, the decimal value
                                                    ' written just before stays.
                                                    ddr.Item(DestCol.SystemColName) = FormatCurrency(decNull(sData), 2)
                                                Catch
                                                End Try

                                            End If
                                        Case Globals.DataTypes.dtInt
                                            ddr.Item(DestCol.SystemColName) = iNull(sData)
                                        Case Globals.DataTypes.dtString
                                            ' In string columns a lone "0" is stored as empty.
                                            If sData.ToString = "0" Then sData = ""
                                            ' String and untyped columns are created on demand, so
                                            ' a mapping may target a column the input table did
                                            ' not yet have.
                                            If Not ddr.Table.Columns.Contains(DestCol.SystemColName) Then ddr.Table.Columns.Add(DestCol.SystemColName, GetType(System.String))
                                            ddr.Item(DestCol.SystemColName) = sNull(sData)
                                        Case Else
                                            If Not ddr.Table.Columns.Contains(DestCol.SystemColName) Then ddr.Table.Columns.Add(DestCol.SystemColName, GetType(System.String))
                                            ddr.Item(DestCol.SystemColName) = sNull(sData)
                                    End Select
                                    If DestCol.IsCombo Then

                                        ' When the lookup ID and its display text use different
                                        ' names, the display text goes into its own column, added
                                        ' if missing.
                                        If DestCol.SystemColName <> DestCol.DisplayColumnName Then
                                            If (Not ddr.Table.Columns.Contains(DestCol.DisplayColumnName)) Then ddr.Table.Columns.Add(DestCol.DisplayColumnName)
                                            ddr.Item(DestCol.DisplayColumnName) = DestCol.GetDisplayDataForThisColumn(dr).Trim

                                        End If

                                        ' ClientID is copied only when both the data file and the
                                        ' input table have it; the name comes from the first
                                        ' matching active client, so a deleted or unknown client
                                        ' leaves Client unchanged.
                                        If dr.Table.Columns.Contains("ClientID") And ddr.Table.Columns.Contains("ClientID") Then
                                            ddr.Item("ClientID") = dr.Item("ClientID")
                                            If ddr.Table.Columns.Contains("Client") Then
                                                Dim drc As DataRow() = DS.Tables("Clients").Select("ClientID = " & iNull(ddr.Item("ClientID"), 1, True))
                                                For Each drcl As DataRow In drc
                                                    ddr.Item("Client") = sNull(drcl.Item("ClientName"))
                                                    Exit For
                                                Next
                                            End If
                                        End If
                                        If dr.Table.Columns.Contains("GroupID") And ddr.Table.Columns.Contains("GroupID") Then
                                            ddr.Item("GroupID") = dr.Item("GroupID")

                                        End If

                                        'BEGIN fix for breaking original TAcctID points to don't delete
                                        If dr.Table.Columns.Contains("TAcctID") And ddr.Table.Columns.Contains("TAcctID") And mImportDef.ImportTypeEnum = Globals.ImportTypes.Lockbox Then
                                            ddr.Item("TAcctID") = dr.Item("TAcctID")
                                            ' Any error here, such as the mapping table not being
                                            ' loaded in this call, is ignored and the copied
                                            ' TAcctID stays.
                                            Try
                                                If iNull(dr.Item("TAcctID"), , True) > 0 And iNull(dr.Item("ClientID"), , True) > 0 Then
                                                    If mDTClientTransactionAccounts.Select("TAcctID = " & iNull(dr.Item("TAcctID"), 1, True) & " AND ClientID = " & iNull(dr.Item("ClientID"), 1, True)).Length = 0 Then

                                                        Dim drs As DataRow() = mDTClientTransactionAccounts.Select("ClientID = " & iNull(dr.Item("ClientID"), 1, True) & " AND IsDefault =1")
                                                        For Each drTA As DataRow In drs
                                                            ddr.Item("TAcctID") = iNull(drTA.Item("TAcctID"))
                                                        Next


                                                    End If
                                                End If
                                            Catch
                                            End Try
                                        End If
                                        'END fix for breaking original TAcctID points to don't delete
                                    End If
                                    ' Moves to the next input row for the next data row.
                                    i += 1
                                Next
                            End If
                        End If

                    End If

                Next


                ' When bResult is False, the client columns are removed from the data-file table
                ' before returning.
                If Not bResult Then
                    If mDTDataFile.Columns.Contains("ClientID") Then
                        mDTDataFile.Columns.Remove("ClientID")
                    End If

                    If mDTDataFile.Columns.Contains("Client") Then
                        mDTDataFile.Columns.Remove("Client")
                    End If
                End If
            Catch ex As System.Exception
                ' A failure in the column loop clears the status, steps the progress bar once,
                ' returns the message through erMsg and returns False; columns and rows added
                ' before the failure stay in mDTInput.
                RaiseEvent SBTextChanged("")
                RaiseEvent StepPB()
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Reached only for failures outside the inner Try; they are logged and rethrown, so
            ' callers must handle both a False result and an exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs after every return or rethrow, so the elapsed time is always logged.
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

#End Region

End Class
