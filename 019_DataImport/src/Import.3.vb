Imports System.Data.OleDb
Imports AlmeVo
Imports CaliberData
Imports CommonObjects
Imports CommonClasses
Imports AlmeVo.Columns.Column

Partial Public Class Import



    Public Function TestImport(ByVal ClientID As Integer, ByVal ArDestCols As ArrayList, ByVal dtInput As DataTable, ByVal dtDataFile As DataTable, ByRef erMsg As String) As Boolean

        Dim sw = Stopwatch.StartNew()
        Try
            mArDestCols = ArDestCols
            mDTInput = dtInput
            mDTDataFile = dtDataFile
            Dim sSQL As String
            sSQL = ""
            Dim iRowNum As Integer

            'Make sure data columns are set up in the input table
            For Each Column As Column In mArDestCols
                If Column.IsLinkTable = True Then
                    mDTInput.Columns.Add(Column.DisplayColumnName, GetType(String))
                End If
            Next

            'Now we have all of the potential source columns as columns in our input table.  We are 
            'going to iterate through and bring in the information.
            iRowNum = 0
            For Each Column As Column In mArDestCols
                Dim SourceText As String
                SourceText = ""

                If (Not Column.IsHidden) And (Not Column.IsIdentity) And Column.SourceCols.Count > 0 Then

                    If Column.IsLinkTable Then

                        'if this column is a linktable then we will see if the column contains the 'DisplayColumnName' if this is true
                        'go ahead and set the table name to be the 'SystemColumnName then set the Column name to 'SystemColName'
                        If mDTInput.Columns.Contains(Column.DisplayColumnName) = True And mDTInput.Columns.Contains(Column.SystemColName) = False Then
                            mDTInput.Columns(Column.DisplayColumnName).ColumnName = Column.SystemColName
                        End If

                        'if this is a linktable then we know that this column has to have entries in the 'ComboTableName', 'ComboTableIDField', and ComboTableDataField'
                        If Column.ComboTable Is Nothing Then
                            sSQL = "SELECT " & Column.ComboTableIDField & "," & Column.ComboTableDataField & " FROM " & Column.ComboTableName
                            If Column.ComboTableName.Trim.ToLower = "accountcategories" And Column.ComboTableIDField.Trim.ToLower = "acctcategoryid" Then
                                sSQL = sSQL & " WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1)
                            End If
                            If Not DT.SelectFillTable(sSQL, Column.ComboTable, erMsg, Column.ComboTableName) Then
                                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            End If
                        End If



                    ElseIf Column.IsCombo Then
                        'if this column isn't a linktable but is still a combo then load the combotable

                        If Column.ComboTable Is Nothing Then
                            sSQL = "SELECT " & Column.ComboTableIDField & "," & Column.ComboTableDataField & " FROM " & Column.ComboTableName
                            If Not DT.SelectFillTable(sSQL, Column.ComboTable, erMsg, Column.ComboTableName) Then
                                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            End If
                        End If
                    End If
                    'NEW faster way to find which source col to import the data from.
                        iRowNum = 0
                        For Each dr As DataRow In mDTDataFile.Rows
                            Dim drNew As DataRow

                            If mDTInput.Rows.Count <> mDTDataFile.Rows.Count Then
                                drNew = mDTInput.NewRow
                                mDTInput.Rows.Add(drNew)
                            Else
                                drNew = mDTInput.AsEnumerable.ElementAtOrDefault(iRowNum)
                            End If
                            SourceText = Column.GetDataForThisColumn(dr)
                            Select Case Column.DataType
                                Case DataTypes.dtBool
                                drNew(Column.SystemColName) = xNullFunctions.bNull(SourceText)

                                Case DataTypes.dtDate
                                    Try
                                        drNew(Column.SystemColName) = xNullFunctions.dNull(SourceText)
                                    Catch ex As Exception
                                        'use default
                                    End Try

                                Case DataTypes.dtDecimal
                                drNew(Column.SystemColName) = xNullFunctions.decNull(SourceText)

                                Case DataTypes.dtInt
                                drNew(Column.SystemColName) = xNullFunctions.iNull(SourceText)

                                Case DataTypes.dtString
                                drNew(Column.SystemColName) = xNullFunctions.sNull(SourceText)

                                Case Else
                                drNew(Column.SystemColName) = xNullFunctions.sNull(SourceText)
                            End Select
                            If Column.IsCombo AndAlso Column.SystemColName <> Column.DisplayColumnName Then
                                If Not drNew.Table.Columns.Contains(Column.DisplayColumnName) Then
                                    drNew.Table.Columns.Add(Column.DisplayColumnName)
                                End If
                                drNew(Column.DisplayColumnName) = Column.GetDisplayDataForThisColumn(dr).Trim
                            End If
                            iRowNum += 1
                        Next dr

                    End If
            Next

            Return True

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            sw.Stop()


        End Try
    End Function
    Public Function RunImport(ByVal bAllowUpdates As Boolean, ByVal bOnlyInsertNewRecords As Boolean, ByVal bImportSpecific As Boolean, ByVal iStartingRow As Integer, ByVal iEndingRow As Integer, ByVal bIgnoreLast As Boolean, ByVal iIgnoreLastXRows As Integer, ByRef erMsg As String) As Boolean

        Dim sw = Stopwatch.StartNew()
        Try
            mDTErrors = mDTInput.Clone
            Dim sSQL As String
            sSQL = ""

            If bImportSpecific Or bIgnoreLast Then
                Dim iTempRow As Integer
                Dim DTSpecific As DataTable
                DTSpecific = mDTInput.Clone

                If bImportSpecific Then
                    For iTempRow = iStartingRow - 1 To iEndingRow - 1
                        DTSpecific.Rows.Add(mDTInput.Rows(iTempRow).ItemArray)
                    Next
                ElseIf bIgnoreLast Then
                    For iTempRow = 0 To mDTInput.Rows.Count - iIgnoreLastXRows - 1
                        DTSpecific.Rows.Add(mDTInput.Rows(iTempRow).ItemArray)
                    Next
                End If
                mDTInput = DTSpecific
            End If

            'At this point the data that we want to import is sitting in the mDT table 'ie; sDbPath.accounts'
            'we are going to loop through this data and get it into the main database
            For Each Row As DataRow In mDTInput.Rows
                System.Windows.Forms.Application.DoEvents()
                Dim sSQLCols As String
                Dim sSQLValues As String
                Dim sUniqueWhereClause As String
                Dim sUniqueWhereValues As String
                Dim bIsLinkTableData As Boolean
                Dim sDestTable As String
                Dim sSourceTable As String
                Dim sDestIDCol As String
                Dim ColLinkTables As New ArrayList
                Dim ColLinkTable As Column

                sSQLCols = ""
                sUniqueWhereClause = ""
                sUniqueWhereValues = ""
                sSQLValues = ""
                bIsLinkTableData = False
                sDestTable = ""
                sSourceTable = ""
                sDestIDCol = ""
                sSQL = ""

                'Loop through and fill in each destination column value
                For Each Column As Column In mArDestCols
                    'make sure the table name is set at least once (they all need to bee the same).
                    If sSourceTable = "" Then sSourceTable = Column.TableName
                    'This is only the identity if the destination table is the source table
                    If Column.IsIdentity Then
                        sDestIDCol = Column.SystemColName
                    End If

                    If Column.IsSecondaryKey Then Dim sKeyCol As String = Column.SystemColName

                    'if this column is a unique field, a secondary key or a linktable then we will use it in the where clause
                    'when checking for records that match already.
                    'if the column is a secondary key we are going to add it to the update SQL also
                    If Column.IsUnique Or Column.IsSecondaryKey Then
                        sSQLCols = sSQLCols & IIf(sSQLCols = "", "(", ",") & Column.SystemColName
                        sSQLValues = sSQLValues & IIf(sSQLValues = "", "(", ",") & Column.GetDataInput(Row)

                        If sUniqueWhereClause = "" Then
                            sUniqueWhereClause = " WHERE " & Column.SystemColName & " = " & Column.GetDataInput(Row)
                        Else
                            sUniqueWhereClause = sUniqueWhereClause & " AND " & Column.SystemColName & " = " & Column.GetDataInput(Row)
                        End If

                    ElseIf (Not Column.IsHidden) And (Not Column.IsLinkTable) And (Not Column.IsIdentity) And (Not Column.IsCombo) Then

                        'Create the sqlCols string
                        sSQLCols = sSQLCols & IIf(sSQLCols = "", "(", ",") & Column.SystemColName

                        'Create the sqlValues string
                        sSQLValues = sSQLValues & IIf(sSQLValues = "", "(", ",") & Column.GetDataInput(Row)

                        'Find out where we should get this data from, are we going to set it or update it.
                        sSQL = sSQL & IIf(sSQL = "", " SET ", ",") & Column.SystemColName & " = " & Column.GetDataInput(Row)

                    ElseIf (Not Column.IsHidden) And (Not Column.IsIdentity) And Column.IsCombo Then

                        If xNullFunctions.iNull(Column.GetDataInput(Row)) <= 0 Then
                            'Check to see if this exists in the ComboTable
                            Dim ComboRowFound As Boolean
                            ComboRowFound = False

                            If Not Column.ComboTable Is Nothing Then
                                Dim arDrs = Column.ComboTable.Select(Column.ComboTableDataField & " = " & xNullFunctions.sNull(Column.GetDisplayDataForThisColumn(Row), 1))

                                For i = 0 To arDrs.Length - 1
                                    Dim dr As DataRow
                                    dr = arDrs(i)
                                    Row(Column.SystemColName) = xNullFunctions.iNull(dr.Item(Column.ComboTableIDField))
                                    ComboRowFound = True
                                    Exit For
                                Next
                            End If

                            'if this column is allowed to add values to the combotable then go ahead and do it here.
                            If Column.AllowComboAdd And ComboRowFound = False Then
                                Dim sParentName As String
                                sParentName = ""
                                Try
                                    sParentName = xNullFunctions.sNull(Row(Column.DisplayColumnName))
                                Catch
                                End Try

                                If Not sParentName = "" Then
                                    Dim iNewParentID As Integer
                                    '1st we add the new parent
                                    Dim sComboSQL As String = "INSERT INTO " & Column.ComboTableName & "(" & Column.ComboTableDataField & ") VALUES (" & xNullFunctions.sNull(sParentName, 1) & ")"
                                    If Not DT.InsertUnique(sComboSQL, erMsg, iNewParentID) Then Return False
                                    Row(Column.SystemColName) = iNewParentID

                                    Dim dr As DataRow
                                    dr = Column.ComboTable.NewRow
                                    dr(Column.ComboTableDataField) = xNullFunctions.sNull(Column.GetDisplayDataForThisColumn(Row))
                                    dr(Column.ComboTableIDField) = iNewParentID

                                    Column.ComboTable.Rows.Add(dr)
                                    Column.ComboTable.AcceptChanges()
                                End If

                            End If
                        End If

                        'add columns, asign values and do updates only if this wasn't a variable in the linktable section 
                        If Not Column.IsLinkTable Then
                            'Create the sqlCols string
                            sSQLCols = sSQLCols & IIf(sSQLCols = "", "(", ",") & Column.SystemColName

                            'Create the sqlValues string
                            sSQLValues = sSQLValues & IIf(sSQLValues = "", "(", ",") & Column.GetDataInput(Row)

                            'Find out where we should get this data from, are we going to set it or update it.
                            sSQL = sSQL & IIf(sSQL = "", " SET ", ",") & Column.SystemColName & " = " & Column.GetDataInput(Row)
                        Else
                            If Not ColLinkTables.Contains(Column) Then
                                ColLinkTables.Add(Column)
                            End If
                            bIsLinkTableData = True
                        End If
                    End If
                Next
                'Reset the starting identity for the next column
                Dim iUpdateRows As Integer = 0
                Dim iNewID As Integer = 0

                'Check for matched rows using unique keys
                If sUniqueWhereClause <> "" And bAllowUpdates = True Then
                    'Update the record if it was found
                    sSQL = "UPDATE " & sSourceTable & sSQL & sUniqueWhereClause
                    If Not DT.UpdateRA(sSQL, iUpdateRows, erMsg) Then
                        Me.LogRowAsError(Row, sSQL, erMsg)
                    Else
                        sSQL = "SELECT " & sDestIDCol & " FROM " & sSourceTable & sUniqueWhereClause
                        DT.SelectScalarInteger(sSQL, iNewID, erMsg)
                    End If
                End If


                'If the record was found and updated, then we are finished.  Otherwise -- we have to insert
                Dim bInsertData As Boolean = False
                If iUpdateRows <= 0 Then
                    If bOnlyInsertNewRecords Then
                        'check the table to see if this is a unique record that needs to be inserted
                        'Get the identity for use in the linktables
                        sSQL = "SELECT " & sDestIDCol & " FROM " & sSourceTable & sUniqueWhereClause
                        DT.SelectScalarInteger(sSQL, iNewID, erMsg)
                        If iNewID <= 0 Then
                            bInsertData = True
                        End If
                    Else
                        'in this case we are inserting records no matter what.
                        bInsertData = True
                    End If


                    If bInsertData Then
                        sSQL = "INSERT INTO " & sSourceTable & sSQLCols & ") VALUES " & sSQLValues & ")"

                        If Not DT.InsertUnique(sSQL, erMsg, iNewID) Then
                            LogRowAsError(Row, sSQL, erMsg)
                        Else
                            'make sure the identityid is updated if that is a value that we are reading from the datafile.
                            If sDestIDCol <> "" Then
                                Row.Item(sDestIDCol) = iNewID
                            End If
                        End If
                    End If
                End If

                'now we are going to add the linktable data into the table
                If bIsLinkTableData And iNewID > 0 Then
                    'Now we are going to copy the linktable data into the linktable
                    For Each colLinkTable In ColLinkTables
                        'Update first just in case the parentid already exists
                        sSQL = "UPDATE " & colLinkTable.LinkTableName & " SET " & colLinkTable.LinkTableMyKeyField & " = " & iNewID & " WHERE " & colLinkTable.LinkTableMyKeyField & " = " & iNewID & " AND " & colLinkTable.LinkTableForeignKeyField & " = " & _
                                xNullFunctions.iNull(Row.Item(colLinkTable.SystemColName), 1)
                        DT.UpdateRA(sSQL, iUpdateRows, erMsg)
                        If iUpdateRows <= 0 Then
                            'If the parentid is not already in the lt table then insert it
                            sSQL = "INSERT INTO " & colLinkTable.LinkTableName & "(" & colLinkTable.LinkTableMyKeyField & "," & colLinkTable.LinkTableForeignKeyField & ") VALUES (" & xNullFunctions.iNull(iNewID, 1) & "," & _
                            xNullFunctions.iNull(Row.Item(colLinkTable.SystemColName), 1) & ")"
                            If Not DT.ExecuteSQL(sSQL, erMsg) Then
                                LogRowAsError(Row, sSQL, erMsg)
                            End If
                        End If
                    Next
                End If

            Next

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            sw.Stop()


        End Try


    End Function


End Class
