' Shared data-access helpers save a document's metadata and look up lockbox records, client names,
' primary contacts and unit accounts, all through the Data object passed in as ldt. Whenever a
' Data call reports failure through its error description, that text is rethrown as an exception,
' so callers never get a partial result from a failed query. New documents upload their binary
' before their metadata is saved, because the stored procedure's output supplies the document's
' new ID. The bulk lookups split their inputs into fixed batches (100 unit account IDs for
' contacts, 500 account numbers for unit accounts) and report progress through an optional
' callback after each batch.
Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.IO
Imports System.Linq
Imports System.Web
Imports Caliber.Exceptions
Imports CaliberData
Imports CommonClasses
Imports CommonClasses.Enums.GeneralEnums
Imports CommonClasses.Enums.ObjectTypes
Imports CommonClasses.Files.Documents
Imports DevExpress.XtraEditors
Imports EmailFactory.EmailDTO
Imports EventFactory
Imports EventFactory.EventTypes
Imports ErrorReportingProjects
Imports Integrations
Imports Integrations.Banking
Imports AlmeVo
Imports Reports
Imports SelectQueryBuilder

Partial Public Class CommonFunctions

#Region " File Functions "

    ' This is a "static" function that takes a Document object and Data 
    ' object to save the Document (if all goes well).
    '
    Public Shared Sub SaveDocument(ByVal doc As Document, ByVal ldt As Data)

        ' The Data methods fill this with their error text on failure, and it becomes the message
        ' of the exception thrown.
        Dim sErrorDescription As String = ""
        Dim paramed As List(Of OleDbParameter)
        paramed = New List(Of OleDbParameter)()

        Dim title As String, uniqueName As String, savedPath As String, extension As String, addedBy As String

        ' Only a new document (ID 0) uploads its binary, and this happens before the metadata
        ' save. An upload failure is thrown here, outside the Try below, so it reaches the caller
        ' without the metadata wrapper message.
        If doc.ID = 0 Then
            ' save the doc to its "locations"
            If Not ldt.UploadObject(doc.Bin, "Documents", "DocumentID", "DocBLOB", doc.ID, sErrorDescription) Then
                ' the blob save failed - this isn't good - send the error back up the chain
                Throw New System.Exception(sErrorDescription)
            End If
        End If


        ' if the blob was saved correctly (or this is a previous document) then save the object
        '
        title = ""
        uniqueName = ""
        savedPath = ""
        addedBy = ""
        extension = ""
        ' Each null string property is sent as an empty string, so every string parameter given to
        ' the procedure holds a value rather than Nothing.
        If doc.DocTitle IsNot Nothing Then title = doc.DocTitle
        If doc.UniqueName IsNot Nothing Then uniqueName = doc.UniqueName
        If doc.DocPath IsNot Nothing Then savedPath = doc.DocPath
        If doc.AddedBy IsNot Nothing Then addedBy = doc.AddedBy
        If doc.Extension IsNot Nothing Then extension = doc.Extension

        paramed.Add(BuildParam(OleDbType.Integer, doc.ID, "@DocumentID"))
        paramed.Add(BuildParam(OleDbType.Integer, doc.ItemID, "@ItemID"))
        paramed.Add(BuildParam(OleDbType.Integer, doc.ItemType, "@ItemType"))
        paramed.Add(BuildParam(OleDbType.VarChar, title, "@DocTitle", , 200))
        paramed.Add(BuildParam(OleDbType.VarChar, uniqueName, "@UniqueName", , 200))
        paramed.Add(BuildParam(OleDbType.LongVarChar, savedPath, "@DocPath"))
        paramed.Add(BuildParam(OleDbType.VarChar, addedBy, "@AddedBy", , 100))
        paramed.Add(BuildParam(OleDbType.VarChar, extension, "@Extension", , 10))
        ' The upload date is today's date with no time part, and it is set on every save,
        ' including re-saves of existing documents.
        paramed.Add(BuildParam(OleDbType.Date, Date.Today, "@UploadDate"))
        paramed.Add(BuildParam(OleDbType.Integer, doc.GetDocType, "@DocType"))
        paramed.Add(BuildParam(OleDbType.Integer, doc.DisplayOrder, "@DisplayOrder"))
        paramed.Add(BuildParam(OleDbType.Boolean, doc.DisplayOnWeb, "@DisplayOnWeb"))
        paramed.Add(BuildParam(OleDbType.Integer, doc.CreatedBy, "@UserID"))
        ' This output parameter must stay the last one added, because the new ID is read back from
        ' paramed(paramed.Count - 1) after the call.
        paramed.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Try
            If Not ldt.ExecuteSP("SaveDocument", paramed.ToArray, sErrorDescription) Then
                ' the save failed
                Throw New System.Exception(sErrorDescription)

            Else
                ' get the new ID
                If doc.ID = 0 Then
                    ' Only a new document takes its ID from the output parameter; 0 is the
                    ' fallback passed to iNull. Existing documents keep their ID.
                    doc.ID = xNullFunctions.iNull(paramed(paramed.Count - 1).Value, 0)
                End If

            End If

        Catch ex As System.Exception
            ' Any failure inside the Try reaches the caller wrapped under this message, with the
            ' original exception as InnerException. This includes the exception raised for a
            ' failed procedure call.
            Throw New System.Exception("Error writing document metadata to the database.", ex)
        End Try

    End Sub

