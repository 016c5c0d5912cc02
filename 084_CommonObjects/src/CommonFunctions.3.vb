' Loads accounts, banks, bank integration settings, cleared-check dates, lockbox-related IDs and
' attached documents from the database, and maps each result row into a typed object, list or
' scalar. The queries run through a Data instance, either as named stored procedures with OleDb
' parameters or as EXEC text built by string interpolation. The single-argument overloads pass Dt
' in place of a Data argument. GetAccount calls GetBank to fill in its bank, and
' GetBankIntegrationPartner combines GetBank with GetIntegrationPartner. When a Data call reports
' failure, each method throws an Exception carrying the returned message, except
' GetHomeownerIdentifiers, which returns an empty list.
Imports System.Data.OleDb
Imports CaliberData
Imports CommonClasses
Imports Integrations.Banking

Partial Public Class CommonFunctions

#Region "Get a defined object"

    ''' <summary>
    ''' Runs LoadAccount for one account ID and maps only the first returned row. When no row comes
    ''' back, act is never assigned, so the result is Nothing. Throws ArgumentNullException before
    ''' any query if ldt is missing.
    ''' </summary>
    Public Shared Function GetAccount(accountId As Integer, ldt As Data) As Account
        Dim parms(0) As OleDbParameter
        Dim tblAccounts As New DataSet
        Dim tblName As String = ""
        Dim lockboxRecord As New LockboxRecord()
        If ldt Is Nothing Then Throw New ArgumentNullException
        Dim act As Account
        parms(0) = BuildParam(OleDbType.Integer, accountId, "@in_AccountID")
        ' On failure, ExecuteSPFill leaves its error text in tblName, so that text becomes the
        ' exception message.
        If Not ldt.ExecuteSPFill("[LoadAccount]", parms, "ACCT", tblAccounts, tblName) Then Throw New Exception(tblName)
        ' Select with no filter returns every row of the table, and FirstOrDefault keeps only the
        ' first one or Nothing.
        Dim dr As DataRow = tblAccounts.Tables("ACCT").Select.FirstOrDefault
        If dr IsNot Nothing Then
            ' The account is built with the same connection string, URL and connection type as
            ' ldt, so it points at the database it was loaded from.
            act = New Account(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
            act.AccountID = iNull(dr("AccountID"))
            act.ClientID = iNull(dr("ClientID"))
            act.AccountNumber = sNull(dr("AccountNumber"))
            act.AccountName = sNull(dr("AccountName"))
            act.AccountTypeID = iNull(dr("AccountTypeID"))
            act.DisplayOrder = iNull(dr("DisplayOrder"))
            act.ParentID = iNull(dr("ParentID"))
            act.Description = sNull(dr("Description"))
            ' The bank is loaded with a separate query only when BankID is not null. Otherwise
            ' Bank keeps whatever default the Account constructor gives it.
            If Not IsDBNull(dr("BankID")) Then act.Bank = GetBank(iNull(dr("BankID")), ldt)
            act.BankAccountNumber = sNull(dr("BankAccountNumber"))
            act.CheckNumberSeries = iNull(dr("CheckNumberSeries"))
            act.StartingCheckNumber = iNull(dr("StartingCheckNumber"))
            act.ACHAccount = bNull(dr("ACHAccount"))
            act.ShowBankAddress = bNull(dr("ShowBankAddress"))
            act.ShowLocation = bNull(dr("ShowLocation"))
            act.ShowFractional = bNull(dr("ShowFractional"))
            act.ShowAccountName = sNull(dr("ShowAccountName"))
            act.UseName = bNull(dr("UseName"))
            act.UseOther = bNull(dr("UseOther"))
            act.OtherName = sNull(dr("OtherName"))
            act.Reserve = bNull(dr("Reserve"))
            act.TransferToReserve = bNull(dr("TransferToReserve"))
            act.ACHCompanyIDString = sNull(dr("ACHCompanyID"))
            act.OverrideDigitalSignature = bNull(dr("OverrideDigitalSignature"))
            act.ThresholdAmount = decNull(dr("ThresholdAmount"))
        End If
        Return act
    End Function
    ''' <summary>
    ''' Loads the full bank list with LoadBanks and then picks the matching BankID in memory, so
    ''' each call reads every bank row. Throws when the ID is not in the list, so callers never get
    ''' a blank Bank for an unknown ID.
    ''' </summary>
    Public Shared Function GetBank(bankId As Integer, ldt As Data) As Bank
        Dim tblBanks As New DataSet
        Dim tblName As String = ""
        Dim bank As New Bank
        Dim bankDr As DataRow
        If Not ldt.ExecuteSPFill("LoadBanks", "B", tblBanks, tblName) Then Throw New Exception(tblName)
        ' The filter is a DataTable expression, so bankId 12 becomes "BankID = 12".
        bankDr = tblBanks.Tables("B").Select($"BankID = {bankId.ToString}").FirstOrDefault
        If bankDr Is Nothing Then Throw New Exception($"Error loading bank for ID {bankId}.")
        With bank
            .BankID = iNull(bankDr("BankID"))
            .Name = sNull(bankDr("Name"))
            .Branch = sNull(bankDr("Branch"))
            .Address1 = sNull(bankDr("Address1"))
            .Address2 = sNull(bankDr("Address2"))
            .City = sNull(bankDr("City"))
            .State = sNull(bankDr("State"))
            .Zip = sNull(bankDr("Zip"))
            .Country = sNull(bankDr("Country"))
            .CheckRoutingNumber = sNull(bankDr("RoutingNumber"))
            .CheckBranchIdentifier = sNull(bankDr("BranchIdentifier"))
            .CheckFractional = sNull(bankDr("Fractional"))
            .DepositRoutingNumber = sNull(bankDr("DepositRoutingNumber"))
            .Contact = sNull(bankDr("Contact"))
            .Office = sNull(bankDr("Office"))
            .Mobile = sNull(bankDr("Mobile"))
            .Fax = sNull(bankDr("Fax"))
            .CABMOHuname = sNull(bankDr("CABMOHuname"))
            ' The stored password is passed through DECRYPT64 before it is assigned, so the row
            ' holds a different form than the Bank property.
            .CABMOHpword = DECRYPT64(sNull(bankDr("CABMOHpword")))
            If bankDr("IntegrationPartnerID") IsNot Nothing Then .IntegrationPartnerID = iNull(bankDr("IntegrationPartnerID"))
            If bankDr("MgmtCoID") IsNot Nothing Then .MgmtCoID = sNull(bankDr("MgmtCoID"))
            .AdvancedIntegration = iNull(bankDr("UseAdvancedIntegration"))
            .ELMENIAMgmtCoAuthKey = sNull(bankDr("ELMENIAMgmtCoAuthKey"))
            ' These columns are read only if LoadBanks returned them. When a column is missing,
            ' the property keeps its Bank default instead of throwing on the column lookup.
            If bankDr.Table.Columns.Contains("ManualLockboxTaskAgentJobID") Then _
                .ManualLockboxTaskAgentJobID = iNull(bankDr("ManualLockboxTaskAgentJobID"))
            If bankDr.Table.Columns.Contains("TaskAgentCredentialID") Then _
                .TaskAgentCredentialID = iNull(bankDr("TaskAgentCredentialID"))
            If bankDr.Table.Columns.Contains("UseCheckaltIntegration") Then _
                .UseCheckaltIntegration = iNull(bankDr("UseCheckaltIntegration"))
            ' Like the password above, both PPBI values go through DECRYPT64 when they are read.
            If bankDr.Table.Columns.Contains("PPBIAPICode") Then _
                .PPBIAPICode = DECRYPT64(sNull(bankDr("PPBIAPICode")))
            If bankDr.Table.Columns.Contains("PPBIPWD") Then _
                .PPBIPWD = DECRYPT64(sNull(bankDr("PPBIPWD")))
        End With
        Return bank
    End Function

    ''' <summary>
    ''' Returns the Caliber bank ID to which any AR*DEBIT charge on a given AR transaction
    ''' has been applied.
    ''' </summary>
    ''' <param name="arTransctionID">Caliber ID for the AR transaction.</param>
    ''' <returns>Caliber ID of the bank account used on the transaction.</returns>
    ''' <remarks>Returns 0 if none of the transaction splits uses an AR*DEBIT account.</remarks>
    Public Shared Function GetBankIdForDebitArAccount(arTransctionId As Integer) As Integer
        ' Passes Dt as the Data instance.
        Return GetBankIdForDebitArAccount(arTransctionId, Dt)
    End Function

    ''' <summary>
    ''' Runs GetBankIdForArDebitTransaction as a scalar call. val starts at 0, which is the value
    ''' returned when the transaction has no AR*DEBIT split.
    ''' </summary>
    Public Shared Function GetBankIdForDebitArAccount(arTransactionId As Integer, ldt As Data) As Integer
        Dim tblBanks As New DataSet
        Dim parms(0) As OleDbParameter
        Dim val As Integer
        Dim tblName As String = ""
        parms(0) = BuildParam(OleDbType.Integer, arTransactionId, "@in_ArTransactionID")
        If Not ldt.ExecuteSPScalarObject("GetBankIdForArDebitTransaction", parms, val, tblName) Then Throw New Exception(tblName)
        Return val
    End Function

    ''' <summary>
    ''' Runs GetCheckClearedDate with the account ID, check number and amount inserted directly into
    ''' the EXEC text. Text that cannot be parsed as a date gives DateTime.MinValue. A Nothing
    ''' result also leaves clearedDate at its default, MinValue, so callers see MinValue in both
    ''' cases.
    ''' </summary>
    Public Shared Function GetCheckClearedDate(accountID As Integer, checkNumber As Long, amount As Decimal,
                                               ldt As Data) As DateTime
        Dim errorMsg As String = ""
        Dim clearedDate As DateTime
        Dim dateClearedStr As String = ""
        If Not ldt.SelectScalarString($"EXEC GetCheckClearedDate {accountID}, {checkNumber}, {amount}", dateClearedStr,
                                      errorMsg) _
            Then Throw New Exception(errorMsg)
        If dateClearedStr IsNot Nothing Then
            If Not DateTime.TryParse(dateClearedStr, clearedDate) Then clearedDate = DateTime.MinValue
        End If
        Return clearedDate
    End Function

    ''' <summary>
    ''' Passes Dt as the Data instance and forwards overrideType unchanged.
    ''' </summary>
    Public Shared Function GetBankIntegrationPartner(bankId As Integer, overrideType As String) As BankIntegrationPartner
        Return GetBankIntegrationPartner(bankId, Dt, overrideType)
    End Function

    ''' <summary>
    ''' Passes Dt with no override type.
    ''' </summary>
    Public Shared Function GetBankIntegrationPartner(bankId As Integer) As BankIntegrationPartner
        Return GetBankIntegrationPartner(bankId, Dt, Nothing)
    End Function

    ''' <summary>
    ''' Merges two sources. The endpoint, credentials, token, company name and partner ID come from
    ''' the integration partner linked to the bank, and CustomerId comes from the bank's own
    ''' MgmtCoID. GetBank throws for an unknown bankId before the partner lookup runs.
    ''' </summary>
    Public Shared Function GetBankIntegrationPartner(bankId As Integer, ldt As Data, overrideType As String) As BankIntegrationPartner
        Dim bankPartner As New BankIntegrationPartner
        Dim bank As Bank = GetBank(bankId, ldt)
        Dim partner As IntegrationPartner = GetIntegrationPartner(bank.IntegrationPartnerID, ldt, overrideType)

        With bankPartner
            .BaseUrl = partner.BaseUrl
            .ClientId = partner.ClientId
            .ClientSecret = partner.ClientSecret
            .Token = partner.Token
            .CompanyName = partner.CompanyName
            .IntegrationPartnerID = partner.IntegrationPartnerID
            .CustomerId = bank.MgmtCoID
        End With

        ' AdvancedIntegration is copied only when its number is a defined member of
        ' AdvancedIntegrationBanks. An undefined value leaves BankIntegrator at its default.
        If System.Enum.IsDefined(GetType(Enums.AdvancedIntegrationBanks), bank.AdvancedIntegration) Then _
            bankPartner.BankIntegrator = bank.AdvancedIntegration

        Return bankPartner
    End Function
    ''' <summary>
    ''' Always queries through Dt. The scalar is read into a Boolean, with "b" as the table name.
    ''' </summary>
    Public Shared Function IsBankIntegrationPartner(accountId As Integer) As Boolean
        Dim errMsg As String = ""
        Dim isPartner As Boolean
        If Not Dt.SelectScalarObject($"EXEC IsBankIntegrationPartner {accountId}", isPartner, "b", errMsg) Then Throw New Exception(errMsg)
        Return isPartner
    End Function

    ''' <summary>
    ''' Validates its input first: an AR transaction ID of zero or less throws ArgumentException,
    ''' and a missing ldt throws ArgumentNullException, both before any query runs.
    ''' </summary>
    Public Shared Function GetAdvancedIntegratedBankID(arTransactionId As Integer, ldt As Data) _
        As Enums.AdvancedIntegrationBanks
        Dim integratedBank As Integer
        Dim errorMsg As String = ""
        If arTransactionId <= 0 Then Throw New ArgumentException("AR Transaction ID must be greater than zero.")
        If ldt Is Nothing Then Throw New ArgumentNullException(NameOf(ldt))
        ' GetAutoLockboxSource returns a plain integer, which is then cast to the enum.
        If Not ldt.SelectScalarInteger($"EXEC GetAutoLockboxSource {arTransactionId}", integratedBank, errorMsg) _
            Then Throw New Exception(errorMsg)
        Dim bank As Enums.AdvancedIntegrationBanks = 0
        ' CType to an enum does not check that the integer is a defined member, so any number the
        ' procedure returns passes through as an enum value.
        If arTransactionId > 0 Then bank = CType(integratedBank, Enums.AdvancedIntegrationBanks)
        Return bank
    End Function

    Public Shared Function GetDocumentIdsForArTransaction(arTransactionId As Integer,
                                                          docType As Enums.LockboxDocumentTypes, ldt As Data) _
        As List(Of Integer)
        Dim ids As New List(Of Integer)
        Dim tblDocIds As New DataSet
        Dim errorMsg As String = ""
        ' The enum is converted to its integer value so that it can be written into the EXEC text.
        Dim intDocType As Integer = docType
        If Not ldt.SelectFill($"EXEC GetELMENIADocument {arTransactionId}, {intDocType}", "ids", tblDocIds, errorMsg) _
            Then Throw New Exception(errorMsg)
        ' Produces one ID per returned row, in the order the rows come back. No rows gives an
        ' empty list.
        For Each dr As DataRow In tblDocIds.Tables("ids").Rows
            ids.Add(CType(dr("DocumentID"), Integer))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Returns one (MgmtCoID, AssociationID, MemberID) tuple per row from the procedure.
    ''' </summary>
    Public Shared Function GetHomeownerIdentifiers(arTransactionId As Integer, ldt As Data) _
        As List(Of (MgmtCoID As String, AssociationID As String, MemberID As String))
        Dim ids As New List(Of (MgmtCoID As String, AssociationID As String, MemberID As String))
        Dim tblHOAIds As New DataSet
        Dim errorMsg As String = ""
        ' Unlike the other loaders, a failed SelectFill does not throw here. The method simply
        ' returns the empty list.
        If ldt.SelectFill($"EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID {arTransactionId}", "elmenia", tblHOAIds,
                          errorMsg) Then
            For Each dr As DataRow In tblHOAIds.Tables("elmenia").Rows
                ' The tuple starts with empty strings and is then overwritten field by field from
                ' the row.
                Dim t As (MgmtCoID As String, AssociationID As String, MemberID As String) = ("", "", "")
                t.MgmtCoID = sNull(dr("MgmtCoID"))
                t.AssociationID = sNull(dr("AssociationID"))
                t.MemberID = sNull(dr("MemberID"))
                ids.Add(t)
            Next
        End If
        Return ids
    End Function

    ''' <summary>
    ''' Passes Dt as the Data instance.
    ''' </summary>
    Public Shared Function GetLockboxRecord(recordId As Integer) As LockboxRecord
        Return GetLockboxRecord(recordId, Dt)
    End Function

#End Region

#Region "Get list(s) of an object"

    ''' <summary>
    ''' Runs LoadDocuments for one item, identified by its object type and ID, and maps each row
    ''' into a Document. The parameters are added with the type first and the ID second.
    ''' </summary>
    Public Shared Function GetDocuments(itemId As Integer, itemType As Enums.ObjectTypes, ldt As Data) _
        As List(Of Document)
        Dim docs As New List(Of Document)
        Dim parms(1) As OleDbParameter
        Dim fromDT As New DataSet
        Dim tblName As String = ""
        parms(0) = BuildParam(OleDbType.Integer, itemType, "@ItemType")
        parms(1) = BuildParam(OleDbType.Integer, itemId, "@ItemID")
        If Not ldt.ExecuteSPFill("[LoadDocuments]", parms, "DOCS", fromDT, tblName) Then Throw New Exception(tblName)
        ' When the procedure returns no DOCS table, the result is an empty list rather than an
        ' error.
        If fromDT.Tables("DOCS") Is Nothing Then Return docs
        For Each dr As DataRow In fromDT.Tables("DOCS").Rows
            Dim d As New Document With {
                .ID = CType(iNull(dr("DocumentID")), Integer), .ItemID = CType(iNull(dr("ItemID")), Integer),
                .ItemType = CType(iNull(dr("ItemType")), Enums.ObjectTypes), .DocTitle = sNull(dr("DocTitle")),
                .UniqueName = sNull(dr("UniqueName")), .DocPath = sNull(dr("DocPath")),
                .AddedBy = sNull(dr("AddedBy")),
                .CreatedBy = CType(iNull(dr("CreatedBy")), Integer), .Extension = sNull(dr("Extension")),
                .UploadDate = dNull(dr("UploadDate")), .DisplayOrder = iNull(dr("DisplayOrder")),
                .DocSize = sNull(dr("DocSize"))
            }
            ' DisplayOnWeb and IsDeletable are set only from non-null values. Otherwise they keep
            ' the Document defaults, because CBool on DBNull would throw.
            If Not IsDBNull(dr("DisplayOnWeb")) Then d.DisplayOnWeb = CBool(dr("DisplayOnWeb"))
            If Not IsDBNull(dr("IsDeletable")) Then d.IsDeletable = CBool(dr("IsDeletable"))
            ' WebCategoryID is read only when that column is present, so a result set without it
            ' still loads.
            If (dr.Table.Columns.Contains("WebCategoryID")) Then
                d.WebCategoryID = iNull(dr("WebCategoryID"))
            End If
            docs.Add(d)
        Next
        Return docs
    End Function

#End Region

End Class
