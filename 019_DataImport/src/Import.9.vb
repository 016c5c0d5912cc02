' Loads import definitions and the destination column layout for billing, lockbox and
' auto-reconciliation imports, then reads spreadsheet data and checks it against that layout. The
' LoadImportProcess functions set mImportDef and call LoadDestinationImportProperties, which
' rebuilds mLockBoxDT and mImportDef.DestinationCols from the ImportParameters table. The
' LoadSourceData functions then read the workbook at mImportDef.ExcelPath, trim it with the
' definition's row options, rebuild arSourceCols, and hand everything to ReconcileSourcesAndDests
' and TestImport. Every LoadSourceData function except the auto-reconciliation one relies on an
' earlier call having filled mLockBoxDT and DestinationCols. Each function reports failure as
' False with erMsg set, and logs its timing on every exit.
Imports AlmeVo

Partial Public Class Import

#Region " Billing Record Imports "

    ''' <summary>
    ''' Stores a definition the caller has already loaded, then replaces its destination columns
    ''' with the billing-record layout from ImportParameters.
    ''' </summary>
    Public Function LoadImportProcessForBillingRecords(ByVal ImportDef As ImportDefinition, ByRef erMsg As String) As Boolean

        ' The argument array records erMsg as it was on entry, before any failure text is written
        ' to it.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {ImportDef, erMsg}, False)
        ' Started before the Try so the Finally block can log elapsed time on every exit path,
        ' including early returns.
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The inner handler turns any exception from the work into erMsg plus False. The outer
            ' handler only sees faults that escape it, logs them and rethrows.
            Try

                ' Must be set before LoadDestinationImportProperties runs, because that method
                ' reads mImportDef.DestinationCols to carry existing mappings onto the rebuilt
                ' columns.
                mImportDef = ImportDef

                ' The TableName of the ImportTypeObject built here becomes the name of mLockBoxDT
                ' and the TableName of every destination column.
                If Not LoadDestinationImportProperties(New ImportTypeObject(mImportDef.ImportDefinitionName, mImportDef.ImportTypeID, "", "", Globals.ImportTypes.BillingRecords), erMsg) Then Return False
                Return True

            Catch ex As Exception
                ' Callers learn of failure only through the return value and erMsg. Nothing is
                ' rethrown from here.
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            ' Throw with no argument rethrows the same exception with its stack trace intact.
            Throw
        Finally
            ' Runs on success, on early Return False, and on a rethrow alike.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh definition from a name and ID, loads it, then applies the MCB billing-record
    ''' destination layout.
    ''' </summary>
    Public Function LoadImportProcessForMcbBillingRecords(ByVal sImportDefName As String, ByVal iImportDefID As Integer, ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {sImportDefName, iImportDefID, erMsg}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' Replaces any previous definition, so columns mapped on the old one are not
                ' carried into the rebuilt layout.
                mImportDef = New ImportDefinition()
                mImportDef.ImportDefinitionName = sImportDefName
                ' Only the name and ID are filled before LoadProcess. The ImportTypeID used below
                ' is read only after LoadProcess returns.
                mImportDef.ImportDefinitionID = iImportDefID

                'Load the definition...
                If Not mImportDef.LoadProcess(erMsg) Then Return False

                ' Uses the ImportTypeID that the loaded definition now holds.
                If Not LoadDestinationImportProperties(New ImportTypeObject(mImportDef.ImportDefinitionName, mImportDef.ImportTypeID, "", "", Globals.ImportTypes.MCBBillingRecords), erMsg) Then Return False
                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the destination table and column list for one import type. Each ImportParameters
    ''' row becomes a Column and a string column in mLockBoxDT, and any source mapping from a
    ''' same-named existing destination column is copied across.
    ''' </summary>
    Private Function LoadDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {impType, erMsg}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' New columns collect here and are assigned to DestinationCols only at the end, so
                ' a failed query or exception leaves the old list in place.
                Dim arDestCols As New ArrayList
                Dim ds As DataSet
                Dim strSQL As String
                Dim dr As DataRow
                Dim oColumn As Column
                ds = New DataSet
                ds = New DataSet

                ' A new table is created on each call, which discards earlier rows and columns,
                ' even when the later query fails.
                mLockBoxDT = New DataTable
                mLockBoxDT.TableName = impType.TableName
                ' mLockBoxDT is added to the DataSet first, so ds.Tables(0) in the loop below
                ' refers to it and not to the ImportParameters table.
                ds.Tables.Add(mLockBoxDT)

                strSQL = ""
                strSQL = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID

                ' For one hard-coded username with type ID 4, the query also takes parameter rows
                ' stored under the negated ID. For example, it appends " OR ImportTypeID = -4".
                If SharedObjects.Globals.gUsr.Username = "sampleuser" AndAlso impType.ImportTypeID = 4 Then
                    strSQL &= " OR ImportTypeID = " & impType.ImportTypeID * -1
                End If

                ' On failure, erMsg holds the text from SelectFill. mLockBoxDT is already empty at
                ' this point, while DestinationCols is unchanged.
                If Not Globals.DT.SelectFill(strSQL, "ImportParameters", ds, erMsg) Then Return False

                ' Rows are handled in the order the query returns them. DisplayOrder is stored on
                ' each column but is not used for ordering here.
                For Each dr In ds.Tables("ImportParameters").Rows
                    oColumn = New Column
                    ' Each field goes through the xNullFunctions helper that matches its target
                    ' type.
                    oColumn.DataType = CType(xNullFunctions.iNull(dr("DataType")), Globals.DataTypes)
                    oColumn.TableName = ds.Tables(0).TableName
                    oColumn.SystemColName = xNullFunctions.sNull(dr("ImportColumnName"))
                    oColumn.DisplayColumnName = xNullFunctions.sNull(dr("ImportColDisplayName"))
                    oColumn.DisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"))
                    oColumn.IsRequired = xNullFunctions.bNull(dr("IsRequired"))
                    oColumn.IsUnique = xNullFunctions.bNull(dr("IsUnique"))
                    oColumn.IsHidden = xNullFunctions.bNull(dr("IsHidden"))
                    oColumn.IsCombo = xNullFunctions.bNull(dr("IsCombo"))
                    oColumn.IsIdentity = xNullFunctions.bNull(dr("IsIdentity"))
                    oColumn.IsSecondaryKey = xNullFunctions.bNull(dr("IsSecondaryKey"))
                    ' Taken from the row without conversion, so a null database value arrives as
                    ' DBNull.Value.
                    oColumn.DefaultNullValue = dr("DefaultNullValue")
                    oColumn.AllowComboAdd = xNullFunctions.bNull(dr("AllowComboAdd"))
                    oColumn.ComboTableName = xNullFunctions.sNull(dr("ComboTable"))
                    oColumn.IsLinkTable = xNullFunctions.bNull(dr("IsLinkField"))
                    oColumn.LinkTableName = xNullFunctions.sNull(dr("LinkTableName"))
                    oColumn.LinkTableMyKeyField = xNullFunctions.sNull(dr("LinkTableKeyName"))
                    oColumn.LinkTableForeignKeyField = xNullFunctions.sNull(dr("LinkTableFKName"))
                    oColumn.ComboTableIDField = xNullFunctions.sNull(dr("ComboTableIDField"))
                    oColumn.ComboTableDataField = xNullFunctions.sNull(dr("ComboTableDataField"))

                    arDestCols.Add(oColumn)

                    ' Looks for an existing destination column with the same SystemColName. For
                    ' example, if the old "Amount" column had sheet column "F3" as its source, the
                    ' new "Amount" column gets "F3" too.
                    For Each oCol As Column In mImportDef.DestinationCols
                        If oCol.SystemColName = oColumn.SystemColName Then
                            For Each col As Column In oCol.SourceCols
                                ' Source columns are added one by one to the new column's own
                                ' list, while the transforms below are assigned directly from the
                                ' old column.
                                oColumn.SourceCols.Add(col)
                            Next
                            oColumn.DestinationTransforms = oCol.DestinationTransforms
                            oColumn.TransformCompleteOutput = oCol.TransformCompleteOutput
                            ' Only the first match is used. A column with no match keeps an empty
                            ' source list.
                            Exit For
                        End If
                    Next

                    ' Every destination column is created as String whatever its DataType. If two
                    ' parameter rows share a name, both stay in the column list but the table gets
                    ' one column.
                    If Not mLockBoxDT.Columns.Contains(oColumn.SystemColName) Then
                        mLockBoxDT.Columns.Add(oColumn.SystemColName, GetType(System.String))
                    End If
                Next

                ' Destination columns absent from ImportParameters are dropped here, along with
                ' their mappings.
                mImportDef.DestinationCols = arDestCols
                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

#End Region

#Region " Lockbox Specific Routines "

    ''' <summary>
    ''' Reads the lockbox spreadsheet, shapes it, builds the source column list and runs TestImport
    ''' against the layout loaded earlier. It does not call LoadDestinationImportProperties itself,
    ''' so mLockBoxDT and DestinationCols must already be set.
    ''' </summary>
    Public Function LoadSourceDataForLockbox(ByRef erMsg As String, Optional ByVal bAllowPriorAccountNumbers As Boolean = False)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {erMsg, bAllowPriorAccountNumbers}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                Dim excl As New Common_Objects.ExcelData(mImportDef.ExcelPath)
                Dim ds As DataSet, dt As DataTable
                ds = New DataSet
                ' A read failure shows erMsg in a message box, and execution goes on to the next
                ' step without returning.
                If Not excl.GetDataSet(ds, erMsg) Then MsgBox(erMsg)

                '.. Copy the open WorksheetDataTable
                dt = ds.Tables(0).Copy

                'Apply the options to the table...configure it to the options the user has selected
                mImportDef.ConfigureTableBasedOnOptions(mImportDef.ChkIncludesHeader,
                                    mImportDef.NDHeaderRow,
                                    mImportDef.NDFirstDataRow,
                                    mImportDef.ChkImportSpecific,
                                    mImportDef.NDStartingRow,
                                    mImportDef.NDEndingRow,
                                    mImportDef.CHKIgnoreLastRows,
                                    mImportDef.NDIgnoreLastRowCount,
                                    dt)

                'Load the Columns in the sourceObject
                arSourceCols = New ArrayList
                ' Each remaining spreadsheet column becomes a string source column. For a table
                ' "Sheet1" with column "Amount", the display name is "Sheet1:Amount" and the
                ' system name is "Amount".
                For Each oColumn As DataColumn In dt.Columns
                    Dim col As New Column
                    col.DataType = Globals.DataTypes.dtString
                    col.DisplayColumnName = dt.TableName & ":" & oColumn.ColumnName
                    col.IsRequired = False
                    col.SystemColName = oColumn.ColumnName
                    col.TableName = dt.TableName
                    col.IsUnique = False
                    arSourceCols.Add(col)
                Next

                ' Called only after arSourceCols has been rebuilt from the trimmed sheet and
                ' DestinationCols holds the current layout.
                ReconcileSourcesAndDests()

                ' The caller's prior-account-number flag is passed through, and 0 is passed in the
                ' position where the billing import passes a client ID.
                If Not TestImport(mImportDef.DestinationCols, mLockBoxDT, dt, erMsg, mImportDef, bAllowPriorAccountNumbers, 0) Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

#End Region


#Region " Auto Rec Specific Routines "

    ''' <summary>
    ''' Reads the spreadsheet and, unlike the other loaders, loads the auto-reconciliation
    ''' destination layout itself before shaping the data and running TestImport.
    ''' </summary>
    Public Function LoadSourceDataForAutoRec(ByRef erMsg As String)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {erMsg}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' Only mImportDef needs to be set before this call, because the destination table
                ' and columns are rebuilt below.
                Dim excl As New Common_Objects.ExcelData(mImportDef.ExcelPath)
                Dim ds As DataSet, dt As DataTable
                ds = New DataSet
                If Not excl.GetDataSet(ds, erMsg) Then MsgBox(erMsg)

                '.. Copy the open WorksheetDataTable
                dt = ds.Tables(0).Copy

                ' Runs after the sheet is read but before row trimming. Mappings from the
                ' definition's current DestinationCols are carried onto the rebuilt columns.
                If Not LoadDestinationImportProperties(New ImportTypeObject(mImportDef.ImportDefinitionName, mImportDef.ImportTypeID, "", "", Globals.ImportTypes.AutoReconciliation), erMsg) Then Return False

                'Apply the options to the table...configure it to the options the user has selected
                mImportDef.ConfigureTableBasedOnOptions(mImportDef.ChkIncludesHeader,
                                    mImportDef.NDHeaderRow,
                                    mImportDef.NDFirstDataRow,
                                    mImportDef.ChkImportSpecific,
                                    mImportDef.NDStartingRow,
                                    mImportDef.NDEndingRow,
                                    mImportDef.CHKIgnoreLastRows,
                                    mImportDef.NDIgnoreLastRowCount,
                                    dt)

                'Load the Columns in the sourceObject
                arSourceCols = New ArrayList
                ' Builds the same string-typed source column list as the lockbox path, with
                ' "table:column" display names.
                For Each oColumn As DataColumn In dt.Columns
                    Dim col As New Column
                    col.DataType = Globals.DataTypes.dtString
                    col.DisplayColumnName = dt.TableName & ":" & oColumn.ColumnName
                    col.IsRequired = False
                    col.SystemColName = oColumn.ColumnName
                    col.TableName = dt.TableName
                    col.IsUnique = False
                    arSourceCols.Add(col)
                Next

                ' Reconciles the new source list against the auto-reconciliation layout loaded
                ' above.
                ReconcileSourcesAndDests()

                ' Prior account numbers are always disallowed on this path, and 0 is passed in the
                ' client ID position.
                If Not TestImport(mImportDef.DestinationCols, mLockBoxDT, dt, erMsg, mImportDef, False, 0) Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

#End Region

#Region " Billing Record Specific Routines "

    ''' <summary>
    ''' Reads and shapes the billing-record spreadsheet, then tests it against the layout set by
    ''' LoadImportProcessForBillingRecords, passing the caller's client ID to TestImport.
    ''' </summary>
    Public Function LoadSourceDataForBillingRecords(ByRef erMsg As String, iClientID As Integer)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {erMsg, iClientID}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                Dim excl As New Common_Objects.ExcelData(mImportDef.ExcelPath)
                Dim ds As DataSet, dt As DataTable
                ds = New DataSet
                ' As in the other loaders, a read failure is shown in a message box but the method
                ' continues.
                If Not excl.GetDataSet(ds, erMsg) Then MsgBox(erMsg)

                '.. Copy the open WorksheetDataTable
                dt = ds.Tables(0).Copy

                'Apply the options to the table...configure it to the options the user has selected
                mImportDef.ConfigureTableBasedOnOptions(mImportDef.ChkIncludesHeader,
                                    mImportDef.NDHeaderRow,
                                    mImportDef.NDFirstDataRow,
                                    mImportDef.ChkImportSpecific,
                                    mImportDef.NDStartingRow,
                                    mImportDef.NDEndingRow,
                                    mImportDef.CHKIgnoreLastRows,
                                    mImportDef.NDIgnoreLastRowCount,
                                    dt)

                'Load the Columns in the sourceObject
                arSourceCols = New ArrayList
                ' Source columns describe the sheet after header and row options have been
                ' applied.
                For Each oColumn As DataColumn In dt.Columns
                    Dim col As New Column
                    col.DataType = Globals.DataTypes.dtString
                    col.DisplayColumnName = dt.TableName & ":" & oColumn.ColumnName
                    col.IsRequired = False
                    col.SystemColName = oColumn.ColumnName
                    col.TableName = dt.TableName
                    col.IsUnique = False
                    arSourceCols.Add(col)
                Next

                ' Relies on mImportDef.DestinationCols from the earlier billing-record load.
                ReconcileSourcesAndDests()

                ' This is the only loader that passes a caller-supplied client ID to TestImport.
                ' The prior-account flag is always False here.
                If Not TestImport(mImportDef.DestinationCols, mLockBoxDT, dt, erMsg, mImportDef, False, iClientID) Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

    ''' <summary>
    ''' Reads the MCB billing spreadsheet and tests it against the layout set by
    ''' LoadImportProcessForMcbBillingRecords. The steps match the billing-record loader except that
    ''' no client ID is taken.
    ''' </summary>
    Public Function LoadSourceDataForMcbBillingRecords(ByRef erMsg As String)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AR.Data Import", New Object() {erMsg}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                Dim excl As New Common_Objects.ExcelData(mImportDef.ExcelPath)
                Dim ds As DataSet, dt As DataTable
                ds = New DataSet
                ' A read failure is reported in a message box and the method carries on.
                If Not excl.GetDataSet(ds, erMsg) Then MsgBox(erMsg)

                '.. Copy the open WorksheetDataTable
                dt = ds.Tables(0).Copy

                'Apply the options to the table...configure it to the options the user has selected
                mImportDef.ConfigureTableBasedOnOptions(mImportDef.ChkIncludesHeader,
                                    mImportDef.NDHeaderRow,
                                    mImportDef.NDFirstDataRow,
                                    mImportDef.ChkImportSpecific,
                                    mImportDef.NDStartingRow,
                                    mImportDef.NDEndingRow,
                                    mImportDef.CHKIgnoreLastRows,
                                    mImportDef.NDIgnoreLastRowCount,
                                    dt)

                'Load the Columns in the sourceObject
                arSourceCols = New ArrayList
                ' Rebuilds arSourceCols from the trimmed sheet, replacing any list left by an
                ' earlier load.
                For Each oColumn As DataColumn In dt.Columns
                    Dim col As New Column
                    col.DataType = Globals.DataTypes.dtString
                    col.DisplayColumnName = dt.TableName & ":" & oColumn.ColumnName
                    col.IsRequired = False
                    col.SystemColName = oColumn.ColumnName
                    col.TableName = dt.TableName
                    col.IsUnique = False
                    arSourceCols.Add(col)
                Next

                ' Depends on DestinationCols and mLockBoxDT from the earlier MCB definition load.
                ReconcileSourcesAndDests()

                ' Passes False for prior account numbers and 0 in the client ID position.
                If Not TestImport(mImportDef.DestinationCols, mLockBoxDT, dt, erMsg, mImportDef, False, 0) Then
                    Return False
                End If

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch exLog As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function

#End Region


End Class