#End Region

#Region " Integration "

    ''' <summary>
    ''' The Long transaction ID is sent as an OleDb Integer parameter. When no row matches, an empty
    ''' LockboxRecord is returned rather than Nothing.
    ''' </summary>
    Public Shared Function GetLockboxRecordByAllianceTransactionId(transactionId As Long, ldt As Data) As LockboxRecord

        Dim params(0) As OleDbParameter
        Dim ds As New DataSet, sErrorDescription As String = ""
        Dim lockboxRecord As New LockboxRecord

        params(0) = BuildParam(OleDbType.Integer, transactionId, "@in_TransactionID")

        If Not ldt.ExecuteSpFill("[LoadLockboxRecordByAllianceTransactionID]", params, "LB", ds, sErrorDescription) Then

            Throw New Exception(sErrorDescription)

        Else
            ' If the procedure returns several rows, only the first one is mapped.
            Dim drLockboxRecord = ds.Tables("LB").Select().FirstOrDefault
            If drLockboxRecord IsNot Nothing Then lockboxRecord = GetCaliberLockboxRecord(drLockboxRecord)
        End If

        Return lockboxRecord

    End Function

    ''' <summary>
    ''' postingDate is used only to choose among several rows returned for the same external ID.
    ''' </summary>
    Public Shared Function GetLockboxRecordByExternalID(externalId As Integer, postingDate As Date, ldt As Data) As LockboxRecord

        Dim params(0) As OleDbParameter
        Dim ds As New DataSet, sErrorDescription As String = ""
        Dim lockboxRecord As New LockboxRecord

        params(0) = BuildParam(OleDbType.Integer, externalId, "@in_ExternalID")

        If Not ldt.ExecuteSpFill("[LoadLockboxRecordByExternalID]", params, "LB", ds, sErrorDescription) Then

            Throw New Exception(sErrorDescription)

        Else
            Dim drLockboxRecord As DataRow = Nothing
            ' With exactly one row, that row is taken whatever its posting date. With zero rows
            ' the loop does nothing and an empty record is returned. With several rows, the last
            ' row whose PostingDate equals postingDate wins, because the loop does not exit early;
            ' the equality includes any time part. Each row is mapped once to compare it, and the
            ' chosen row is mapped again.
            If ds.Tables("LB").Select().Count = 1 Then
                drLockboxRecord = ds.Tables("LB").Select().FirstOrDefault
            Else
                For Each dr As DataRow In ds.Tables("LB").Select
                    If GetCaliberLockboxRecord(dr).PostingDate = postingDate Then drLockboxRecord = dr
                Next
            End If
            If drLockboxRecord IsNot Nothing Then lockboxRecord = GetCaliberLockboxRecord(drLockboxRecord)
        End If

        Return lockboxRecord

    End Function

    ''' <summary>
    ''' A missing Data object or a non-positive ID returns an empty string without querying, so
    ''' clientId 0 gives "".
    ''' </summary>
    Public Shared Function GetClientNameFromClientID(clientId As Integer, ldt As Data) As String

        If ldt Is Nothing Then Return String.Empty
        If clientId <= 0 Then Return String.Empty

        Dim ds As New DataSet
        Dim sErrorDescription As String = ""
        Dim params(0) As OleDbParameter

        params(0) = BuildParam(OleDbType.Integer, clientId, "@ClientID")

        If Not ldt.ExecuteSpFill("GetClientNameFromClientID", params, "CN", ds, sErrorDescription) Then
            Throw New Exception(sErrorDescription)
        End If

        If ds.Tables("CN").Rows.Count > 0 Then
            ' Only the ClientName column of the first returned row is read.
            Return CStr(ds.Tables("CN").Rows(0)("ClientName"))
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Get the UnitAccount Primary Contact and return a Contact
    ''' </summary>
    Public Shared Function GetPrimaryContactByUnitAccount(unitAccountId As Integer, ldt As Data) As Contact

        ' query the database for the raw data
        Dim ds = New DataSet
        Dim sErrorDescription As String = ""

        ' The query runs through the shared Globals.DT, not ldt. ldt supplies only the connection
        ' parameters given to the Contact.
        Dim SQL As String = ""

        ' The ID is concatenated into the EXEC text; as an Integer it needs no quoting.
        SQL = "EXEC LoadPrimaryContact " & xNullFunctions.iNull(unitAccountId, 1)

        'fill the dataset
        If Not Globals.DT.SelectFill(SQL, "PC", ds, sErrorDescription) Then
            Throw New Exception(sErrorDescription)
        End If

        ' retrieve the data for consumption
        If ds.Tables("PC").Rows.Count = 0 Then Return Nothing
        Dim dr = ds.Tables("PC").Rows(0)
        ' The Contact is built from the first row only, with connection parameters copied from ldt
        ' and the global user gUsr.
        Dim PrimaryContact As New Contact(New ConnectionParameters(ldt.ConnectionString, ldt.URL, ldt.ConnectionType, SharedObjects.Globals.gUsr), dr, False)

        Return PrimaryContact

    End Function

    ''' <summary>
    ''' Rows are matched on either column. Each row is checked in returned order, AccountNumber
    ''' first and then PriorAccountNumber, before moving on. So if row 1 matches only on the prior
    ''' number and row 2 matches on the account number, row 1 is returned.
    ''' </summary>
    Public Shared Function GetUnitAccountByAccountNumbers(accountNumber As String, priorAccountNumber As String, ldt As Data) As UnitAccount

        Dim dt As New DataTable
        Dim sErrorDescription As String = ""
        ' Embedded single quotes are doubled to keep each value inside its SQL literal, and
        ' Nothing is sent as an empty string.
        Dim sql As String = $"SELECT UnitAccountID, AccountType, AccountNumber, PriorAccountNumber, UnitID, GroupID, ClientID, StartDate
                                , EndDate, IsCurrent, OfficialDeedNames, SecurityCode, IsDeleted, StatusID
	                            , DateCreated, CreatedBy, LastModified, ExternalKey, AccountNumber2, NoWebLogin
                                , ManualSetLogin, ManualLoginValue, AccountingHold, AlternateStatusID, iColligoAccountID
                             FROM UnitAccounts
                             WHERE AccountNumber = '{If(accountNumber, "").Replace("'", "''")}' OR PriorAccountNumber = '{If(priorAccountNumber, "").Replace("'", "''")}'"

        If Not ldt.SelectFillTable(sql, dt, sErrorDescription) Then
            Throw New Exception(sErrorDescription)
        End If

        Dim selectedRow As DataRow = Nothing
        For Each dr As DataRow In dt.Rows
            ' In Visual Basic string comparison, Nothing equals "", so a Nothing argument compares
            ' the same way as an empty one.
            If xNullFunctions.sNull(dr("AccountNumber")) = accountNumber Then
                selectedRow = dr
                Exit For
            End If
            If xNullFunctions.sNull(dr("PriorAccountNumber")) = priorAccountNumber Then
                selectedRow = dr
                Exit For
            End If
        Next

        ' Nothing is returned when no row matches either number.
        If selectedRow Is Nothing Then
            Return Nothing
        End If

        Return GetUnitAccountFromDataRow(selectedRow)

    End Function

    ''' <summary>
    ''' Duplicate IDs are removed first. The result is keyed by unit account ID, and accounts with
    ''' no primary contact row are absent from the dictionary.
    ''' </summary>
    Public Shared Function GetPrimaryContactsByUnitAccounts(unitAccountIds As IEnumerable(Of Integer), ldt As Data, Optional progress As Action(Of Integer, Integer) = Nothing) As Dictionary(Of Integer, Contact)

        Dim ret = New Dictionary(Of Integer, Contact)
        Dim connParams = New ConnectionParameters(ldt.ConnectionString, ldt.URL, ldt.ConnectionType, SharedObjects.Globals.gUsr)
        Dim uaIds = unitAccountIds.Distinct.ToList

        For i As Integer = 0 To uaIds.Count - 1 Step 100

            ' For example, 250 IDs give batches at i = 0, 100 and 200, sized 100, 100 and 50.
            ' Progress is then reported as 100/250, 200/250 and 250/250.
            Dim uaBatch = uaIds.Skip(i).Take(100).ToList()
            ' A failed batch returns before adding anything to ret, so retrying it one ID at a
            ' time cannot duplicate entries. The result of each single-ID retry is not checked.
            If Not TryLoadPrimaryContacts(uaBatch, connParams, ldt, ret) Then
                For Each uaId In uaBatch
                    TryLoadPrimaryContacts(New List(Of Integer) From {uaId}, connParams, ldt, ret)
                Next
            End If
            progress?.Invoke(i + uaBatch.Count, uaIds.Count)

        Next

        Return ret

    End Function

    ''' <summary>
    ''' All IDs go to the server as one batch of EXEC statements, and one result table is expected
    ''' per ID, in the same order. Table i is therefore paired with unitAccountIds(i).
    ''' </summary>
    Private Shared Function TryLoadPrimaryContacts(unitAccountIds As List(Of Integer), cp As ConnectionParameters, ldt As Data, contacts As Dictionary(Of Integer, Contact)) As Boolean

        Dim ds = New DataSet
        Dim sErrorDescription As String = ""

        Dim sql As String = String.Join(Environment.NewLine, unitAccountIds.Select(Function(id) $"EXEC LoadPrimaryContact {id};"))

        If Not ldt.SelectFill(sql, "PC", ds, sErrorDescription) Then
            Throw New Exception(sErrorDescription)
        End If

        ' Ensure that results are returned for all unit accounts
        If unitAccountIds.Count > 1 And Not (ds.Tables.Count = unitAccountIds.Count) Then
            Return False 'may have surpassed the size limit of SQL queries for this server, return and try again with smaller batches
        End If

        For i As Integer = 0 To unitAccountIds.Count - 1
            ' This guards the single-ID case, where a missing table is not treated as failure and
            ' simply adds nothing.
            If i < ds.Tables.Count Then
                If ds.Tables(i).Rows.Count > 0 Then
                    ' The first row of each table becomes the contact. The indexer overwrites any
                    ' entry already stored for that ID.
                    contacts(unitAccountIds(i)) = New Contact(cp, ds.Tables(i).Rows(0), False)
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Null and empty numbers are dropped, and duplicates are removed within each list. Each
    ''' fetched row is added to the lookup under both its account number and its prior number.
    ''' </summary>
    Public Shared Function GetUnitAccountsByAccountNumbers(
        accountNumbers As IEnumerable(Of String),
        priorAccountNumbers As IEnumerable(Of String),
        ldt As Data,
        Optional progress As Action(Of Integer, Integer) = Nothing
    ) As UnitAccountLookup

        Dim ret As New UnitAccountLookup

        Dim uniqueAccountNumbers = accountNumbers.Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct.ToList
        Dim uniquePriorAccountNumbers = priorAccountNumbers.Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct.ToList

        ' In Visual Basic, / yields a Double, so the division rounds up. For example, 1200 account
        ' numbers and 300 prior numbers give Ceiling(1200/500) = 3 batches; all 300 prior numbers
        ' fall in batch 0, and batches 1 and 2 query only AccountNumber. Two empty lists give 0
        ' batches, so no query runs and an empty lookup is returned.
        Dim batchCount As Integer = CInt(Math.Ceiling(Math.Max(uniqueAccountNumbers.Count, uniquePriorAccountNumbers.Count) / 500))

        For batch = 0 To batchCount - 1

            ' get batch of each type of accounts
            Dim accountNumberBatch = uniqueAccountNumbers.Skip(batch * 500).Take(500).ToList()
            Dim priorAccountNumberBatch = uniquePriorAccountNumbers.Skip(batch * 500).Take(500).ToList()

            ' format filter conditions
            Dim conditions As New List(Of String)
            ' At least one condition is always added, because every batch below batchCount has
            ' items at its offset in the longer list.
            If accountNumberBatch.Count > 0 Then
                conditions.Add($"AccountNumber IN ({ToSqlStringList(accountNumberBatch)})")
            End If
            If priorAccountNumberBatch.Count > 0 Then
                conditions.Add($"PriorAccountNumber IN ({ToSqlStringList(priorAccountNumberBatch)})")
            End If

            ' query the database for this batch of UnitAccounts
            Dim dt As New DataTable
            Dim sErrorDescription As String = ""
            ' The conditions are joined with OR. A row can match an account number in one batch
            ' and a prior number in another, so the same row may be passed to ret.Add more than
            ' once.
            Dim sql As String = $"SELECT UnitAccountID, AccountType, AccountNumber, PriorAccountNumber, UnitID, GroupID, ClientID, StartDate
                                    , EndDate, IsCurrent, OfficialDeedNames, SecurityCode, IsDeleted, StatusID
                                    , DateCreated, CreatedBy, LastModified, ExternalKey, AccountNumber2, NoWebLogin
                                    , ManualSetLogin, ManualLoginValue, AccountingHold, AlternateStatusID, iColligoAccountID
                                 FROM UnitAccounts
                                 WHERE {String.Join(" OR ", conditions)}
                                 ORDER BY UnitAccountID"

            If Not ldt.SelectFillTable(sql, dt, sErrorDescription) Then
                Throw New Exception(sErrorDescription)
            End If

            ' add the batch's fetched data to results
            For Each dr As DataRow In dt.Rows
                ret.Add(
                    xNullFunctions.sNull(dr("AccountNumber")),
                    xNullFunctions.sNull(dr("PriorAccountNumber")),
                    GetUnitAccountFromDataRow(dr)
                )
            Next

            ' Progress here counts batches completed, not account numbers.
            progress?.Invoke(batch + 1, batchCount)

        Next

        Return ret

    End Function

    Private Shared Function ToSqlStringList(values As IEnumerable(Of String)) As String
        ' Each value is quoted and its embedded quotes are doubled. For example, O'Neil and A1
        ' become 'O''Neil','A1'.
        Return String.Join(",", values.Select(Function(x) $"'{x.Replace("'", "''")}'"))
    End Function

    ''' <summary>
    ''' Each column read here must be present in the row, which the SELECT lists above supply.
    ''' UnitAccountID is converted with CInt, and the other columns go through the xNullFunctions
    ''' helpers matching their type.
    ''' </summary>
    Private Shared Function GetUnitAccountFromDataRow(dr As DataRow) As UnitAccount

        Dim ua As New UnitAccount
        With ua
            If dr("UnitAccountID") IsNot Nothing Then .ID = CInt(dr("UnitAccountID"))
            If dr("AccountType") IsNot Nothing Then .AccountType = xNullFunctions.iNull(dr("AccountType"))
            If dr("AccountNumber") IsNot Nothing Then .AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
            If dr("PriorAccountNumber") IsNot Nothing Then .PriorAccountNumber = xNullFunctions.sNull(dr("PriorAccountNumber"))
            If dr("UnitID") IsNot Nothing Then .UnitID = xNullFunctions.iNull(dr("UnitID"))
            If dr("GroupID") IsNot Nothing Then .GroupID = xNullFunctions.iNull(dr("GroupID"))
            If dr("ClientID") IsNot Nothing Then .ClientID = xNullFunctions.iNull(dr("ClientID"))
            If dr("StartDate") IsNot Nothing Then .StartDate = xNullFunctions.dNull(dr("StartDate"))
            If dr("EndDate") IsNot Nothing Then .EndDate = xNullFunctions.dNull(dr("EndDate"))
            If dr("IsCurrent") IsNot Nothing Then .IsCurrent = xNullFunctions.bNull(dr("IsCurrent"))
            If dr("OfficialDeedNames") IsNot Nothing Then .OfficialDeedNames = xNullFunctions.sNull(dr("OfficialDeedNames"))
            If dr("SecurityCode") IsNot Nothing Then .SecurityCode = xNullFunctions.sNull(dr("SecurityCode"))
            If dr("ExternalKey") IsNot Nothing Then .ExternalKey = xNullFunctions.sNull(dr("ExternalKey"))
            If dr("AccountNumber2") IsNot Nothing Then .AccountNumber2 = xNullFunctions.sNull(dr("AccountNumber2"))
            If dr("NoWebLogin") IsNot Nothing Then .NoWebLogin = xNullFunctions.bNull(dr("NoWebLogin"))
            If dr("ManualSetLogin") IsNot Nothing Then .ManualSetLogin = xNullFunctions.bNull(dr("ManualSetLogin"))
            If dr("ManualLoginValue") IsNot Nothing Then .ManualLoginValue = xNullFunctions.bNull(dr("ManualLoginValue"))
            If dr("AccountingHold") IsNot Nothing Then .AccountingHold = xNullFunctions.bNull(dr("AccountingHold"))
            If dr("AlternateStatusID") IsNot Nothing Then .AlternateStatusID = xNullFunctions.iNull(dr("AlternateStatusID"))
            If dr("iColligoAccountID") IsNot Nothing Then .iColligoAccountID = xNullFunctions.iNull(dr("iColligoAccountID"))
        End With

        Return ua
    End Function


    ''' <summary>
    ''' If the procedure returns several rows, only the first is used. An empty LockboxRecord is
    ''' returned when none matches.
    ''' </summary>
    Public Shared Function GetLockboxRecord(recordId As Integer, ldt As Data) As LockboxRecord

        Dim params(0) As OleDbParameter
        Dim ds As New DataSet, sErrorDescription As String = ""
        Dim lockboxRecord As New LockboxRecord

        params(0) = BuildParam(OleDbType.Integer, recordId, "@in_RecordID")

        If Not ldt.ExecuteSpFill("[LoadLockboxRecordByRecordID]", params, "LB", ds, sErrorDescription) Then

            Throw New Exception(sErrorDescription)

        Else
            Dim drLockboxRecord = ds.Tables("LB").Select().FirstOrDefault
            If drLockboxRecord IsNot Nothing Then lockboxRecord = GetCaliberLockboxRecord(drLockboxRecord)
        End If

        Return lockboxRecord

    End Function

#End Region

End Class
