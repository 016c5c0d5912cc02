Imports System.Runtime.InteropServices
Imports CaliberData.Data
Imports System.Data.SqlClient
Imports AlmeVo
Imports LoggingService

Partial Public Class Import

#Region "Vendor ->Private Shared mDTInput As DataTable, mDTErrors As DataTable"


    Public Function RunVendorImport(ByVal bAllowUpdates As Boolean, ByVal bOnlyInsertNewRecords As Boolean, ByVal bImportSpecific As Boolean, ByVal iStartingRow As Integer, ByVal iEndingRow As Integer, ByVal bIgnoreLast As Boolean, ByVal iIgnoreLastXRows As Integer, ByRef erMsg As String) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'Start off by copying the input table into a temporary table so that I can insert the required 
            'data (combo id's, etc) before I send it on to the actual update/insert process
            'EX: The input table will have a column called Customer City with a value of Beaufort... The 
            'destination table needs the City ID to be entered for that customer's city, so I'll need to 
            'insert the ID of Beaufort in that cell.
            mDTErrors = mDTInput.Clone()
            Dim sSQL As String = ""

            If bImportSpecific Or bIgnoreLast Then
                'bImportSpecific is simple.  I can replace the input datatable with an entirely new datatable.
                Dim modDTInput As DataTable = mDTInput.Clone()
                If bImportSpecific Then
                    For il = iStartingRow - 1 To iEndingRow - 1
                        modDTInput.Rows.Add(mDTInput.Rows(il).ItemArray)
                    Next
                ElseIf bIgnoreLast Then
                    For lX = 0 To mDTInput.Rows.Count - iIgnoreLastXRows - 1
                        modDTInput.Rows.Add(mDTInput.Rows(lX).ItemArray)
                    Next
                End If
                mDTInput = modDTInput
            End If

            For Each inRow As DataRow In mDTInput.Rows
                'For GUI purposes... 
                Application.DoEvents()

                'Reset/clear, To be used for the SQL Type statement.            
                Dim sFinWhere As String = ""   'Final WHERE Statement.
                Dim sFinIns As String = ""     'Final INSERT/VALUES statement
                Dim sFinInsVal As String = ""  'VALUES(values go here)
                Dim sFinUpdates As String = ""
                Dim bHasLinkTable As Boolean = False
                Dim sTableName As String = ""
                Dim sIdentity As String = ""
                Dim arDestLinks As New ArrayList()  'List of LinkTable objects to be handled later.

                'Check to see if there are remit address data. The flag SameAsLocation if true, will be false, once we find any add'l address data
                Dim bSameAsLocation As Boolean = True
                If inRow.Table.Columns.Contains("RemitAddress1") Or inRow.Table.Columns.Contains("RemitAddress2") Or inRow.Table.Columns.Contains("RemitCity") Or inRow.Table.Columns.Contains("RemitState") Or inRow.Table.Columns.Contains("RemitZip") Then

                    If inRow.Table.Columns.Contains("RemitAddress1") Then
                        If xNullFunctions.sNull(inRow("RemitAddress1"), 0) <> "" Then
                            bSameAsLocation = False
                        End If
                    End If

                    If inRow.Table.Columns.Contains("RemitAddress2") And bSameAsLocation Then
                        If xNullFunctions.sNull(inRow("RemitAddress2"), 0) <> "" Then
                            bSameAsLocation = False
                        End If
                    End If

                    If inRow.Table.Columns.Contains("RemitCity") And bSameAsLocation Then
                        If xNullFunctions.sNull(inRow("RemitCity"), 0) <> "" Then
                            bSameAsLocation = False
                        End If
                    End If

                    If inRow.Table.Columns.Contains("RemitState") And bSameAsLocation Then
                        If xNullFunctions.sNull(inRow("RemitState"), 0) <> "" Then
                            bSameAsLocation = False
                        End If
                    End If

                    If inRow.Table.Columns.Contains("RemitZip") And bSameAsLocation Then
                        If xNullFunctions.sNull(inRow("RemitZip"), 0) <> "" Then
                            bSameAsLocation = False
                        End If
                    End If
                End If

                If Not bSameAsLocation Then
                    sFinIns &= IIf(sFinIns = "", "(", ",") & "SameAsLocation"
                    sFinInsVal &= IIf(sFinInsVal = "", "(", ",") & "0"
                    sFinUpdates &= IIf(sFinUpdates = "", " SET ", ",") & "SameAsLocation = 0"
                End If

                Dim bContactNameIsPrimary As Boolean = False
                Dim sContactName As String = ""


                For Each curCol As Column In mArDestCols
                    'Pull default sTableName & cKey from 1st column.
                    'The intent is that the 1st table is the main table.  Fields from the main table are Add'd to sFinIns first.
                    'Fields from Link Tables are saved for later processing.
                    If sTableName = "" Then sTableName = curCol.TableName
                    'I'm not sure if this is still used, but it would help if I used IsIdentity rather SystemColName = TableKey
                    If curCol.IsIdentity Then sIdentity = curCol.SystemColName
                    If curCol.IsSecondaryKey Then Dim sSecondaryKey As String = curCol.SystemColName

                    'Load the contactname, through an exception, we'll eventually turn isprimary on
                    If curCol.SystemColName.Trim.ToLower = "primarycontactname" Then
                        bContactNameIsPrimary = True
                        sContactName = curCol.GetDataInput(inRow)
                        If sContactName.Trim = "" Then bContactNameIsPrimary = False
                    End If

                    If curCol.IsUnique Or curCol.IsSecondaryKey Then
                        sFinIns &= IIf(sFinIns = "", "(", ",") & curCol.SystemColName
                        sFinInsVal &= IIf(sFinInsVal = "", "(", ",") & curCol.GetDataInput(inRow)
                        'If TableKey has a value, this is an update.
                        If sFinWhere = "" Then
                            sFinWhere = " WHERE " & curCol.SystemColName & " = " & curCol.GetDataInput(inRow)
                        Else : sFinWhere &= " AND " & curCol.SystemColName & " = " & curCol.GetDataInput(inRow)
                        End If
                    ElseIf Not curCol.IsHidden And Not curCol.IsLinkTable And Not curCol.IsIdentity And Not curCol.IsCombo Then
                        sFinIns &= IIf(sFinIns = "", "(", ",") & curCol.SystemColName
                        sFinInsVal &= IIf(sFinInsVal = "", "(", ",") & curCol.GetDataInput(inRow)

                        'If TableKey has a value, this is an update.
                        sFinUpdates &= IIf(sFinUpdates = "", " SET ", ",") & curCol.SystemColName & " = " & curCol.GetDataInput(inRow)
                    ElseIf Not curCol.IsHidden And Not curCol.IsIdentity And curCol.IsCombo Then
                        'int AFTER checking for the data table value in the ComboTable.
                        'The data table might have a text string for this particular field.
                        If xNullFunctions.iNull(curCol.GetDataInput(inRow), 0) <= 0 Then
                            Dim bFoundFoundID As Boolean = False
                            If Not curCol.ComboTable Is Nothing Then
                                Dim DR() As DataRow = curCol.ComboTable.Select(curCol.ComboTableDataField & " = " & xNullFunctions.sNull(curCol.GetDisplayDataForThisColumn(inRow), 1))
                                For Each rowA As DataRow In DR
                                    inRow(curCol.SystemColName) = xNullFunctions.iNull(rowA(curCol.ComboTableIDField), 0)
                                    bFoundFoundID = True
                                    Exit For
                                Next
                            End If

                            'Allow Combo Add needs to be set to true, for the fields that are combos, if some other column in the basefile
                            'has an X to the left of the field.  That is, if the checkbox has an x.
                            If curCol.AllowComboAdd = True And Not bFoundFoundID Then
                                'Get the ID... or insert
                                Dim sComboFieldValue As String = ""
                                Try
                                    sComboFieldValue = xNullFunctions.sNull(inRow(curCol.DisplayColumnName), 0)
                                Catch ex As Exception
                                End Try

                                If sComboFieldValue <> "" Then
                                    'Dig for an id to get/insert.
                                    Dim iToBeTableID As Integer
                                    sSQL = "INSERT INTO " & curCol.ComboTableName & "(" & curCol.ComboTableDataField & ") VALUES (" & xNullFunctions.sNull(sComboFieldValue, 1) & ")"
                                    If Not DT.InsertUnique(sSQL, erMsg, iToBeTableID) Then
                                        Return False
                                    Else
                                        'Insert/ID Success. Save the new ID to the input table.
                                        inRow(curCol.SystemColName) = iToBeTableID
                                        'Added 11/05/2004
                                        If Not curCol.ComboTable Is Nothing Then
                                            Dim aNewRow As DataRow = curCol.ComboTable.NewRow
                                            aNewRow(curCol.ComboTableDataField) = xNullFunctions.sNull(curCol.GetDisplayDataForThisColumn(inRow), 0)
                                            aNewRow(curCol.ComboTableIDField) = iToBeTableID
                                            curCol.ComboTable.Rows.Add(aNewRow)
                                            curCol.ComboTable.AcceptChanges()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        If Not curCol.IsLinkTable Then
                            sFinIns &= IIf(sFinIns = "", "(", ",") & curCol.SystemColName
                            sFinInsVal &= IIf(sFinInsVal = "", "(", ",") & curCol.GetDataInput(inRow)

                            'If TableKey has a value, this is an update.
                            sFinUpdates &= IIf(sFinUpdates = "", " SET ", ",") & curCol.SystemColName & " = " & curCol.GetDataInput(inRow)

                        Else
                            bHasLinkTable = True

                            If Not arDestLinks.Contains(curCol) Then
                                arDestLinks.Add(curCol)
                            End If
                            'I'll have to process these after processing sFinIns because the Link Table 
                            'needs the main table key, therefore I'll create a separate collection called 
                            'arDestLinks that will make it easy for me to loop through and handle the link tables.
                        End If
                    End If
                Next
                'Now that the SQL Type statements have been constructed, Execute...

                Dim erQty As Integer = 0
                Dim iInsertID As Integer = 0
                If sFinWhere <> "" And bAllowUpdates Then
                    'OK at this point I will have a valid UPDATE sql and can safely insert "IsDeleted = 0 " into the 
                    'update statement (sFinUpdates).  As designed, the unique insert key index for the vendor table is 
                    'on all columns EXCEPT isdeleted.  In other words, two vendors can have the same name if 
                    'isdeleted is different.  However, there is also a unique index on all columns other than isdeleted
                    'and vendorid and that index forces insert duplication issue with a person who is deleted, to be
                    'prevented in order to avoid the index violation.  
                    sFinUpdates &= ", IsDeleted = 0 "
                    sSQL = "UPDATE " & sTableName & sFinUpdates & sFinWhere
                    If Not DT.UpdateRA(sSQL, erQty, erMsg) Then
                        LogRowAsError(inRow, sSQL, erMsg)
                        'do not return.  Port started out to spot on.  ??????  Continue processing the input rows???

                    Else
                        sSQL = "SELECT " & sIdentity & " FROM " & sTableName & sFinWhere
                        DT.SelectScalarInteger(sSQL, iInsertID, erMsg)
                        If bContactNameIsPrimary And iInsertID > 0 Then
                            'UPDATE VendorContacts SET IsPrimary = 1 WHERE Name = Primary AND Vendor ID
                            sSQL = "UPDATE VendorContacts SET IsPrimary = 1 WHERE Name = " & sContactName & " AND IsDeleted = 0 AND VendorID = " & xNullFunctions.iNull(iInsertID, 1)
                            Dim iRowsAffected As Integer = 0
                            DT.UpdateRA(sSQL, iRowsAffected, erMsg)
                            If iRowsAffected <= 0 Then
                                'INSERT INTO VendorContacts (Name, VendorID, IsPrimary) VALUES (Name, VendorID, 1)
                                sSQL = "INSERT INTO VendorContacts (Name, VendorID, IsPrimary) VALUES (" & sContactName & ", " & xNullFunctions.iNull(iInsertID, 1) & ", 1)"
                                DT.ExecuteSQL(sSQL, erMsg)
                            End If
                        End If
                    End If
                End If

                Dim bDoInsert As Boolean = False
                'I don't think I'll ever need to do the if rows affected = 0 then do an insert 'cuz the trans by sp 
                'already checks for duplicate rows and if the id is the same no update will occur...
                If erQty <= 0 Then
                    'Just try to do an insert.. Test for an Update if there's a Unique SQL Error... (this will happen when 
                    'the where condition used in the Sproc doesn't match the Unique Index in the DB
                    If bOnlyInsertNewRecords Then
                        sSQL = "SELECT " & sIdentity & " FROM " & sTableName & sFinWhere
                        DT.SelectScalarInteger(sSQL, iInsertID, erMsg)
                        If iInsertID <= 0 Then
                            bDoInsert = True
                        End If
                    Else
                        'Just insert the record WITHOUT checking the database for a duplicate record.
                        bDoInsert = True
                    End If

                    If bDoInsert Then
                        sSQL = "INSERT INTO " & sTableName & sFinIns & ") VALUES " & sFinInsVal & ")"
                        If Not DT.InsertUnique(sSQL, erMsg, iInsertID) Then
                            LogRowAsError(inRow, sSQL, erMsg)
                            'Do Not return. Post started out to spot on.  If sql insert failed, should just continue on and process the input.
                        Else
                            If sIdentity <> "" Then
                                'sFin is contained in the #1 table.
                                inRow(sIdentity) = iInsertID
                            End If
                        End If

                        'INSERT INTO VendorContacts (Name, VendorID, IsPrimary) VALUES (Name, VendorID, 1)
                        If bContactNameIsPrimary And iInsertID > 0 Then
                            sSQL = "INSERT INTO VendorContacts (Name, VendorID, IsPrimary) VALUES (" & sContactName & ", " & xNullFunctions.iNull(iInsertID, 1) & ", 1)"
                            DT.ExecuteSQL(sSQL, erMsg)
                        End If
                    End If
                End If

                If bHasLinkTable And iInsertID > 0 Then
                    'arDest contains other tables that are involved- Load them up.
                    For Each lCol As Column In arDestLinks
                        'The destCol passed to this function is obviously the table and column
                        'that will be used to hold the value as it resides in the Link Table.
                        'At a minimum I need to save the KeyInsert id to the MyTableKey field.
                        'The ColID will be the actual value that was selected by the user.

                        sSQL = "UPDATE " & lCol.LinkTableName & " SET " & lCol.LinkTableMyKeyField & " = " & iInsertID & " WHERE " & lCol.LinkTableMyKeyField & " = " & iInsertID & " AND " & lCol.LinkTableForeignKeyField & " = " & xNullFunctions.iNull(inRow(lCol.SystemColName), 1)
                        DT.UpdateRA(sSQL, erQty, erMsg)
                        If erQty <= 0 Then
                            sSQL = "INSERT INTO " & lCol.LinkTableName & "(" & lCol.LinkTableMyKeyField & "," & lCol.LinkTableForeignKeyField & ") VALUES (" & xNullFunctions.iNull(iInsertID, 1) & "," & xNullFunctions.iNull(inRow(lCol.SystemColName), 1) & ")"
                            Dim ESQLsuccsess As Boolean = DT.ExecuteSQL(sSQL, erMsg)
                            If Not ESQLsuccsess Then
                                LogRowAsError(inRow, sSQL, erMsg)
                                'Do Not return. Post started out to spot on.   Should just continue on and process the input.
                            End If
                        End If
                    Next
                End If
            Next

            'Update all the Vendor's EIN field to an encrypted format and save in FedTaxID field
            'Update all the Vendor's StateTaxID field to an encrypted format and save in StateTaxIDNum field
            'Update all the Vendor's SSN field to an encrypted format and save in SSNum field
            UpdateVendorEINToEncrypted()

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try

        Return True
    End Function

    Private Function UpdateVendorEINToEncrypted()
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sSQL As String = ""

            'Placing this logic into a try catch in case the fields don't exist

            Try
                'For all vendors that have a value in EIN, but have no value in FedTaxID, update the FedTaxId field'
                Dim sRetStr As String = ""
                DT.ExecuteSQL("UPDATE Vendors SET EIN = '' WHERE ISNULL(EIN, '') <> '' AND ISNULL(FedTaxID, '') <> ''", sRetStr)

                sSQL = "SELECT VendorID, EIN FROM Vendors WHERE ISNULL(EIN, '') <> '' AND ISNULL(FedTaxID, '') = ''"

                Dim dsToModify As New DataSet
                If DT.SelectFill(sSQL, "VND", dsToModify, sRetStr) Then
                    Dim sqlUpdateVendors As New ArrayList()

                    For Each rowV As DataRow In dsToModify.Tables("VND").Rows
                        Dim sEINValueToEncrypt As String = xNullFunctions.sNull(rowV("EIN"), 0)
                        Dim sVendorEncrypted As String = SharedObjects.Functions.ENCRYPT64(sEINValueToEncrypt)
                        sSQL = "UPDATE Vendors SET FedTaxID = " & xNullFunctions.sNull(sVendorEncrypted, 1) & " WHERE VendorID = " & xNullFunctions.iNull(rowV("VendorID"), 0)
                        sqlUpdateVendors.Add(sSQL)
                    Next

                    If sqlUpdateVendors.Count > 0 Then
                        DT.ExecuteMultipleASYNC(sqlUpdateVendors, sRetStr)
                    End If
                End If
            Catch ex As Exception
                'DO Nothing - Continue to encrypt other fields
            End Try

            Try
                'For all vendors that have a value in StateTaxID, but have no value in StateTaxIDNum, update the StateTaxIDNum field'
                Dim sRetStr As String = ""
                DT.ExecuteSQL("UPDATE Vendors SET StateTaxID = '' WHERE ISNULL(StateTaxID, '') <> '' AND ISNULL(StateTaxIDNum, '') <> ''", sRetStr)

                sSQL = "SELECT VendorID, StateTaxID FROM Vendors WHERE ISNULL(StateTaxID, '') <> '' AND ISNULL(StateTaxIDNum , '') = ''"

                Dim dsToModify As New DataSet
                If DT.SelectFill(sSQL, "VND", dsToModify, sRetStr) Then
                    Dim sqlUpdateVendors As New ArrayList()

                    For Each rowV As DataRow In dsToModify.Tables("VND").Rows
                        Dim sStateTaxIDValueToEncrypt As String = xNullFunctions.sNull(rowV("StateTaxID"), 0)
                        Dim sStateTaxIDEncrypted As String = SharedObjects.Functions.ENCRYPT64(sStateTaxIDValueToEncrypt)
                        sSQL = "UPDATE Vendors SET StateTaxIDNum = " & xNullFunctions.sNull(sStateTaxIDEncrypted, 1) & " WHERE VendorID = " & xNullFunctions.iNull(rowV("VendorID"), 0)
                        sqlUpdateVendors.Add(sSQL)
                    Next

                    If sqlUpdateVendors.Count > 0 Then
                        DT.ExecuteMultipleASYNC(sqlUpdateVendors, sRetStr)
                    End If
                End If
            Catch ex As Exception
                'DO Nothing - Continue to encrypt other fields
            End Try

            Try
                'For all vendors that have a value in SSN, but have no value in SSNum, update the SSNum field'
                Dim sRetStr As String = ""
                DT.ExecuteSQL("UPDATE Vendors SET SSN = '' WHERE ISNULL(SSN, '') <> '' AND ISNULL(SSNum, '') <> ''", sRetStr)

                sSQL = "SELECT VendorID, SSN FROM Vendors WHERE ISNULL(SSN, '') <> '' AND ISNULL(SSNum, '') = ''"

                Dim dsToModify As New DataSet
                If DT.SelectFill(sSQL, "VND", dsToModify, sRetStr) Then
                    Dim sqlUpdateVendors As New ArrayList()

                    For Each rowV As DataRow In dsToModify.Tables("VND").Rows
                        Dim sSSNValueToEncrypt As String = xNullFunctions.sNull(rowV("SSN"), 0)
                        Dim sSSNEncrypted As String = SharedObjects.Functions.ENCRYPT64(sSSNValueToEncrypt)
                        sSQL = "UPDATE Vendors SET SSNum = " & xNullFunctions.sNull(sSSNEncrypted, 1) & " WHERE VendorID = " & xNullFunctions.iNull(rowV("VendorID"), 0)
                        sqlUpdateVendors.Add(sSQL)
                    Next

                    If sqlUpdateVendors.Count > 0 Then
                        DT.ExecuteMultipleASYNC(sqlUpdateVendors, sRetStr)
                    End If
                End If
            Catch ex As Exception
                'DO Nothing - Continue to encrypt other fields
            End Try

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Data Import")
        End Try
    End Function
#End Region

End Class
