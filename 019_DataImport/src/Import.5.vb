' Two import routines share the class's input table mDTInput and its column definitions in
' mArDestCols. RunBudgetImport turns each input row into a budget line of monthly amounts and
' saves them all through one Budget object. RunImport builds an UPDATE and/or INSERT statement per
' row from each column's flags, resolving or adding lookup values and writing link-table rows once
' the main row's id is known. Both first reset mDTErrors to an empty copy of the input schema,
' then may replace mDTInput with a narrowed copy, so callers see the narrowed table afterwards.
' Each method times itself through MethodTimeLogger.
Imports System.Reflection
Imports CommonFunctions
Imports System.Data
Imports DevExpress.XtraGrid
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid


Partial Public Class Import

#Region " Members "

#End Region


    ''' <summary>
    ''' bAllowUpdates and bOnlyInsertNewRecords are accepted and logged but not read here; only the
    ''' row-selection arguments affect which rows are imported. Returns False with erMsg set when
    ''' Save fails or any exception is raised while processing.
    ''' </summary>
    Public Function RunBudgetImport(ByVal bAllowUpdates As Boolean, ByVal bOnlyInsertNewRecords As Boolean, ByVal bImportSpecific As Boolean, ByVal iStartingRow As Integer, ByVal iEndingRow As Integer, ByVal bIgnoreLast As Boolean, ByVal iIgnoreLastXRows As Integer, ByRef erMsg As String) As Boolean
        Dim sMethod As System.Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod, "AR.Data Import", New Object() {bAllowUpdates, bOnlyInsertNewRecords, bImportSpecific, iStartingRow, iEndingRow, bIgnoreLast, iIgnoreLastXRows, erMsg}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try

            Try

                ' Cloned before any narrowing, so the error table has the input's columns but no
                ' rows.
                mDTErrors = mDTInput.Clone()

                'This method imports 12 monthly budgeted amounts (column-based), not the budgeted item
                If bImportSpecific Or bIgnoreLast Then

                    Dim dtEvalInput As DataTable
                    dtEvalInput = mDTInput.Clone()

                    If bImportSpecific Then
                        ' iStartingRow and iEndingRow are 1-based and inclusive: rows 3 to 5 copy
                        ' indexes 2, 3 and 4. An index past the table's end throws, which the
                        ' inner Catch turns into erMsg and False.
                        For i As Integer = iStartingRow - 1 To iEndingRow - 1
                            dtEvalInput.Rows.Add(mDTInput.Rows(i).ItemArray)
                        Next
                    ElseIf bIgnoreLast Then
                        ' With 10 rows and iIgnoreLastXRows = 2 this copies indexes 0 to 7. If the
                        ' count to ignore is at least the row count, the loop body never runs and
                        ' the table ends up empty. bImportSpecific takes precedence when both
                        ' flags are set.
                        For i As Integer = 0 To mDTInput.Rows.Count - iIgnoreLastXRows - 1
                            dtEvalInput.Rows.Add(mDTInput.Rows(i).ItemArray)
                        Next
                    End If

                    ' Replaces the shared input table itself, not a local copy, so the narrowing
                    ' persists after this call.
                    mDTInput = dtEvalInput
                End If

                'load the budget def
                Dim bgObj As New Common_Objects.Budget

                bgObj.ClientID = mImportDef.ClientID
                bgObj.Year = mImportDef.Year
                bgObj.Name = mImportDef.BudgName


                Dim arMonths As New ArrayList
                Dim arBudgCols As New ArrayList
                Dim ixTicker As Integer = 0

                ' Walks twelve positions starting at the fiscal start month, wrapping past
                ' December by subtracting 12. With FYStartMonth = 7, mnth runs from 7 to 18: 7
                ' maps to "july" at position 0, 12 to "december" at 5, 13 to "january" at 6 and 18
                ' to "june" at 11.
                For mnth As Integer = mImportDef.FYStartMonth To mImportDef.FYStartMonth + 11
                    If mnth = 1 Or mnth - 12 = 1 Then
                        arBudgCols.Add("january")
                    ElseIf mnth = 2 Or mnth - 12 = 2 Then
                        arBudgCols.Add("february")
                    ElseIf mnth = 3 Or mnth - 12 = 3 Then
                        arBudgCols.Add("march")
                    ElseIf mnth = 4 Or mnth - 12 = 4 Then
                        arBudgCols.Add("april")
                    ElseIf mnth = 5 Or mnth - 12 = 5 Then
                        arBudgCols.Add("may")
                    ElseIf mnth = 6 Or mnth - 12 = 6 Then
                        arBudgCols.Add("june")
                    ElseIf mnth = 7 Or mnth - 12 = 7 Then
                        arBudgCols.Add("july")
                    ElseIf mnth = 8 Or mnth - 12 = 8 Then
                        arBudgCols.Add("august")
                    ElseIf mnth = 9 Or mnth - 12 = 9 Then
                        arBudgCols.Add("september")
                    ElseIf mnth = 10 Or mnth - 12 = 10 Then
                        arBudgCols.Add("october")
                    ElseIf mnth = 11 Or mnth - 12 = 11 Then
                        arBudgCols.Add("november")
                    ElseIf mnth = 12 Or mnth - 12 = 12 Then
                        arBudgCols.Add("december")
                    End If
                    ' arMonths holds 0 to 11 in the same order as arBudgCols, so a month name's
                    ' index in arBudgCols gives its position in the fiscal year rather than its
                    ' calendar number.
                    arMonths.Add(ixTicker)
                    ixTicker += 1
                Next

                For Each dr As DataRow In mDTInput.Rows

                    Dim bgLn As New Common_Objects.BudgetLine
                    Dim bgItmsColl As New List(Of Common_Objects.BudgetItem)

                    ' Lets the UI process pending messages between rows so a long import does not
                    ' freeze the window.
                    Application.DoEvents()

                    For Each col As Column In mArDestCols

                        Dim bProcessed As Boolean = False

                        ' Column names are compared trimmed and lowercased. AccountID and
                        ' CostCenterID are read through iNull with 0 as the fallback for null or
                        ' invalid values.
                        If col.SystemColName.Trim.ToLower = "accountid" Then
                            bgLn.AccountID = AlmeVo.xNullFunctions.iNull(dr(col.SystemColName), 0, True)
                        ElseIf col.SystemColName.Trim.ToLower = "january" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "february" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "march" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "april" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "may" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "june" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "july" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "august" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "september" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "october" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "november" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "december" Then
                            bProcessed = True
                        ElseIf col.SystemColName.Trim.ToLower = "costcenterid" Then
                            bgLn.CostCenterID = AlmeVo.xNullFunctions.iNull(dr(col.SystemColName), 0, True)
                        End If


                        ' Only the twelve month columns set bProcessed, so each one found in
                        ' mArDestCols yields exactly one BudgetItem for the current row.
                        If bProcessed Then
                            Dim bgItm As New Common_Objects.BudgetItem

                            bgItm.Amount = AlmeVo.xNullFunctions.decNull(dr(col.SystemColName), 0, True, Nothing)
                            ' Example: with FYStartMonth = 7, column "January" lowercases to
                            ' "january", found at index 6 of arBudgCols, so the item's Month is 6.
                            bgItm.Month = CInt(arMonths.Item(arBudgCols.IndexOf(col.SystemColName.ToLower)))

                            bgItmsColl.Add(bgItm)

                        End If

                    Next

                    ' A row with no month columns leaves BudgetItems as the BudgetLine created it.
                    If bgItmsColl.Count > 0 Then
                        bgLn.BudgetItems = bgItmsColl
                    End If

                    ' A row whose AccountID is missing, null or not positive is dropped without
                    ' being logged.
                    If bgLn.AccountID > 0 Then
                        bgObj.BudgetLines.Add(bgLn)
                    End If
                Next

                ' If no row produced a line, nothing is saved and the method still returns True.
                ' When Save fails, erMsg carries whatever Save put into it.
                If bgObj.BudgetLines.Count > 0 Then
                    If bgObj.Save(erMsg) = False Then
                        Return False
                    End If

                End If
            Catch ex As Exception
                ' Any exception during row selection or line building is reported through erMsg
                ' rather than thrown.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Only exceptions that escape the inner handler reach this point; they are logged as
            ' faults and rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            ' Runs on every exit, including the early Return False paths, so elapsed time is
            ' always logged.
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(sMethod, stopWatch.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function

    ''' <summary>
    ''' Per-row SQL failures are logged and the loop continues. The method returns False only when
    ''' an exception occurs or when a new lookup value cannot be inserted even without ClientID.
    ''' </summary>
    Public Function RunImport(ByVal ClientID As Integer, ByVal bAllowUpdates As Boolean, ByVal bOnlyInsertNewRecords As Boolean, ByVal bImportSpecific As Boolean, ByVal iStartingRow As Integer, ByVal iEndingRow As Integer, ByVal bIgnoreLast As Boolean, ByVal iIgnoreLastXRows As Integer, ByRef erMsg As String) As Boolean
        Dim sMethod As System.Reflection.MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod, "AR.Data Import", New Object() {ClientID, bAllowUpdates, bOnlyInsertNewRecords, bImportSpecific, iStartingRow, iEndingRow, bIgnoreLast, iIgnoreLastXRows, erMsg}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try

            Try

                mDTErrors = mDTInput.Clone()

                Dim sql As String = ""

                If bImportSpecific Or bIgnoreLast Then

                    Dim dtEvalInput As DataTable
                    dtEvalInput = mDTInput.Clone()

                    If bImportSpecific Then
                        For i As Integer = iStartingRow - 1 To iEndingRow - 1
                            dtEvalInput.Rows.Add(mDTInput.Rows(i).ItemArray)
                        Next
                    ElseIf bIgnoreLast Then
                        For i As Integer = 0 To mDTInput.Rows.Count - iIgnoreLastXRows - 1
                            dtEvalInput.Rows.Add(mDTInput.Rows(i).ItemArray)
                        Next
                    End If

                    mDTInput = dtEvalInput
                End If

                ' Each row starts with empty SQL fragments. Table name, identity column and key
                ' column are rediscovered from mArDestCols for every row.
                For Each dr As DataRow In mDTInput.Rows

                    Dim bGoToNextRow As Boolean = False

                    Dim sqlUpdateCols As String = ""
                    Dim sqlUpdateWhereClause As String = ""
                    Dim sqlInsertCols As String = ""
                    Dim sqlInsertVals As String = ""
                    Dim bImportLinkTables As Boolean = False

                    Dim tblName As String = ""
                    Dim identityColName As String = ""
                    Dim uniqueKeyColName As String = ""

                    Dim arLinkTables As New ArrayList

                    For Each col As Column In mArDestCols
                        ' Once a required column fails, the remaining columns of the row are
                        ' skipped. The loop keeps iterating, but adds nothing further to the SQL.
                        If bGoToNextRow = False Then

                            ' The table name comes from the first column; the TableName of later
                            ' columns is ignored.
                            If tblName = "" Then tblName = col.TableName

                            ' If several columns carry the same flag, the last one wins.
                            If col.IsIdentity Then identityColName = col.SystemColName

                            If col.IsSecondaryKey Then uniqueKeyColName = col.SystemColName

                            ' Key columns go into the insert list and the WHERE clause but never
                            ' into SET, so an update cannot change the values it matched on. The
                            ' first key also adds the soft-delete filter, so updates and lookups
                            ' only touch rows not marked IsDeleted.
                            If col.IsUnique Or col.IsSecondaryKey Then

                                sqlInsertCols &= IIf(sqlInsertCols = "", "(", ",") & col.SystemColName
                                sqlInsertVals &= IIf(sqlInsertVals = "", "(", ",") & col.GetDataInput(dr)

                                If sqlUpdateWhereClause = "" Then
                                    sqlUpdateWhereClause = " WHERE " & col.SystemColName & " = " & col.GetDataInput(dr) & " AND (IsDeleted = 0 OR IsDeleted IS NULL)"
                                Else
                                    sqlUpdateWhereClause &= " AND " & col.SystemColName & " = " & col.GetDataInput(dr)
                                End If

                            Else

                                ' Ordinary visible, non-identity, non-lookup columns are both
                                ' inserted and updated with the row's value as GetDataInput
                                ' formats it.
                                If col.IsHidden = False And col.IsLinkTable = False And col.IsIdentity = False And col.IsCombo = False Then

                                    sqlInsertCols &= IIf(sqlInsertCols = "", "(", ",") & col.SystemColName
                                    sqlInsertVals &= IIf(sqlInsertVals = "", "(", ",") & col.GetDataInput(dr)

                                    sqlUpdateCols &= IIf(sqlUpdateCols = "", " SET ", ",") & col.SystemColName & " = " & col.GetDataInput(dr)

                                ElseIf col.IsHidden = False And col.IsIdentity = False And col.IsCombo = True Then

                                    ' A lookup column whose value does not resolve to a positive
                                    ' id is matched by its display text against the lookup table.
                                    If AlmeVo.xNullFunctions.iNull(col.GetDataInput(dr), 0, True) <= 0 Then

                                        Dim bFound As Boolean = False

                                        If Not (col.ComboTable Is Nothing) Then
                                            Dim drCombo As DataRow()
                                            ' Takes only the first matching row and writes its id
                                            ' back into the input row, so the GetDataInput calls
                                            ' below return that id.
                                            drCombo = col.ComboTable.Select(col.ComboTableDataField & " = " & AlmeVo.xNullFunctions.sNull(col.GetDisplayDataForThisColumn(dr), 1, True))
                                            For Each drc As DataRow In drCombo
                                                dr.Item(col.SystemColName) = AlmeVo.xNullFunctions.iNull(drc(col.ComboTableIDField), 0, True)
                                                bFound = True
                                                Exit For
                                            Next
                                        End If

                                        If col.AllowComboAdd And bFound = False Then
                                            Dim sNew As String = ""
                                            ' Reading the display column can throw, for example
                                            ' when the input lacks that column. A required column
                                            ' then logs the row and skips it; otherwise sNew stays
                                            ' empty and no lookup value is added.
                                            Try
                                                sNew = AlmeVo.xNullFunctions.sNull(dr(col.DisplayColumnName), 0, True)
                                            Catch ex As Exception
                                                If col.IsRequired Then
                                                    LogRowAsError(dr, "", "Column: " & col.DisplayColumnName & " has invalid data and is a required field. Row cannot be imported.")
                                                    bGoToNextRow = True
                                                End If
                                            End Try

                                            If Not sNew = "" Then
                                                'add the missing reference
                                                Dim iNew As Integer
                                                sql = "INSERT INTO " & col.ComboTableName & "(" & col.ComboTableDataField & ") VALUES (" & AlmeVo.xNullFunctions.sNull(sNew, 1, True) & ")"
                                                sql = "INSERT INTO " & col.ComboTableName & "(" & col.ComboTableDataField & ",ClientID) VALUES (" & AlmeVo.xNullFunctions.sNull(sNew, 1, True) & "," & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ")"
                                                ' The insert is first tried with ClientID and, if
                                                ' that fails, retried without it. If both fail, the
                                                ' whole import stops with erMsg set, and statements
                                                ' already run for earlier rows are not undone here.
                                                If Globals.DT.InsertUnique(sql, erMsg, iNew) = False Then
                                                    sql = "INSERT INTO " & col.ComboTableName & "(" & col.ComboTableDataField & ") VALUES (" & AlmeVo.xNullFunctions.sNull(sNew, 1, True) & ")"
                                                    If Globals.DT.InsertUnique(sql, erMsg, iNew) = False Then
                                                        Return False
                                                    End If
                                                End If

                                                ' The new lookup id replaces the text in the input
                                                ' row, so the main row's SQL uses the id.
                                                dr(col.SystemColName) = iNew

                                                'add the new value to the DT
                                                Dim drNew As DataRow = col.ComboTable.NewRow
                                                ' Caching the new value in ComboTable lets later
                                                ' rows with the same text find it through Select
                                                ' instead of inserting it again. AcceptChanges then
                                                ' marks the cached row as unchanged.
                                                drNew.Item(col.ComboTableDataField) = AlmeVo.xNullFunctions.sNull(col.GetDisplayDataForThisColumn(dr), 0, True)
                                                drNew.Item(col.ComboTableIDField) = iNew

                                                col.ComboTable.Rows.Add(drNew)
                                                col.ComboTable.AcceptChanges()

                                            End If

                                        Else

                                            If col.IsRequired Then
                                                LogRowAsError(dr, "", "Column: " & col.DisplayColumnName & " has invalid data and is a required field. Row cannot be imported.")
                                                bGoToNextRow = True
                                            End If
                                        End If

                                    End If

                                    ' Link-table lookups are not written to the main table. They
                                    ' are remembered, once per column, so that junction rows can
                                    ' be written after the main row's id is known.
                                    If Not col.IsLinkTable Then
                                        sqlInsertCols &= IIf(sqlInsertCols = "", "(", ",") & col.SystemColName
                                        sqlInsertVals &= IIf(sqlInsertVals = "", "(", ",") & col.GetDataInput(dr)
                                        sqlUpdateCols &= IIf(sqlUpdateCols = "", " SET ", ",") & col.SystemColName & " = " & col.GetDataInput(dr)
                                    Else
                                        bImportLinkTables = True
                                        If arLinkTables.Contains(col) = False Then
                                            arLinkTables.Add(col)
                                        End If

                                    End If
                                End If
                            End If

                        End If
                    Next

                    If bGoToNextRow = False Then
                        ' ClientID is always appended to the insert, whether or not any key
                        ' columns exist.
                        sqlInsertCols &= IIf(sqlInsertCols = "", "(", ",") & "ClientID"
                        sqlInsertVals &= IIf(sqlInsertVals = "", "(", ",") & ClientID

                        ' Only key columns populate the WHERE clause at this point, so bHasKey
                        ' means at least one unique or secondary key was present.
                        Dim bHasKey As Boolean = Not sqlUpdateWhereClause = ""

                        ' With no key, the WHERE clause matches any non-deleted row for this
                        ' client.
                        If sqlUpdateWhereClause = "" Then
                            sqlUpdateWhereClause = " WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & " AND (IsDeleted = 0 OR IsDeleted IS NULL)"
                        Else
                            sqlUpdateWhereClause &= " AND ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
                        End If

                        Dim iRA As Integer = 0
                        Dim iNew As Integer = 0

                        ' An update is attempted only with a key and with updates allowed. On
                        ' success, the identity is read back into iNew for the link-table step.
                        If bHasKey And bAllowUpdates Then

                            sql = "UPDATE " & tblName & sqlUpdateCols & sqlUpdateWhereClause
                            If Globals.DT.UpdateRA(sql, iRA, erMsg) = False Then
                                ' A failed update leaves iRA at 0, so the row falls through to the
                                ' insert path below.
                                LogRowAsError(dr, sql, erMsg)
                            Else
                                sql = "SELECT " & identityColName & " FROM " & tblName & sqlUpdateWhereClause
                                Globals.DT.SelectScalarInteger(sql, iNew, erMsg)
                            End If
                        End If

                        Dim bInsertRec As Boolean = False

                        ' Reached when there is no key, updates are disallowed, the update failed,
                        ' or it matched no rows.
                        If iRA <= 0 Then

                            If bOnlyInsertNewRecords Then

                                'check and see if it's there before we insert because the user may have a matching column set that 
                                'spans multiple fields (that aren't uniqueKey fields) and we want to allow for that            
                                'the bOnlyInsertNew is primarily used for junction table imports (i.e. Doc Pages, etc)
                                sql = "SELECT " & identityColName & " FROM " & tblName & sqlUpdateWhereClause
                                ' A positive iNew means a matching row already exists, so the
                                ' insert is skipped but iNew is still used for link rows.
                                Globals.DT.SelectScalarInteger(sql, iNew, erMsg)
                                If iNew <= 0 Then
                                    bInsertRec = True
                                End If
                            Else
                                bInsertRec = True
                            End If

                            If bInsertRec Then
                                'perform the insert
                                sql = "INSERT INTO " & tblName & sqlInsertCols & ") VALUES " & sqlInsertVals & ")"
                                ' InsertUnique returns the new identity in iNew, which is written
                                ' back into the input row when an identity column is known.
                                If Globals.DT.InsertUnique(sql, erMsg, iNew) = False Then
                                    LogRowAsError(dr, sql, erMsg)
                                Else
                                    If Not identityColName = "" Then
                                        dr.Item(identityColName) = iNew
                                    End If
                                End If

                            End If
                        End If

                        ' Link rows are written only when the main row's id is known from the
                        ' update, the existence check or the insert.
                        If bImportLinkTables And iNew > 0 Then
                            For Each col As Column In arLinkTables
                                ' The UPDATE assigns the key to its own value, so its affected-row
                                ' count acts as an existence test. For example, with iNew 42 and
                                ' lookup id 7, an existing (42, 7) pair counts as found; otherwise
                                ' the pair is inserted.
                                sql = "UPDATE " & col.LinkTableName & " SET " & col.LinkTableMyKeyField & " = " & iNew & " WHERE " & col.LinkTableMyKeyField & " = " & iNew & " AND " & col.LinkTableForeignKeyField & " = " & AlmeVo.xNullFunctions.iNull(dr.Item(col.SystemColName), 1, True)
                                ' iRA is reused here and overwritten for each link column.
                                Globals.DT.UpdateRA(sql, iRA, erMsg)

                                If iRA <= 0 Then
                                    sql = "INSERT INTO " & col.LinkTableName & "(" & col.LinkTableMyKeyField & "," & col.LinkTableForeignKeyField & ") VALUES (" & AlmeVo.xNullFunctions.iNull(iNew, 1, True) & "," & AlmeVo.xNullFunctions.iNull(dr.Item(col.SystemColName), 1, True) & ")"
                                    If Not Globals.DT.ExecuteSQL(sql, erMsg, Nothing) Then
                                        LogRowAsError(dr, sql, erMsg)
                                    End If
                                End If
                            Next
                        End If

                    End If

                Next
            Catch ex As Exception
                ' Exceptions from any row, such as an out-of-range row index, abort the remaining
                ' rows and are reported through erMsg.
                erMsg = ex.Message
                Return False
            End Try
            ' True is returned even when individual rows were passed to LogRowAsError.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            ' Timing is logged on every exit path, including the Return False branches.
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(sMethod, stopWatch.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function


End Class
