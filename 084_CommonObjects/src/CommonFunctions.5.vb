' Loads integration partner, partner settings, import definition, import-to-bank link and bank
' records from the database and saves some of them back. Every read goes through the Data object
' ldt, which fills a DataSet table named by the caller, either from a stored procedure
' (ExecuteSPFill) or from inline SELECT text (SelectFill). Rows are then copied field by field
' into model objects, with DBNull swapped for a default. Writes call a stored procedure or build
' an UPDATE or INSERT, and each failure the data layer reports is rethrown as an Exception
' carrying its error message. Lookups that find nothing differ: some return an empty object, one
' returns Nothing, and the list readers return an empty list.
Imports System.Data.OleDb
Imports CaliberData
Imports CommonClasses
Imports Integrations
Imports Integrations.Banking
Imports Integrations.Models
Imports SharedObjects


Partial Public Class CommonFunctions

    ''' <summary>
    ''' RecordID is copied unconditionally, so a DBNull there fails the conversion. Every other
    ''' column is copied only when it holds a value, and otherwise the LockboxRecord keeps its
    ''' default. Each named column must exist in the row's table, since the DataRow indexer throws
    ''' for an unknown column name. The values are converted late to each property's type, so a
    ''' column whose type does not fit its property throws at run time.
    ''' </summary>
    Private Shared Function GetCaliberLockboxRecord(dr As DataRow) As LockboxRecord

        If (dr Is Nothing) Then Throw New ArgumentNullException(NameOf(dr))

        Dim ret As New LockboxRecord()

        With ret

            .RecordId = dr("RecordID")

            If Not dr("UnitAccountID") Is Nothing AndAlso Not IsDBNull(dr("UnitAccountID")) Then .UnitAccountId = dr("UnitAccountID")
            If Not dr("UnitAccountNumber") Is Nothing AndAlso Not IsDBNull(dr("UnitAccountNumber")) Then .UnitAccountNumber = dr("UnitAccountNumber")

            If Not dr("PostingDate") Is Nothing AndAlso Not IsDBNull(dr("PostingDate")) Then .PostingDate = dr("PostingDate")
            If Not dr("Description") Is Nothing AndAlso Not IsDBNull(dr("Description")) Then .Description = dr("Description")
            If Not dr("RefNumber") Is Nothing AndAlso Not IsDBNull(dr("RefNumber")) Then .RefNumber = dr("RefNumber")
            If Not dr("PostingCodeID") Is Nothing AndAlso Not IsDBNull(dr("PostingCodeID")) Then .PostingCodeId = dr("PostingCodeID")
            If Not dr("ARTransactionID") Is Nothing AndAlso Not IsDBNull(dr("ARTransactionID")) Then .ARTransactionId = dr("ARTransactionID")
            If Not dr("Matched") Is Nothing AndAlso Not IsDBNull(dr("Matched")) Then .Matched = dr("Matched")
            If Not dr("Posted") Is Nothing AndAlso Not IsDBNull(dr("Posted")) Then .Posted = dr("Posted")
            If Not dr("Source") Is Nothing AndAlso Not IsDBNull(dr("Source")) Then .Source = dr("Source")
            If Not dr("ExtraData") Is Nothing AndAlso Not IsDBNull(dr("ExtraData")) Then .ExtraData = dr("ExtraData")
            If Not dr("BatchID") Is Nothing AndAlso Not IsDBNull(dr("BatchID")) Then .BatchId = dr("BatchID")
            If Not dr("BankBatchID") Is Nothing AndAlso Not IsDBNull(dr("BankBatchID")) Then .BankBatchId = dr("BankBatchID")
            If Not dr("BankPrimaryKey") Is Nothing AndAlso Not IsDBNull(dr("BankPrimaryKey")) Then .BankPrimaryKey = dr("BankPrimaryKey")
            If Not dr("BankDataType") Is Nothing AndAlso Not IsDBNull(dr("BankDataType")) Then .BankDataType = dr("BankDataType")
            If Not dr("BankDataSource") Is Nothing AndAlso Not IsDBNull(dr("BankDataSource")) Then .BankDataSource = dr("BankDataSource")
            If Not dr("ParentID") Is Nothing AndAlso Not IsDBNull(dr("ParentID")) Then .ParentId = dr("ParentID")
            If Not dr("ItemAmount") Is Nothing AndAlso Not IsDBNull(dr("ItemAmount")) Then .ItemAmount = dr("ItemAmount")
            If Not dr("BankAccountNumber") Is Nothing AndAlso Not IsDBNull(dr("BankAccountNumber")) Then .BankAccountNumber = dr("BankAccountNumber")
            If Not dr("MatchType") Is Nothing AndAlso Not IsDBNull(dr("MatchType")) Then .MatchType = dr("MatchType")
            If Not dr("DoNotProcess") Is Nothing AndAlso Not IsDBNull(dr("DoNotProcess")) Then .DoNotProcess = dr("DoNotProcess")
            If Not dr("ExternalID") Is Nothing AndAlso Not IsDBNull(dr("ExternalID")) Then .ExternalId = dr("ExternalID")
            If Not dr("ErrorMessage") Is Nothing AndAlso Not IsDBNull(dr("ErrorMessage")) Then .ErrorMessage = dr("ErrorMessage")
            If Not dr("LockboxCode") Is Nothing AndAlso Not IsDBNull(dr("LockboxCode")) Then .LockboxCode = dr("LockboxCode")

        End With

        Return ret

    End Function


    ''' <summary>
    ''' Convenience overload that runs the lookup against DT and sends no override type.
    ''' </summary>
    Public Shared Function GetIntegrationPartner(integrationPartnerId As Integer) As IntegrationPartner

        Return GetIntegrationPartner(integrationPartnerId, DT, Nothing)

    End Function


    ''' <summary>
    ''' Retrieves an integration partner
    ''' </summary>
    ''' <param name="integrationPartnerId"></param>
    ''' <param name="ldt"></param>
    ''' <param name="overrideType"></param>
    ''' <returns></returns>
    Public Shared Function GetIntegrationPartner(integrationPartnerId As Integer, ByVal ldt As Data, ByVal overrideType As String) As IntegrationPartner

        ' The partner is created before the query runs, so when no row comes back an empty
        ' IntegrationPartner is returned rather than Nothing.
        Dim partner As New IntegrationPartner()
        ' In VB, params(1) declares two slots, indexes 0 and 1.
        Dim params(1) As OleDbParameter
        Dim ds As New DataSet
        Dim errMsg As String = ""


        'sanity check
        If integrationPartnerId = 0 Then
            ' Only zero is rejected here; a negative id still goes to the procedure.
            Throw New ArgumentException("Integration partner ID is required.")
        End If


        'set params
        params(0) = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, integrationPartnerId, "@in_IntegrationPartnerID")

        ' A null or empty override type is sent as DBNull, so the procedure receives SQL NULL
        ' rather than an empty string.
        If Not String.IsNullOrEmpty(overrideType) Then
            params(1) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, overrideType, "@in_OverrideType")
        Else
            params(1) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, DBNull.Value, "@in_OverrideType")
        End If


        'execute proc
        If ldt.ExecuteSPFill("[LoadIntegrationPartner]", params, "IPS", ds, errMsg) = False Then
            Throw New Exception(errMsg)
        End If


        'pull the record
        Dim dr As DataRow = ds.Tables("IPS").Select().FirstOrDefault()


        'populate integration partner
        If dr IsNot Nothing Then

            'populate the integration partner
            If dr("CompanyName") IsNot Nothing Then
                partner.CompanyName = dr("CompanyName").ToString()
            End If
            If dr("BaseUrl") IsNot Nothing Then
                partner.BaseUrl = dr("BaseUrl").ToString()
            End If
            If dr("ClientID") IsNot Nothing Then
                ' ClientID, ClientSecret and Token are stored through Functions.ENCRYPT64 in
                ' SaveIntegrationPartner and read back here through Functions.DECRYPT64, so the
                ' two calls must stay paired.
                partner.ClientId = Functions.DECRYPT64(dr("ClientID").ToString())
            End If
            If dr("ClientSecret") IsNot Nothing Then
                partner.ClientSecret = Functions.DECRYPT64(dr("ClientSecret").ToString())
            End If
            If dr("Token") IsNot Nothing Then
                partner.Token = Functions.DECRYPT64(dr("Token").ToString())
            End If
            ' IntegrationPartnerID has no null check; Convert.ToInt32 throws InvalidCastException
            ' on DBNull.
            partner.IntegrationPartnerID = Convert.ToInt32(dr("IntegrationPartnerID"))
            ' Visibility is the only column here guarded against DBNull, so a NULL value leaves
            ' the property at its default.
            If dr("Visibility") IsNot Nothing AndAlso Not IsDBNull(dr("Visibility")) Then
                partner.Visibility = dr("Visibility").ToString()
            End If
            If dr("AllowEditCredentials") IsNot Nothing Then
                partner.AllowCredentialsEdit = Convert.ToBoolean(dr("AllowEditCredentials"))
            End If

        End If

        Return partner

    End Function


    Public Shared Function GetIntegrationPartnerSettings(id As Integer, ldt As Data) As IntegrationPartnerSettings

        Dim errMsg As String = ""
        Dim ds As New DataSet

        ' Only the first matching row is used. With no ORDER BY, the database decides which row
        ' comes first when several match.
        Dim sql As String = $"SELECT IntegrationPartnerID, ProviderID, BankName FROM IntegrationPartnerSettings WHERE IntegrationPartnerID = {id}"
        If Not ldt.SelectFill(sql, "banks", ds, errMsg) Then Throw New Exception(errMsg)

        If ds.Tables("banks").Rows.Count > 0 Then

            Dim dr As DataRow = ds.Tables("banks").Rows(0)
            ' IntegrationPartnerID and ProviderID are converted without null checks, while
            ' BankName is optional and stays at its default when NULL.
            Dim bank As New IntegrationPartnerSettings With {
                .IntegrationPartnerId = Convert.ToInt32(dr("IntegrationPartnerID")),
                .ProviderId = Convert.ToInt32(dr("ProviderID"))
            }
            If Not IsDBNull(dr("BankName")) Then
                bank.BankName = dr("BankName").ToString()
            End If

            Return bank

        End If

        ' When no row matches, the result is Nothing, unlike GetIntegrationPartner, which returns
        ' an empty object.
        Return Nothing

    End Function


    Public Shared Sub SaveIntegrationPartner(partner As IntegrationPartner, ldt As Data)

        ' Six parameters, indexes 0 to 5. Visibility and AllowCredentialsEdit are not sent, so
        ' saving through this method does not change them.
        Dim params(5) As OleDbParameter
        params(0) = AlmeVo.BuildParam.BuildParam(OleDbType.Integer, partner.IntegrationPartnerID, "@in_IntegrationPartnerID")
        params(1) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, partner.CompanyName, "@in_CompanyName", , 50)
        params(2) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, partner.BaseUrl, "@in_BaseUrl", , 255)
        ' The credentials go through Functions.ENCRYPT64 before storage, matching the DECRYPT64
        ' calls on load.
        params(3) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, Functions.ENCRYPT64(partner.ClientId), "@in_ClientID", , 100)
        params(4) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, Functions.ENCRYPT64(partner.ClientSecret), "@in_ClientSecret", , 100)
        params(5) = AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, Functions.ENCRYPT64(partner.Token), "@in_Token", , 100)


        Dim errMsg As String = ""
        If Not ldt.ExecuteSP("[SaveIntegrationPartner]", params, errMsg) Then Throw New Exception(errMsg)

    End Sub

    ''' <summary>
    ''' Retrieves the link between import definitions and bank account
    ''' </summary>
    ''' <param name="bankId">Bank Id</param>
    ''' <param name="ldt">Data object</param>
    ''' <returns></returns>
    Public Shared Function GetLinkImportToBank(bankId As Integer, ldt As Data) As LinkImportToBank

        Dim errMsg As String = ""
        Dim ds As New DataSet

        ' Only the first link row for the bank is returned.
        Dim sql As String = $"SELECT LinkID, ImportDefID, BankID, DateCreated, TaskAgentFileTemplateId FROM ImportLinkToBank WHERE BankID = {bankId}"
        If Not ldt.SelectFill(sql, "LINKS", ds, errMsg) Then Throw New Exception(errMsg)

        If ds.Tables("LINKS").Rows.Count > 0 Then

            Dim dr As DataRow = ds.Tables("LINKS").Rows(0)
            ' IIf evaluates both branches and returns Object, which is converted to each
            ' property's type on assignment. A NULL DateCreated falls back to the current time.
            Return New LinkImportToBank With {
                .LinkId = IIf(IsDBNull(dr("LinkID")), 0, dr("LinkID")),
                .ImportDefId = IIf(IsDBNull(dr("ImportDefID")), 0, dr("ImportDefID")),
                .BankId = IIf(IsDBNull(dr("BankID")), 0, dr("BankID")),
                .DateCreated = IIf(IsDBNull(dr("DateCreated")), Date.Now, dr("DateCreated")),
                .TaskAgentFileTemplateId = IIf(IsDBNull(dr("TaskAgentFileTemplateId")), 0, dr("TaskAgentFileTemplateId"))
            }

        Else
            ' With no stored link, only BankId is set and LinkId keeps its default.
            ' SaveLinkImportToBank then inserts instead of updating whenever that LinkId is not
            ' positive.
            Return New LinkImportToBank With {
                .BankId = bankId
            }
        End If

    End Function

    ''' <summary>
    ''' Save a link between import definitions and bank account
    ''' </summary>
    ''' <param name="link">Link object</param>
    ''' <param name="ldt">Data object</param>
    Public Shared Sub SaveLinkImportToBank(link As LinkImportToBank, ldt As Data)

        Dim errMsg As String = ""
        Dim sql As String = ""

        ' A positive LinkId selects UPDATE and any other value selects INSERT. DateCreated is
        ' written only on insert, as the current time in the invariant pattern yyyyMMdd HH:mm:ss,
        ' and the object's own DateCreated is never written.
        If link.LinkId > 0 Then
            sql = $"UPDATE ImportLinkToBank SET ImportDefID = {link.ImportDefId}, BankID = {link.BankId}, TaskAgentFileTemplateId = {link.TaskAgentFileTemplateId} WHERE LinkID = {link.LinkId}"
        Else
            sql = $"INSERT INTO ImportLinkToBank (ImportDefID, BankID, DateCreated, TaskAgentFileTemplateId) VALUES ({link.ImportDefId}, {link.BankId}, '{Date.Now.ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)}', {link.TaskAgentFileTemplateId})"
        End If

        ' Nothing is passed as the third argument to ExecuteSQL.
        If Not ldt.ExecuteSQL(sql, errMsg, Nothing) Then Throw New Exception(errMsg)

    End Sub


    Public Shared Function GetImportDefinitions(ldt As Data) As List(Of ImportDefinition)

        ' ldt is checked up front, so a missing Data object raises ArgumentNullException and not a
        ' NullReferenceException from inside the query.
        If ldt Is Nothing Then Throw New ArgumentNullException(NameOf(ldt))

        Dim ret As New List(Of ImportDefinition)
        Dim errMsg As String = ""
        Dim ds As New DataSet
        ' Only definitions that are not deleted and have ImportTypeEnum = 1 are returned. ISNULL
        ' in the SELECT already defaults most columns before the IsDBNull checks below.
        If Not ldt.SelectFill("SELECT ISNULL(ImportDefinitionID,0) AS ImportDefinitionID, ISNULL(DefinitionName,'') AS DefinitionName, DefinitionBlob, ISNULL(ImportTypeEnum,0) AS ImportTypeEnum, ISNULL(LockboxTAccountID,0) AS LockboxTAccountID, ISNULL(LockboxPostingCodeID,0) AS LockboxPostingCodeID, IsDeleted, CreatedBy, LastModified, ModifiedBy FROM ImportDefinitions WHERE ISNULL(IsDeleted, 0) = 0 AND ImportTypeEnum = 1", "DEFS", ds, errMsg) Then Throw New Exception(errMsg)

        ' Both branches give the caller a list, empty when nothing matches, so the result is never
        ' Nothing.
        If ds.Tables("DEFS").Rows.Count = 0 Then

            Return New List(Of ImportDefinition)

        Else

            For Each dr As DataRow In ds.Tables("DEFS").Rows
                ret.Add(New ImportDefinition With {
                            .ImportDefinitionId = If(IsDBNull(dr("ImportDefinitionID")), 0, CInt(dr("ImportDefinitionID"))),
                            .DefinitionName = IIf(IsDBNull(dr("DefinitionName")), String.Empty, dr("DefinitionName").ToString()),
                            .ImportTypeEnum = If(IsDBNull(dr("ImportTypeEnum")), 0, CInt(dr("ImportTypeEnum"))),
                            .LockBoxTAccountId = IIf(IsDBNull(dr("LockboxTAccountID")), 0, dr("LockboxTAccountID")),
                            .LockBoxPostingCodeId = IIf(IsDBNull(dr("LockboxPostingCodeID")), 0, dr("LockboxPostingCodeID")),
                            .IsDeleted = If(IsDBNull(dr("IsDeleted")), False, CBool(dr("IsDeleted")))
                            })
            Next

            Return ret

        End If

    End Function

    Public Shared Function GetImportDefinition(importDefinitionId As Integer, ldt As Data) As ImportDefinition

        If ldt Is Nothing Then Throw New ArgumentNullException(NameOf(ldt))

        Dim errMsg As String = ""
        Dim ds As New DataSet
        ' Unlike GetImportDefinitions, this lookup does not filter on ImportTypeEnum, so a
        ' definition of any type can be returned by its id.
        If Not ldt.SelectFill($"SELECT ImportDefinitionID, DefinitionName, DefinitionBlob, ImportTypeEnum, LockboxTAccountID, LockboxPostingCodeID, IsDeleted, CreatedBy, LastModified, ModifiedBy FROM ImportDefinitions WHERE ISNULL(IsDeleted, 0) = 0 AND ImportDefinitionID = {importDefinitionId}", "DEFS", ds, errMsg) Then Throw New Exception(errMsg)

        If ds.Tables("DEFS").Rows.Count = 0 Then

            ' A missing or deleted definition yields a new, empty ImportDefinition rather than
            ' Nothing.
            Return New ImportDefinition

        Else

            Dim dr As DataRow = ds.Tables("DEFS").Rows(0)

            Return New ImportDefinition With {
                .ImportDefinitionId = If(IsDBNull(dr("ImportDefinitionID")), 0, CInt(dr("ImportDefinitionID"))),
                .DefinitionName = IIf(IsDBNull(dr("DefinitionName")), String.Empty, dr("DefinitionName").ToString()),
                .ImportTypeEnum = If(IsDBNull(dr("ImportTypeEnum")), 0, CInt(dr("ImportTypeEnum"))),
                .LockBoxTAccountId = IIf(IsDBNull(dr("LockboxTAccountID")), 0, dr("LockboxTAccountID")),
                .LockBoxPostingCodeId = IIf(IsDBNull(dr("LockboxPostingCodeID")), 0, dr("LockboxPostingCodeID")),
                .IsDeleted = If(IsDBNull(dr("IsDeleted")), False, CBool(dr("IsDeleted")))
                }

        End If

    End Function

    Public Shared Function GetBanks(ldt As Data) As List(Of Bank)


        Dim ds As New DataSet
        Dim errMsg As String = ""
        ' The Catch rethrows with a bare Throw, which keeps the original stack trace. This is the
        ' overload of ExecuteSPFill that takes no parameter array.
        Try


            If Not ldt.ExecuteSPFill("LoadBanks", "Banks", ds, errMsg) Then Throw New Exception(errMsg)

        Catch ex As Exception
            Throw
        End Try

        Dim banks As New List(Of Bank)
        ' Each row is handed whole to the Bank constructor, which reads its own columns. The list
        ' follows the row order the procedure returns.
        For Each dr As DataRow In ds.Tables("Banks").Rows
            banks.Add(New Bank(dr))
        Next

        Return banks

    End Function


End Class
