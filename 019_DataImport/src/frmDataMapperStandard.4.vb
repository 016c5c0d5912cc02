' Rebuilds the destination side of the data mapper for one import type. It reads that type's
' parameter rows from the database and turns each into a Column. Visible columns become rows in
' the destination grid, and each column also gets a matching string column in a fresh table held
' first in the form's DataSet. For the units-and-owners import it then appends generated columns
' for owner and occupant phone types, unit billing parameters and custom fields, numbered after
' the highest configured display order. Source mappings and transforms already held by a
' same-named destination column in the current import process are carried onto each new Column
' before the new list replaces the process's destination columns. The scroll handler and
' ReconcileSourcesAndDests run only after that replacement.
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Windows.Forms

Partial Public Class frmDataMapperStandard
    Inherits XtraForm

#Region "Loading Data"

    'reload destination columns that are application only, preserving source mappings already performed
    Private Function LoadTableIndependentDestinationImportProperties(impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        ' Returns True once the whole destination list is rebuilt; every failure path returns
        ' False with a message in erMsg, either from SelectFill or from a caught exception.
        Try
            ' One query string is reused for each database call in turn; each SelectFill adds its
            ' result to mDS under its own table name.
            Dim strSql As String = ""


            ' Collects every Column built here, hidden or not, in the order built. It becomes
            ' mImportProcess.DestinationCols only at the end, so the previous list stays intact
            ' for the preservation lookups throughout.
            Dim destCols As New ArrayList()
            ' Ends the first loop as one past the largest DisplayOrder seen, and each generated
            ' column increments it before use. For example, with display orders 1 to 5 it reaches
            ' 6, and the first phone-type column then gets 7.
            Dim intCurrentOrder As Integer = 0

            ' Clearing happens before any query, so an early False return below leaves the grid
            ' empty or only partly filled.
            dgDestination.Rows.Clear()

            'Create data set object
            mDS = New DataSet
            ' Added before any SelectFill, so this table is always mDS.Tables(0), which every
            ' Column's TableName below reads; the filled tables land after it.
            Dim impParamsTable As New DataTable
            impParamsTable.TableName = impType.TableName
            mDS.Tables.Add(impParamsTable)

            ' Ordering by DisplayOrder makes grid rows and destCols follow the configured order
            ' for these parameter columns.
            strSql = "SELECT *" & _
                        " FROM ImportParameters" & _
                        " WHERE ImportTypeID = " & impType.ImportTypeID & _
                        " ORDER BY DisplayOrder"
            ' On failure the grid is already cleared and mDS replaced, while
            ' mImportProcess.DestinationCols still holds the previous list.
            If Not DT.SelectFill(strSql, "ImportParameters", mDS, erMsg) Then
                Return False
            End If

            ' One Column per parameter row, with nullable fields read through the iNull, sNull and
            ' bNull helpers.
            For Each row As DataRow In mDS.Tables("ImportParameters").Rows
                Dim selCol As New Column()
                selCol.DataType = iNull(row("DataType"))
                selCol.TableName = mDS.Tables(0).TableName
                selCol.SystemColName = sNull(row("ImportColumnName"))
                selCol.DisplayColumnName = sNull(row("ImportColDisplayName"))
                selCol.DisplayOrder = iNull(row("DisplayOrder"))
                selCol.IsRequired = bNull(row("IsRequired"))
                selCol.IsUnique = bNull(row("IsUnique"))
                selCol.IsHidden = bNull(row("IsHidden"))
                selCol.IsCombo = bNull(row("IsCombo"))
                selCol.IsIdentity = bNull(row("IsIdentity"))
                selCol.IsSecondaryKey = bNull(row("IsSecondaryKey"))
                ' Taken straight from the row without a null helper, so a DBNull value in
                ' DefaultNullValue is passed through as DBNull.
                selCol.DefaultNullValue = row("DefaultNullValue")
                selCol.AllowComboAdd = bNull(row("AllowComboAdd"))
                selCol.ComboTableName = sNull(row("ComboTable"))
                selCol.IsLinkTable = bNull(row("IsLinkField"))
                selCol.LinkTableName = sNull(row("LinkTableName"))
                selCol.LinkTableMyKeyField = sNull(row("LinkTableKeyName"))
                selCol.LinkTableForeignKeyField = sNull(row("LinkTableFKName"))
                selCol.ComboTableIDField = sNull(row("ComboTableIDField"))
                selCol.ComboTableDataField = sNull(row("ComboTableDataField"))
                ' Keeps the running maximum rather than the last value. Rows arrive sorted, but
                ' Math.Max still holds if two rows share a DisplayOrder; orders 1, 3, 3 leave it
                ' at 4.
                intCurrentOrder = Math.Max((selCol.DisplayOrder + 1), intCurrentOrder)

                ' Hidden parameters skip the grid but still go into destCols and impParamsTable,
                ' so they stay part of the destination list without a visible row.
                If Not selCol.IsHidden Then
                    Dim dgRow As New DataGridViewRow
                    ' The row's Tag holds the Column itself, which is how code working from a grid
                    ' row can reach the destination column behind it.
                    dgRow.Tag = selCol
                    ' Cells come from whatever selCol's default indexed member returns for
                    ' imgLocks; the tooltip lines below assume at least five cells, using
                    ' positions 2, 3 and 4.
                    dgRow.CreateCells(dgDestination, selCol(imgLocks))

                    dgDestination.Rows.Add(dgRow)

                    ' IIf returns an Object; the tooltip is an empty string when the column is not
                    ' required, and the same pattern holds for the unique flag.
                    dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                    dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                    dgRow.Cells(4).ToolTipText = "Data Transform"


                End If

                'preserve transform and source values from existing import type object
                destCols.Add(selCol)
                ' Matches on SystemColName against the previous destination list and stops at the
                ' first match. The source Column references are appended to the new Column, so old
                ' and new lists hold the same source objects.
                For Each existingCol As Column In mImportProcess.DestinationCols
                    If existingCol.SystemColName = selCol.SystemColName Then
                        For Each sCol As Column In existingCol.SourceCols
                            selCol.SourceCols.Add(sCol)
                        Next

                        ' Transforms and the complete-output setting follow the mapping only when
                        ' a name match was found; an unmatched column keeps whatever a new Column
                        ' starts with.
                        selCol.DestinationTransforms = existingCol.DestinationTransforms
                        selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                        Exit For
                    End If
                Next

                ' The Contains check stops a second parameter with the same SystemColName from
                ' adding a duplicate DataColumn, which DataTable would reject. That second Column
                ' is still added to destCols.
                If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                    impParamsTable.Columns.Add(selCol.SystemColName, GetType(String))
                End If


            Next


            ' Generated columns are built only for UnitsAndOwners; every other import type ends
            ' with just the ImportParameters columns.
            If impType.ImportTypeEnum = ImportTypes.UnitsAndOwners Then
                'Phone types
                strSql = "EXEC LoadPhoneTypes"
                ' The PT table is read twice: once for the owner columns and again for the
                ' occupant columns.
                If Not DT.SelectFill(strSql, "PT", mDS, erMsg) Then
                    Return False
                End If
                ' Each phone type yields an owner column and then an owner #2 column, interleaved
                ' by type. For phone type ID 3 the names are OwnerPT__3 and OwnerPT2__3, at
                ' consecutive display orders.
                For Each ptRow As DataRow In mDS.Tables("PT").Rows
                    intCurrentOrder += 1
                    Dim selCol As New Column

                    selCol.TableName = mDS.Tables(0).TableName
                    ' The system name embeds PhoneTypeID, which the preservation loop matches on,
                    ' so a mapping carries over as long as the phone type ID is unchanged.
                    selCol.SystemColName = "OwnerPT__" & iNull(ptRow("PhoneTypeID"))
                    selCol.DisplayColumnName = "Phone #: Owner " & sNull(ptRow("PhoneType"))
                    ' Only the owner phone columns store the phone type ID in Tag; the occupant
                    ' columns built below leave Tag unset.
                    selCol.Tag = iNull(ptRow("PhoneTypeID"))

                    selCol.DisplayOrder = intCurrentOrder
                    ' Every generated column is optional, non-unique, visible and not a combo or
                    ' link column, with empty-string defaults for the text settings.
                    selCol.IsRequired = False
                    selCol.IsUnique = False
                    selCol.IsHidden = False
                    selCol.IsCombo = False
                    selCol.IsIdentity = False
                    selCol.IsSecondaryKey = False
                    selCol.DefaultNullValue = ""
                    selCol.AllowComboAdd = False
                    selCol.ComboTableName = ""
                    selCol.IsLinkTable = False
                    selCol.LinkTableName = ""
                    selCol.LinkTableMyKeyField = ""
                    selCol.LinkTableForeignKeyField = ""
                    selCol.ComboTableIDField = ""
                    selCol.ComboTableDataField = ""
                    ' IsHidden was just set False, so this branch runs for every generated column.
                    If Not selCol.IsHidden Then
                        Dim dgRow As New DataGridViewRow
                        dgRow.Tag = selCol
                        dgRow.CreateCells(dgDestination, selCol(imgLocks))

                        dgDestination.Rows.Add(dgRow)

                        dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                        dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                        dgRow.Cells(4).ToolTipText = "Data Transform"
                    End If


                    'preserve transform and source values from existing import type object
                    destCols.Add(selCol)
                    ' Same preservation lookup as for the parameter rows, keyed on the generated
                    ' system name.
                    For Each existingCol As Column In mImportProcess.DestinationCols
                        If existingCol.SystemColName = selCol.SystemColName Then
                            For Each sCol As Column In existingCol.SourceCols
                                selCol.SourceCols.Add(sCol)
                            Next
                            selCol.DestinationTransforms = existingCol.DestinationTransforms
                            selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                    ' Duplicate phone type IDs in PT would produce the same system name; the check
                    ' keeps the table valid while destCols still gets both Columns.
                    If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                        Dim managerColumn As New DataColumn(selCol.SystemColName, GetType(String))
                        impParamsTable.Columns.Add(managerColumn)
                    End If

                    'Second Owner
                    intCurrentOrder += 1
                    ' Reassigning selCol creates a separate object; the first owner Column is
                    ' already held by destCols and, through its grid row's Tag, by the grid.
                    selCol = New Column

                    selCol.TableName = mDS.Tables(0).TableName
                    ' Owner #2 uses the OwnerPT2__ prefix, so its name never collides with the
                    ' first owner column for the same phone type.
                    selCol.SystemColName = "OwnerPT2__" & iNull(ptRow("PhoneTypeID"))
                    selCol.DisplayColumnName = "Phone #: Owner #2 " & sNull(ptRow("PhoneType"))
                    selCol.Tag = iNull(ptRow("PhoneTypeID"))

                    ' The display order was incremented just above, so owner #2 always sits
                    ' directly after the first owner column for the same type.
                    selCol.DisplayOrder = intCurrentOrder
                    selCol.IsRequired = False
                    selCol.IsUnique = False
                    selCol.IsHidden = False
                    selCol.IsCombo = False
                    selCol.IsIdentity = False
                    selCol.IsSecondaryKey = False
                    selCol.DefaultNullValue = ""
                    selCol.AllowComboAdd = False
                    selCol.ComboTableName = ""
                    selCol.IsLinkTable = False
                    selCol.LinkTableName = ""
                    selCol.LinkTableMyKeyField = ""
                    selCol.LinkTableForeignKeyField = ""
                    selCol.ComboTableIDField = ""
                    selCol.ComboTableDataField = ""
                    If Not selCol.IsHidden Then
                        Dim dgRow As New DataGridViewRow
                        dgRow.Tag = selCol
                        dgRow.CreateCells(dgDestination, selCol(imgLocks))

                        dgDestination.Rows.Add(dgRow)

                        dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                        dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                        dgRow.Cells(4).ToolTipText = "Data Transform"
                    End If


                    'preserve transform and source values from existing import type object
                    destCols.Add(selCol)
                    For Each existingCol As Column In mImportProcess.DestinationCols
                        If existingCol.SystemColName = selCol.SystemColName Then
                            For Each sCol As Column In existingCol.SourceCols
                                selCol.SourceCols.Add(sCol)
                            Next

                            selCol.DestinationTransforms = existingCol.DestinationTransforms
                            selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                    If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                        Dim managerColumn As New DataColumn(selCol.SystemColName, GetType(String))
                        impParamsTable.Columns.Add(managerColumn)
                    End If

                Next

                'Occupant Phone Types
                For Each ptRow As DataRow In mDS.Tables("PT").Rows
                    ' This second pass over PT starts only after the owner loop ends, so every
                    ' occupant column is numbered after all owner columns. With two phone types,
                    ' owner columns take four orders and occupants the next four.
                    intCurrentOrder += 1
                    Dim selCol As New Column

                    selCol.TableName = mDS.Tables(0).TableName
                    ' Occupant names use the OccPT__ and OccPT2__ prefixes, keeping them distinct
                    ' from the owner names built from the same phone type IDs.
                    selCol.SystemColName = "OccPT__" & iNull(ptRow("PhoneTypeID"))
                    selCol.DisplayColumnName = "Phone #: Occupant " & sNull(ptRow("PhoneType"))

                    selCol.DisplayOrder = intCurrentOrder
                    selCol.IsRequired = False
                    selCol.IsUnique = False
                    selCol.IsHidden = False
                    selCol.IsCombo = False
                    selCol.IsIdentity = False
                    selCol.IsSecondaryKey = False
                    selCol.DefaultNullValue = ""
                    selCol.AllowComboAdd = False
                    selCol.ComboTableName = ""
                    selCol.IsLinkTable = False
                    selCol.LinkTableName = ""
                    selCol.LinkTableMyKeyField = ""
                    selCol.LinkTableForeignKeyField = ""
                    selCol.ComboTableIDField = ""
                    selCol.ComboTableDataField = ""
                    If Not selCol.IsHidden Then
                        Dim dgRow As New DataGridViewRow
                        dgRow.Tag = selCol
                        dgRow.CreateCells(dgDestination, selCol(imgLocks))

                        dgDestination.Rows.Add(dgRow)

                        dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                        dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                        dgRow.Cells(4).ToolTipText = "Data Transform"
                    End If


                    'preserve transform and source values from existing import type object
                    destCols.Add(selCol)
                    ' Occupant columns carry over existing mappings in the same way, matched by
                    ' their OccPT names.
                    For Each existingCol As Column In mImportProcess.DestinationCols
                        If existingCol.SystemColName = selCol.SystemColName Then
                            For Each sCol As Column In existingCol.SourceCols
                                selCol.SourceCols.Add(sCol)
                            Next

                            selCol.DestinationTransforms = existingCol.DestinationTransforms
                            selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                    If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                        Dim newColumn As New DataColumn(selCol.SystemColName, GetType(String))
                        impParamsTable.Columns.Add(newColumn)
                    End If

                    'Second Occupant
                    intCurrentOrder += 1
                    ' A new object again, so the first occupant Column keeps its own settings and
                    ' grid row.
                    selCol = New Column

                    selCol.TableName = mDS.Tables(0).TableName
                    ' The #2 occupant column follows the same pattern as owner #2, using the
                    ' OccPT2__ prefix.
                    selCol.SystemColName = "OccPT2__" & iNull(ptRow("PhoneTypeID"))
                    selCol.DisplayColumnName = "Phone #: Occupant #2 " & sNull(ptRow("PhoneType"))

                    selCol.DisplayOrder = intCurrentOrder
                    selCol.IsRequired = False
                    selCol.IsUnique = False
                    selCol.IsHidden = False
                    selCol.IsCombo = False
                    selCol.IsIdentity = False
                    selCol.IsSecondaryKey = False
                    selCol.DefaultNullValue = ""
                    selCol.AllowComboAdd = False
                    selCol.ComboTableName = ""
                    selCol.IsLinkTable = False
                    selCol.LinkTableName = ""
                    selCol.LinkTableMyKeyField = ""
                    selCol.LinkTableForeignKeyField = ""
                    selCol.ComboTableIDField = ""
                    selCol.ComboTableDataField = ""
                    If Not selCol.IsHidden Then
                        Dim dgRow As New DataGridViewRow
                        dgRow.Tag = selCol
                        dgRow.CreateCells(dgDestination, selCol(imgLocks))

                        dgDestination.Rows.Add(dgRow)

                        dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                        dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                        dgRow.Cells(4).ToolTipText = "Data Transform"
                    End If


                    'preserve transform and source values from existing import type object
                    destCols.Add(selCol)
                    For Each existingCol As Column In mImportProcess.DestinationCols
                        If existingCol.SystemColName = selCol.SystemColName Then
                            For Each sCol As Column In existingCol.SourceCols
                                selCol.SourceCols.Add(sCol)
                            Next

                            selCol.DestinationTransforms = existingCol.DestinationTransforms
                            selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                    If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                        Dim newColumn As New DataColumn(selCol.SystemColName, GetType(String))
                        impParamsTable.Columns.Add(newColumn)
                    End If

                Next

                'unit billing parameters 
                strSql = "EXEC LoadUnitBillingParameters"
                ' Unit billing parameters come from a stored procedure and are numbered after all
                ' phone columns.
                If Not DT.SelectFill(strSql, "UBP", mDS, erMsg) Then
                    Return False
                End If
                For Each pRow As DataRow In mDS.Tables("UBP").Rows
                    intCurrentOrder += 1
                    Dim selCol As New Column

                    ' Billing parameter columns are the only generated columns here given an
                    ' explicit data type, decimal. The phone columns leave DataType at whatever a
                    ' new Column holds, while custom fields take theirs from the row.
                    selCol.DataType = DataTypes.dtDecimal
                    selCol.TableName = mDS.Tables(0).TableName
                    ' The ParameterID in the name is the key that later preservation lookups match
                    ' on.
                    selCol.SystemColName = "UBP__" & iNull(pRow("ParameterID"))
                    selCol.DisplayColumnName = sNull(pRow("Parameter"))
                    selCol.DisplayOrder = intCurrentOrder
                    selCol.IsRequired = False
                    selCol.IsUnique = False
                    selCol.IsHidden = False
                    selCol.IsCombo = False
                    selCol.IsIdentity = False
                    selCol.IsSecondaryKey = False
                    selCol.DefaultNullValue = ""
                    selCol.AllowComboAdd = False
                    selCol.ComboTableName = ""
                    selCol.IsLinkTable = False
                    selCol.LinkTableName = ""
                    selCol.LinkTableMyKeyField = ""
                    selCol.LinkTableForeignKeyField = ""
                    selCol.ComboTableIDField = ""
                    selCol.ComboTableDataField = ""
                    If Not selCol.IsHidden Then
                        Dim dgRow As New DataGridViewRow
                        dgRow.Tag = selCol
                        dgRow.CreateCells(dgDestination, selCol(imgLocks))

                        dgDestination.Rows.Add(dgRow)

                        dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                        dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                        dgRow.Cells(4).ToolTipText = "Data Transform"
                    End If


                    'preserve transform and source values from existing import type object
                    destCols.Add(selCol)
                    ' Billing parameter columns keep prior mappings through the same name match.
                    For Each existingCol As Column In mImportProcess.DestinationCols
                        If existingCol.SystemColName = selCol.SystemColName Then
                            For Each sCol As Column In existingCol.SourceCols
                                selCol.SourceCols.Add(sCol)
                            Next

                            selCol.DestinationTransforms = existingCol.DestinationTransforms
                            selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                    If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                        impParamsTable.Columns.Add(selCol.SystemColName, GetType(String))
                    End If

                Next

                'load unit custom fields
                strSql = "EXEC [LoadUnitCustomFields] " & iNull(mClientID, 1) & "," & iNull(mGroupID, 1)
                ' The procedure receives the client and group IDs, each passed through iNull with
                ' 1 as its second argument.
                If Not DT.SelectFill(strSql, "UnitCustomFields", mDS, erMsg) Then
                    Return False
                End If

                ' Only custom fields whose RefType equals the CLIENT, Unit or OWNER object type
                ' are turned into columns; any other rows the procedure returns are ignored.
                Dim filteredRows() As DataRow = mDS.Tables("UnitCustomFields").Select("RefType = " & iNull(Enums.ObjectTypes.CLIENT, 1) & " OR RefType = " & iNull(Enums.ObjectTypes.Unit, 1) & " OR RefType = " & iNull(Enums.ObjectTypes.OWNER, 1))
                For Each pRow As DataRow In filteredRows
                    intCurrentOrder += 1
                    Dim selCol As New Column
                    ' The custom field's ref type is kept on the Column, and below on the
                    ' DataColumn too, so both sides can tell client, unit and owner fields apart.
                    selCol.CFRefType = iNull(pRow("RefType"), 0)
                    selCol.DataType = iNull(pRow("DataType"), 0)
                    selCol.TableName = mDS.Tables(0).TableName
                    ' Custom field names use the row's ID, so a custom field with ID 12 becomes
                    ' CF__12.
                    selCol.SystemColName = "CF__" & iNull(pRow("ID"))
                    selCol.DisplayColumnName = sNull(pRow("CFDisplayName"))

                    selCol.DisplayOrder = intCurrentOrder
                    selCol.IsRequired = False
                    selCol.IsUnique = False
                    selCol.IsHidden = False
                    selCol.IsCombo = False
                    selCol.IsIdentity = False
                    selCol.IsSecondaryKey = False
                    selCol.DefaultNullValue = ""
                    selCol.AllowComboAdd = False
                    selCol.ComboTableName = ""
                    selCol.IsLinkTable = False
                    selCol.LinkTableName = ""
                    selCol.LinkTableMyKeyField = ""
                    selCol.LinkTableForeignKeyField = ""
                    selCol.ComboTableIDField = ""
                    selCol.ComboTableDataField = ""
                    If Not selCol.IsHidden Then
                        Dim dgRow As New DataGridViewRow
                        dgRow.Tag = selCol
                        dgRow.CreateCells(dgDestination, selCol(imgLocks))

                        dgDestination.Rows.Add(dgRow)

                        dgRow.Cells(2).ToolTipText = IIf(selCol.IsRequired, "Required Field", "")
                        dgRow.Cells(3).ToolTipText = IIf(selCol.IsUnique, "Unique Field", "")
                        dgRow.Cells(4).ToolTipText = "Data Transform"
                    End If


                    'preserve transform and source values from existing import type object
                    destCols.Add(selCol)
                    ' Custom field columns keep prior mappings by their CF__ name.
                    For Each existingCol As Column In mImportProcess.DestinationCols
                        If existingCol.SystemColName = selCol.SystemColName Then
                            For Each sCol As Column In existingCol.SourceCols
                                selCol.SourceCols.Add(sCol)
                            Next

                            selCol.DestinationTransforms = existingCol.DestinationTransforms
                            selCol.TransformCompleteOutput = existingCol.TransformCompleteOutput
                            Exit For
                        End If
                    Next

                    If Not impParamsTable.Columns.Contains(selCol.SystemColName) Then
                        Dim newColumn As New DataColumn(selCol.SystemColName, GetType(String))
                        ' The DataColumn's AutoIncrementStep carries the custom field's ref type.
                        ' AutoIncrement itself is not turned on here, and the value is set only
                        ' when the DataColumn is first created.
                        newColumn.AutoIncrementStep = selCol.CFRefType
                        impParamsTable.Columns.Add(newColumn)
                    End If

                Next

            End If

            ' The replacement must come after all preservation lookups. Assigning earlier would
            ' make those loops search the new list, and existing mappings would be lost.
            mImportProcess.DestinationCols = destCols

            ' Calls the scroll handler directly, with dgDestination as sender and a First-type
            ' scroll at offset 0, so its logic runs against the freshly filled destination grid.
            dgExcelSource_Scroll(dgDestination, New ScrollEventArgs(ScrollEventType.First, 0))

            ' Reconciliation runs only after DestinationCols holds the rebuilt list, so it works
            ' against the new columns and their preserved sources.
            ReconcileSourcesAndDests()
        Catch ex As Exception
            ' Any exception, whether from the grid, the DataTable or the Column setters, ends the
            ' rebuild as False with its message. Whatever rows and columns were built up to that
            ' point remain.
            erMsg = ex.Message
            Return False
        End Try
        ' Reached only when every query succeeded and no exception was raised.
        Return True
    End Function

#End Region

End Class
