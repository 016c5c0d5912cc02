' Copies one client's setup and history into a new client: it reads the source rows from about
' fourteen tables into one DataSet, then inserts copies of them under the new client ID. Foreign
' keys are translated in memory. Each insert's new key is kept in a NewID (or New*) column, and
' dependent rows are rewritten from those columns before they are inserted. The order of steps
' matters: accounts, cost centers and posting codes come first, then groups, units, unit accounts
' and contacts, then GL transaction tokens, GL lines, AR transactions in two passes, and applied
' payments last. Every failure returns False and passes the data layer's message back through
' erMsg.
Imports CaliberData
Imports AlmeVo.xNullFunctions

Public Class ClientCloner
    ''' <summary>
    ''' Data-access object that every query in CopyClient goes through; the constructor creates it,
    ''' so CopyClient must only be called on a constructed instance.
    ''' </summary>
    Dim mData As CaliberData.Data

    ''' <summary>
    ''' Only creates the data object; the client to copy is passed to CopyClient, not kept from this
    ''' argument.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer)
        mData = New CaliberData.Data()
    End Sub

    ''' <summary>
    ''' Returns True once every table has been copied. On the first failed query or insert it
    ''' returns False at once, with erMsg set by the data layer or by the catch block. newName is
    ''' written to both ClientName and LegalName of the new client.
    ''' </summary>
    Public Function CopyClient(ByVal iClientID As Integer, ByVal newName As String, ByRef erMsg As String) As Boolean
        Try
            'Start filling out dataset
            Dim ds As New DataSet()

            ' Each SelectFill loads one named DataTable into ds, and later code finds each table
            ' by that name. Clients and ClientDetails are read without an IsDeleted filter; most
            ' of the other tables skip soft-deleted rows.
            If Not mData.SelectFill("SELECT * FROM Clients WHERE ClientID = " & iNull(iClientID), "Clients", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM ClientDetails WHERE ClientID = " & iNull(iClientID), "ClientDetails", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM Groups WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "Groups", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM Units WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "Units", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM UnitAccounts WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "UnitAccounts", ds, erMsg) Then
                Return False
            End If
            ' Link rows are reached through UnitAccounts because only the unit account carries
            ' ClientID. Both the link and its unit account must be undeleted.
            If Not mData.SelectFill("SELECT l.* FROM LinkContactToUnitAccount l INNER JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID WHERE ua.IsDeleted = 0 AND l.IsDeleted = 0 AND ua.ClientID = " & iNull(iClientID), "LinkContactToUnitAccount", ds, erMsg) Then
                Return False
            End If
            ' The Contacts table gets one row per link, with the UnitAccountID of that link
            ' prepended. A contact tied to two unit accounts therefore appears twice, and each
            ' copy is found again later by its UnitAccountID.
            If Not mData.SelectFill("SELECT ua.UnitAccountID, c.* FROM LinkContactToUnitAccount l INNER JOIN Contacts c ON c.ContactID = l.ContactID AND c.IsDeleted = 0 INNER JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID WHERE ua.IsDeleted = 0 AND l.IsDeleted = 0 AND ua.ClientID = " & iNull(iClientID), "Contacts", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM Accounts WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "Accounts", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM PostingCodes WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "PostingCodes", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM CostCenters WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "CostCenters", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM ARTransactions WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "ARTransactions", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM GeneralLedger WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "GeneralLedger", ds, erMsg) Then
                Return False
            End If
            If Not mData.SelectFill("SELECT * FROM LinkClientToTransactionAccount WHERE IsDeleted = 0 AND ClientID = " & iNull(iClientID), "LinkClientToTransactionAccount", ds, erMsg) Then
                Return False
            End If
            ' DISTINCT is needed because the OR join matches an applied payment once for its
            ' charge and once for its payment when both belong to this client. Soft-deleted
            ' applied payments are included, and their IsDeleted flag is copied as is.
            If Not mData.SelectFill("SELECT DISTINCT ap.* FROM AppliedPayments ap INNER JOIN ARTransactions art ON art.ARTransactionID = ap.ARTransChargeID OR art.ARTransactionID = ap.ARTransPaymentID WHERE art.ClientID = " & iNull(iClientID), "AppliedPayments", ds, erMsg) Then
                Return False
            End If

            'Add new ID columns to tables with relationships to be updated
            ds.Tables("Groups").Columns.Add("NewID", GetType(Integer))
            ' The NewID columns start as DBNull and receive the key each row gets on insert, so
            ' later Select calls can translate old IDs into new ones. AppliedPayments gets
            ' separate New* columns because its original charge, payment and GL IDs must stay
            ' intact as lookup keys until the end.
            ds.Tables("CostCenters").Columns.Add("NewID", GetType(Integer))
            ds.Tables("Units").Columns.Add("NewID", GetType(Integer))
            ds.Tables("UnitAccounts").Columns.Add("NewID", GetType(Integer))
            ds.Tables("Contacts").Columns.Add("NewID", GetType(Integer))
            ds.Tables("LinkContactToUnitAccount").Columns.Add("NewID", GetType(Integer))
            ds.Tables("Accounts").Columns.Add("NewID", GetType(Integer))
            ds.Tables("PostingCodes").Columns.Add("NewID", GetType(Integer))
            ' DataTableCollection looks up names without regard to case when there is no exact
            ' match, so this reaches the ARTransactions table.
            ds.Tables("ARTRansactions").Columns.Add("NewID", GetType(Integer))
            ds.Tables("GeneralLedger").Columns.Add("NewTransactionID", GetType(Integer))
            ds.Tables("AppliedPayments").Columns.Add("NewARTransChargeID", GetType(Integer))
            ds.Tables("AppliedPayments").Columns.Add("NewARTransPaymentID", GetType(Integer))
            ds.Tables("AppliedPayments").Columns.Add("NewGLTransactionID", GetType(Integer))
            ds.Tables("AppliedPayments").Columns.Add("NewGLReversalTransactionID", GetType(Integer))

            Dim sSQL As String = ""
            ' iSuccess receives the new ClientID from the Clients insert and is the ClientID
            ' written on every row copied after it.
            Dim iSuccess As Integer = 0

            ' The fill selected one ClientID, so this normally runs once, and all later copying is
            ' nested inside it. If the source client does not exist, the body never runs and the
            ' method still returns True without inserting anything.
            For Each dr As DataRow In ds.Tables("Clients").Rows
                ' Division, manager, parent, ClientCode and EIN are not copied; those columns get
                ' zero or blank values. APGLAccountID and RetainedEarningsGLAccountID start at 0
                ' because the copied accounts don't exist yet; the account loop below sets them.
                ' The statement, basis and fiscal-year settings are copied from the source row.
                sSQL = "INSERT INTO Clients " &
                "(DivisionID, ShowInTreeview, ClientName, LegalName, ClientCode, ClientType, ManagerID, " &
                "ParentID, ParentType, EIN, ARBasis, APBasis, APGLAccountID, FYStartMonth, " &
                "StatementLayoutID, UseDefaultStatementSettings, CombineTAccts, GroupSubTotal, " &
                "ZeroBalanceStatements, ACHStatements, StatementNote, StatementFrequency, " &
                "StatementDay, StatementLateDays, StatementLateFee, CostCenters, ForceBudgetedGL, " &
                "RetainedEarningsGLAccountID, UsePriorAccountNumbers, CollectionPolicy, " &
                "AppliedPaymentSortType, IsTrainingClient) " &
                "VALUES (0, 1," & sNull(newName) & "," & sNull(newName) & "," & sNull("") & "," &
                iNull(dr("ClientType")) & "," & "0, 0, 0, '', " & iNull(dr("ARBasis")) & "," &
                iNull(dr("APBasis")) & "," & "0, " & iNull(dr("FYStartMonth")) & "," &
                iNull(dr("StatementLayoutID")) & "," & bNull(dr("UseDefaultStatementSettings")) & "," &
                bNull(dr("CombineTAccts")) & "," & bNull(dr("GroupSubTotal")) & "," &
                bNull(dr("ZeroBalanceStatements")) & "," & bNull(dr("ACHStatements")) & "," &
                sNull(dr("StatementNote")) & "," & iNull(dr("StatementFrequency")) & "," &
                iNull(dr("StatementDay")) & "," & iNull(dr("StatementLateDays")) & "," &
                decNull(dr("StatementLateFee")) & "," & bNull(dr("CostCenters")) & "," &
                iNull(dr("ForceBudgetedGL")) & "," & iNull(0) & ", 0, " & sNull(dr("CollectionPolicy")) & "," &
                iNull(dr("AppliedPaymentSortType")) & "," & bNull(dr("IsTrainingClient")) & ")"
                ' The integer InsertUnique hands back is used from here on as the new ClientID.
                If Not mData.InsertUnique(sSQL, erMsg, iSuccess) Then
                    Return False
                End If

                'Clone Client Details
                sSQL = "INSERT INTO ClientDetails " &
                "(ClientID) VALUES (" & iNull(iSuccess) & ")"
                ' ClientDetails gets only a fresh row keyed to the new client; none of the source
                ' detail columns are carried over.
                If Not mData.ExecuteSQL(sSQL, erMsg) Then
                    Return False
                End If

                ' Each source link is copied with its TAcctID value unchanged; only the ClientID
                ' is replaced.
                For Each tDR As DataRow In ds.Tables("LinkClientToTransactionAccount").Rows
                    'Clone Client-TAcct Link
                    sSQL = "INSERT INTO LinkClientToTransactionAccount " &
                   "(ClientID, TAcctID, IsDefault) VALUES (" & iNull(iSuccess) & "," & iNull(tDR("TacctID")) & "," &
                    bNull(tDR("IsDefault")) & ")"
                    If Not mData.ExecuteSQL(sSQL, erMsg) Then
                        Return False
                    End If
                Next

                ' Cost centers are copied before posting codes, GL lines and AR transactions,
                ' which all read the NewID column of this table to translate their CostCenterID.
                For Each tDR As DataRow In ds.Tables("CostCenters").Rows
                    'Clone CostCenters
                    sSQL = "INSERT INTO CostCenters " &
                    "(ClientID, CostCenterName, CostCenterNumber, Description) VALUES (" & iNull(iSuccess) & "," &
                    sNull(tDR("CostCenterName")) & "," & iNull(tDR("CostCenterNumber")) & "," & sNull(tDR("Description")) & ")"
                    Dim iTempSuccess As Integer = 0
                    If Not mData.InsertUnique(sSQL, erMsg, iTempSuccess) Then
                        Return False
                    Else
                        ' Store the new CostCenterID so the later Select lookups can map old ID to
                        ' new ID.
                        tDR("NewID") = iTempSuccess
                    End If
                Next

                ' CheckNumberSeries and StartingCheckNumber are reset to 0 and 1 instead of being
                ' copied. Every other value shown is taken from the source account.
                For Each tDR As DataRow In ds.Tables("Accounts").Rows
                    'Clone Accounts
                    Dim iTempSuccess As Integer = 0
                    sSQL = "INSERT INTO Accounts " &
                    "(ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, ParentID, Description, " &
                    "BankID, BankAccountNumber, CheckNumberSeries, StartingCheckNumber, ACHAccount, ShowBankAddress, ShowLocation, " &
                    "ShowFractional, ShowAccountName, Inactive) VALUES (" & iNull(iSuccess) & "," & sNull(tDR("AccountNumber")) & "," &
                    sNull(tDR("AccountName")) & "," & iNull(tDR("AccountTypeID")) & "," & iNull(tDR("DisplayOrder")) & "," &
                    iNull(tDR("ParentID")) & "," & sNull(tDR("Description")) & "," & iNull(tDR("BankID")) & "," & sNull(tDR("BankAccountNumber")) &
                    ",0, 1," & bNull(tDR("ACHAccount")) & "," & bNull(tDR("ShowBankAddress")) & "," & bNull(tDR("ShowLocation")) & "," &
                    bNull(tDR("ShowFractional")) & "," & bNull(tDR("ShowAccountName")) & "," & bNull(tDR("Inactive")) & ")"
                    If Not mData.InsertUnique(sSQL, erMsg, iTempSuccess) Then
                        Return False
                    Else
                        tDR("NewID") = iTempSuccess

                        ' Compares the source account ID with the source client's special account
                        ' columns and points the new client at the copy when one matches. Example:
                        ' source RetainedEarningsGLAccountID 57, and account 57 is inserted as
                        ' 912, so the new client row is updated to 912. The results of these three
                        ' UPDATEs are not checked.
                        If iNull(tDR("AccountID"), 0) = iNull(dr("RetainedEarningsGLAccountID"), 0) Then
                            sSQL = "UPDATE Clients SET RetainedEarningsGLAccountID = " & iNull(iTempSuccess) & " WHERE ClientID = " & iNull(iSuccess)
                            mData.ExecuteSQL(sSQL, erMsg)
                        End If
                        ' ReserveRetainedEarningsGLAccountID is not in the Clients insert column
                        ' list, so this update is the only way the new client gets a value for it.
                        If iNull(tDR("AccountID"), 0) = iNull(dr("ReserveRetainedEarningsGLAccountID"), 0) Then
                            sSQL = "UPDATE Clients SET ReserveRetainedEarningsGLAccountID = " & iNull(iTempSuccess) & " WHERE ClientID = " & iNull(iSuccess)
                            mData.ExecuteSQL(sSQL, erMsg)
                        End If
                        If iNull(tDR("AccountID"), 0) = iNull(dr("APGLAccountID"), 0) Then
                            sSQL = "UPDATE Clients SET APGLAccountID = " & iNull(iTempSuccess) & " WHERE ClientID = " & iNull(iSuccess)
                            mData.ExecuteSQL(sSQL, erMsg)
                        End If
                    End If
                Next

                ' Before the insert, the in-memory posting code's debit, credit and cost-center
                ' IDs are overwritten with the NewID of the matching copied row. Example:
                ' DebitGLAcctID 57 finds the Accounts row whose AccountID is 57 and NewID is 912,
                ' so 912 is inserted. When nothing matches, the source value stays.
                For Each tDR As DataRow In ds.Tables("PostingCodes").Rows
                    'Clone PostingCodes
                    Dim arrDebit As DataRow() = ds.Tables("Accounts").Select("AccountID = " & iNull(tDR("DebitGLAcctID")))
                    For Each row As DataRow In arrDebit
                        tDR("DebitGLAcctID") = row("NewID")
                    Next
                    Dim arrCredit As DataRow() = ds.Tables("Accounts").Select("AccountID = " & iNull(tDR("CreditGLAcctID")))
                    For Each row As DataRow In arrCredit
                        tDR("CreditGLAcctID") = row("NewID")
                    Next
                    Dim arrCostCenter As DataRow() = ds.Tables("CostCenters").Select("CostCenterID = " & iNull(tDR("CostCenterID")))
                    For Each row As DataRow In arrCostCenter
                        tDR("CostCenterID") = iNull(row("NewID"), 0)
                    Next

                    ' LockboxCode is written blank instead of being copied; the lockbox flag and
                    ' all other columns come from the translated row.
                    sSQL = "INSERT INTO PostingCodes " &
                    "(ClientID, PostingCode, LineItemDescription, DescriptionOfUse, " &
                    "Type, DebitGLAcctID, CreditGLAcctID, CostCenterID, AutoApplyFlag, " &
                    "ACHFlag, Precedence, LockBoxFlag, LockboxCode, SystemHidden, " &
                    "ApplicationPrecedence) VALUES (" & iNull(iSuccess) & "," &
                    sNull(tDR("PostingCode")) & "," & sNull(tDR("LineItemDescription")) & "," &
                    sNull(tDR("DescriptionOfUse")) & "," & iNull(tDR("Type")) & "," &
                    iNull(tDR("DebitGLAcctID")) & "," &
                    iNull(tDR("CreditGLAcctID")) & "," &
                    iNull(tDR("CostCenterID")) & "," &
                    bNull(tDR("AutoApplyFlag")) & "," & bNull(tDR("ACHFlag")) & "," &
                    iNull(tDR("Precedence")) & "," & bNull(tDR("LockBoxFlag")) & "," &
                    sNull("") & "," & bNull(tDR("SystemHidden")) & "," &
                    iNull(tDR("ApplicationPrecedence")) & ")"
                    Dim iTempSuccess As Integer = 0
                    If Not mData.InsertUnique(sSQL, erMsg, iTempSuccess) Then
                        Return False
                    Else
                        ' Kept so that AR transactions can translate their PostingCodeID in the
                        ' loop below.
                        tDR("NewID") = iTempSuccess
                    End If
                Next

                ' GL lines are only translated here, not inserted. Their TransactionID still has
                ' to be replaced by confirmation tokens before the insert loop further down.
                For Each tDR As DataRow In ds.Tables("GeneralLedger").Rows
                    Dim arrAccount As DataRow() = ds.Tables("Accounts").Select("AccountID = " & iNull(tDR("AccountID")))
                    For Each row As DataRow In arrAccount
                        tDR("AccountID") = row("NewID")
                    Next
                    Dim arrCC As DataRow() = ds.Tables("CostCenters").Select("CostCenterID = " & iNull(tDR("CostCenterID")))
                    For Each row As DataRow In arrCC
                        tDR("CostCenterID") = iNull(row("NewID"), 0)
                    Next
                Next

                ' Translates the account, cost-center and posting-code columns of each AR row in
                ' memory. UnitAccountID, GLTransactionID and ReversalID are translated later, once
                ' the rows they point to have been created.
                For Each drARTrans As DataRow In ds.Tables("ARTransactions").Rows
                    Dim arrDebit As DataRow() = ds.Tables("Accounts").Select("AccountID = " & iNull(drARTrans("DebitAccountID")))
                    For Each row As DataRow In arrDebit
                        drARTrans("DebitAccountID") = row("NewID")
                    Next
                    Dim arrCredit As DataRow() = ds.Tables("Accounts").Select("AccountID = " & iNull(drARTrans("CreditAccountID")))
                    For Each row As DataRow In arrCredit
                        drARTrans("CreditAccountID") = row("NewID")
                    Next
                    Dim arrCC As DataRow() = ds.Tables("CostCenters").Select("CostCenterID = " & iNull(drARTrans("CCID")))
                    For Each row As DataRow In arrCC
                        drARTrans("CCID") = iNull(row("NewID"), 0)
                    Next
                    Dim arrPC As DataRow() = ds.Tables("PostingCodes").Select("PostingCodeID = " & iNull(drARTrans("PostingCodeID")))
                    For Each row As DataRow In arrPC
                        drARTrans("PostingCodeID") = iNull(row("NewID"), 0)
                    Next
                Next

                'All groups with this clientID need cloned
                For Each groupsDR As DataRow In ds.Tables("Groups").Rows
                    ' Each group is inserted with the new client as both ClientID and ParentID,
                    ' with ParentType 1. iTempSuccess becomes the new GroupID, used by the units
                    ' and unit accounts nested below.
                    sSQL = "INSERT INTO Groups " &
                    "(ClientID, ParentID, ParentType, GroupName, GroupCode, " &
                    "GroupType, UnitNameSingular, UnitNamePlural, " &
                    "UnitUniqueField, UnitUniqueName) " &
                    "VALUES (" & iNull(iSuccess) & "," & iNull(iSuccess) & "," & iNull(1) & "," & sNull(groupsDR("GroupName")) & "," &
                    sNull(groupsDR("GroupCode")) & "," & iNull(groupsDR("GroupType")) & "," &
                    sNull(groupsDR("UnitNameSingular")) & "," & sNull(groupsDR("UnitNamePlural")) & "," &
                    sNull(groupsDR("UnitUniqueField")) & "," & sNull(groupsDR("UnitUniqueName")) & ")"
                    Dim iTempSuccess As Integer = 0
                    If Not mData.InsertUnique(sSQL, erMsg, iTempSuccess) Then
                        Return False
                    End If

                    ' Units are found by their source GroupID, so a unit is copied only when its
                    ' group was loaded and copied above.
                    For Each unitDR As DataRow In ds.Tables("Units").Select("GroupID = " & iNull(groupsDR("GroupID")))
                        sSQL = "INSERT INTO Units " &
                        "(ClientID, GroupID, LotNumber, UnitNumber, Address1, Address2, " &
                        "City, State, ZipCode, Country, ParcelNumber) " &
                        "VALUES (" & iNull(iSuccess) & "," & iNull(iTempSuccess) & "," & sNull(unitDR("LotNumber")) & "," &
                        sNull(unitDR("UnitNumber")) & "," & sNull(unitDR("Address1")) & "," & sNull(unitDR("Address2")) & "," &
                        sNull(unitDR("City")) & "," & sNull(unitDR("State")) & "," & sNull(unitDR("ZipCode")) & "," &
                        sNull(unitDR("Country")) & "," & sNull(unitDR("ParcelNumber")) & ")"
                        Dim tempID As Integer
                        ' tempID is the new UnitID, used in the unit accounts inserted under this
                        ' unit.
                        If Not mData.InsertUnique(sSQL, erMsg, tempID) Then
                            Return False
                        Else
                            'Store new ID in table for linking in other tables
                            unitDR("NewID") = tempID
                        End If

                        ' Unit accounts are matched by source UnitID and written with the new
                        ' unit, group and client IDs. Their type, dates and IsCurrent flag are
                        ' copied.
                        For Each unitAcctDR As DataRow In ds.Tables("UnitAccounts").Select("UnitID = " & iNull(unitDR("UnitID")))
                            sSQL = "INSERT INTO UnitAccounts " &
                            "(AccountType, UnitID, GroupID, ClientID, StartDate, EndDate, IsCurrent) " &
                            "VALUES (" & iNull(unitAcctDR("AccountType")) & "," & iNull(tempID) & "," & iNull(iTempSuccess) & "," &
                            iNull(iSuccess) & "," & dNull(unitAcctDR("StartDate")) & "," & dNull(unitAcctDR("EndDate")) & "," &
                            bNull(unitAcctDR("IsCurrent")) & ")"
                            Dim unitTempID As Integer = 0
                            ' unitTempID is the new UnitAccountID. It is needed by the contact
                            ' links just below and by the AR remap at the end of this loop.
                            If Not mData.InsertUnique(sSQL, erMsg, unitTempID) Then
                                Return False
                            Else
                                'Store new ID in table for linking in other tables 
                                unitAcctDR("NewID") = unitTempID
                            End If
                            ' Contacts are selected by the UnitAccountID added in the fill. A
                            ' contact shared by several unit accounts is therefore inserted once
                            ' for each account, and each copy is linked only to its own account.
                            For Each contactDR As DataRow In ds.Tables("Contacts").Select("UnitAccountID = " & iNull(unitAcctDR("UnitAccountID")))
                                sSQL = "INSERT INTO Contacts " &
                                "(Title1, FirstName1, MiddleInitial1, LastName1, Suffix1, Title2, FirstName2, MiddleInitial2," &
                                "LastName2, Suffix2, Entity, DisplayName, SameAsUnit, UnitNumber, Address1, Address2, City, State, ZipCode," &
                                "Country, dtStart, dtEnd, DOB1, DOB2, InCareOf) VALUES (" & sNull(contactDR("Title1")) & "," & sNull(contactDR("FirstName1")) & "," &
                                sNull(contactDR("MiddleInitial1")) & "," & sNull(contactDR("LastName1")) & "," & sNull(contactDR("Suffix1")) & "," & sNull(contactDR("Title2")) & "," &
                                sNull(contactDR("FirstName2")) & "," & sNull(contactDR("MiddleInitial2")) & "," & sNull(contactDR("LastName2")) & "," & sNull(contactDR("Suffix2")) & "," &
                                sNull(contactDR("Entity")) & "," & sNull(contactDR("DisplayName")) & "," & bNull(contactDR("SameAsUnit")) & "," & sNull(contactDR("UnitNumber")) & "," &
                                sNull(contactDR("Address1")) & "," & sNull(contactDR("Address2")) & "," & sNull(contactDR("City")) & "," & sNull(contactDR("State")) & "," &
                                sNull(contactDR("ZipCode")) & "," & sNull(contactDR("Country")) & "," & dNull(contactDR("dtStart")) & "," &
                                dNull(contactDR("dtEnd")) & "," & dNull(contactDR("DOB1")) & "," & dNull(contactDR("DOB2")) & "," &
                                sNull(contactDR("InCareOf")) & ")"
                                Dim contactTempID As Integer = 0
                                ' contactTempID is the new ContactID, which the link insert below
                                ' pairs with unitTempID.
                                If Not mData.InsertUnique(sSQL, erMsg, contactTempID) Then
                                    Return False
                                Else
                                    'Store new ID in table for linking in other tables
                                    contactDR("NewID") = contactTempID
                                End If
                                'Clone the unit-contact link
                                For Each linkTable As DataRow In ds.Tables("LinkContactToUnitAccount").Select("ContactID = " & iNull(contactDR("ContactID")) & " AND UnitAccountID = " & iNull(unitAcctDR("UnitAccountID")))
                                    ' The source link is matched on both the original contact and
                                    ' the original unit account. It is then written with both new
                                    ' IDs, and its role flags are copied.
                                    sSQL = "INSERT INTO LinkContactToUnitAccount " &
                                    "(UnitAccountID, ContactID, IsPrimary, IsOwner, IsOccupant, IsRenter, IsPrimaryOccupant, Is3rdParty) " &
                                    "VALUES (" & iNull(unitTempID) & "," & iNull(contactTempID) & "," & bNull(linkTable("IsPrimary")) & "," &
                                    bNull(linkTable("IsOwner")) & "," & bNull(linkTable("IsOccupant")) & "," & bNull(linkTable("IsRenter")) & "," & bNull(linkTable("IsPrimaryOccupant")) & "," &
                                    bNull(linkTable("Is3rdParty")) & ")"
                                    If Not mData.ExecuteSQL(sSQL, erMsg) Then
                                        Return False
                                    End If
                                Next
                            Next
                            ' AR rows of this unit account are pointed at the new UnitAccountID in
                            ' memory. They are inserted only after all groups have been processed.
                            For Each arDR As DataRow In ds.Tables("ARTransactions").Select("UnitAccountID = " & iNull(unitAcctDR("UnitAccountID")))
                                arDR("UnitAccountID") = unitTempID
                            Next
                        Next
                    Next
                Next

                ' Builds the list of distinct source GL TransactionIDs; ArrayList.Contains keeps
                ' each ID once, even when a transaction has several GL lines.
                Dim ar As New ArrayList
                For Each drGL As DataRow In ds.Tables("GeneralLedger").Rows
                    If Not ar.Contains(iNull(drGL("TransactionID"), 0)) Then
                        ar.Add(iNull(drGL("TransactionID"), 0))
                    End If
                Next

                ' Despite its name, iGroupID holds a source GL TransactionID. Each one gets a
                ' fresh token from GetTransactionConfirmationToken, and that token replaces the ID
                ' everywhere it is referenced. Example: three GL lines with TransactionID 4001 and
                ' an AR row with GLTransactionID 4001 all receive token 8800. The Select calls
                ' compare against the values as already rewritten.
                For Each iGroupID As Integer In ar
                    Dim iToken As Integer = 0
                    sSQL = "EXEC GetTransactionConfirmationToken"
                    mData.SelectScalarInteger(sSQL, iToken, erMsg)
                    ' Update GL/ART TransactionID links with token
                    For Each row As DataRow In ds.Tables("GeneralLedger").Select("TransactionID = " & iNull(iGroupID))
                        row("TransactionID") = iToken
                    Next
                    For Each row As DataRow In ds.Tables("ARTransactions").Select("GLTransactionID = " & iNull(iGroupID))
                        row("GLTransactionID") = iToken

                    Next
                    ' AppliedPayments keeps its original GL IDs for matching, so the token goes
                    ' into the New columns that the final insert reads.
                    For Each row As DataRow In ds.Tables("AppliedPayments").Select("GLTransactionID = " & iNull(iGroupID))
                        row("NewGLTransactionID") = iToken
                    Next
                    For Each row As DataRow In ds.Tables("AppliedPayments").Select("GLReversalTransactionID = " & iNull(iGroupID))
                        row("NewGLReversalTransactionID") = iToken
                    Next
                    ' Marks the confirmation row for this token as successful once every in-memory
                    ' reference to it has been rewritten.
                    sSQL = "UPDATE GLTransactionConfirmations SET Success = 1 WHERE TCID = " & iNull(iToken)
                    If Not mData.ExecuteSQL(sSQL, erMsg) Then
                        Return False
                    End If
                Next

                ' Inserts each GL line with the new client, the token as TransactionID, and the
                ' account and cost center translated earlier.
                For Each drGL As DataRow In ds.Tables("GeneralLedger").Rows
                    sSQL = "INSERT INTO GeneralLedger " &
                    "(ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, LongDescription) " &
                    "VALUES (" & iNull(iSuccess) & "," & iNull(drGL("TransactionID")) & "," & iNull(drGL("AccountID")) & "," &
                    dNull(drGL("PostingDate")) & "," & iNull(drGL("Source")) & "," & iNull(drGL("Debit")) & "," & decNull(drGL("Amount")) & "," &
                    iNull(drGL("CostCenterID")) & "," & sNull(drGL("Description")) & "," & sNull(drGL("LongDescription")) & ")"
                    If Not mData.ExecuteSQL(sSQL, erMsg) Then
                        Return False
                    End If
                Next

                'First pass for reversed transactions
                Dim drArray As DataRow() = ds.Tables("ARTransactions").Select("Reversed = 1")
                ' Rows with Reversed = 1 are inserted first, so their new IDs exist before the
                ' rows that refer to them through ReversalID. In this pass ReversalID, BatchID and
                ' RefundInvoiceID are written as 0.
                For Each drChargeTran As DataRow In drArray
                    sSQL = "INSERT INTO ARTransactions " & " (ARBasis, PostingDate, PostingCodeID, Amount, " &
                           "Description, UnitAccountID, TAcctID, ClientID, GLTRansactionID, " &
                           "PaymentType, RefNumber, Source, BatchID, Reversed, ReversalID, ChangedID, LateFeeApplied, " &
                           "ACHApplied, ACH, Refund, RefundInvoiceID, CCID, FullyApplied, DebitAccountID, CreditAccountID, " &
                           "FullyAppliedDate ) " &
                           "VALUES (" & iNull(drChargeTran("ARBasis")) & "," & dNull(drChargeTran("PostingDate")) & "," &
                           iNull(drChargeTran("PostingCodeID")) & "," & decNull(drChargeTran("Amount")) & "," &
                           sNull(drChargeTran("Description")) & "," & iNull(drChargeTran("UnitAccountID")) & "," &
                           iNull(drChargeTran("TAcctID")) & "," & iNull(iSuccess) & "," & iNull(drChargeTran("GLTRansactionID")) & "," &
                           iNull(drChargeTran("PaymentType")) & "," & sNull(drChargeTran("RefNumber")) & "," & iNull(drChargeTran("Source")) & "," &
                           iNull(0, 0) & "," & bNull(drChargeTran("Reversed")) & "," &
                           iNull(0) & "," & iNull(drChargeTran("ChangedID")) & "," & bNull(drChargeTran("LateFeeApplied")) & "," &
                           bNull(drChargeTran("ACHApplied")) & "," & iNull(drChargeTran("ACH")) & "," &
                           iNull(drChargeTran("Refund")) & "," & iNull(0) & "," & iNull(drChargeTran("CCID")) & "," &
                           bNull(drChargeTran("FullyApplied")) & "," & iNull(drChargeTran("DebitAccountID")) & "," & iNull(drChargeTran("CreditAccountID")) & "," &
                           dNull(drChargeTran("FullyAppliedDate")) & ")"
                    Dim tempID As Integer = 0
                    If Not mData.InsertUnique(sSQL, erMsg, tempID) Then
                        Return False
                    Else
                        ' Kept on the AR row as well, next to the ReversalID and AppliedPayments
                        ' updates below.
                        drChargeTran("NewID") = tempID
                    End If
                    ' Points second-pass rows at the new ID of the reversed row. Example: reversed
                    ' row 500 is inserted as 7300, so a row with ReversalID 500 is later inserted
                    ' with 7300.
                    For Each tDR As DataRow In ds.Tables("ARTransactions").Select("ReversalID = " & iNull(drChargeTran("ARTransactionID")))
                        tDR("ReversalID") = tempID
                    Next
                    ' Fills the charge and payment columns the applied-payment insert reads. The
                    ' original ARTransChargeID and ARTransPaymentID stay untouched for matching.
                    For Each tDR As DataRow In ds.Tables("AppliedPayments").Select("ARTransChargeID = " & iNull(drChargeTran("ARTransactionID")))
                        tDR("NewARTransChargeID") = tempID
                    Next
                    For Each tDR As DataRow In ds.Tables("AppliedPayments").Select("ARTransPaymentID = " & iNull(drChargeTran("ARTransactionID")))
                        tDR("NewARTransPaymentID") = tempID
                    Next
                Next

                'Second pass for all other AR trans
                Dim drArray2 As DataRow() = ds.Tables("ARTransactions").Select("Reversed = 0")
                ' Second pass: rows with Reversed = 0 are inserted with their translated
                ' ReversalID. A row whose Reversed is DBNull matches neither this filter nor the
                ' first one, so it is not inserted at all.
                For Each drChargeTran As DataRow In drArray2
                    sSQL = "INSERT INTO ARTransactions " & " (ARBasis, PostingDate, PostingCodeID, Amount, " &
                           "Description, UnitAccountID, TAcctID, ClientID, GLTRansactionID, " &
                           "PaymentType, RefNumber, Source, BatchID, Reversed, ReversalID, ChangedID, LateFeeApplied, " &
                           "ACHApplied, ACH, Refund, RefundInvoiceID, CCID, FullyApplied, DebitAccountID, CreditAccountID, " &
                           "FullyAppliedDate ) " &
                           "VALUES (" & iNull(drChargeTran("ARBasis")) & "," & dNull(drChargeTran("PostingDate")) & "," &
                           iNull(drChargeTran("PostingCodeID")) & "," & decNull(drChargeTran("Amount")) & "," &
                           sNull(drChargeTran("Description")) & "," & iNull(drChargeTran("UnitAccountID")) & "," &
                           iNull(drChargeTran("TAcctID")) & "," & iNull(iSuccess) & "," & iNull(drChargeTran("GLTRansactionID")) & "," &
                           iNull(drChargeTran("PaymentType")) & "," & sNull(drChargeTran("RefNumber")) & "," & iNull(drChargeTran("Source")) & "," &
                           iNull(0, 0) & "," & bNull(drChargeTran("Reversed")) & "," & iNull(drChargeTran("ReversalID")) & "," & iNull(drChargeTran("ChangedID")) & "," &
                           bNull(drChargeTran("LateFeeApplied")) & "," &
                           bNull(drChargeTran("ACHApplied")) & "," & iNull(drChargeTran("ACH")) & "," &
                           iNull(drChargeTran("Refund")) & "," & iNull(0) & "," & iNull(drChargeTran("CCID")) & "," &
                           bNull(drChargeTran("FullyApplied")) & "," & iNull(drChargeTran("DebitAccountID")) & "," & iNull(drChargeTran("CreditAccountID")) & "," &
                           dNull(drChargeTran("FullyAppliedDate")) & ")"
                    Dim iTempSuccess As Integer = 0
                    If Not mData.InsertUnique(sSQL, erMsg, iTempSuccess) Then
                        Return False
                    End If

                    ' Records the new AR ID for applied payments whose charge or payment is this
                    ' transaction, as the first pass does.
                    For Each tDR As DataRow In ds.Tables("AppliedPayments").Select("ARTransChargeID = " & iNull(drChargeTran("ARTransactionID")))
                        tDR("NewARTransChargeID") = iTempSuccess
                    Next

                    For Each tDR As DataRow In ds.Tables("AppliedPayments").Select("ARTransPaymentID = " & iNull(drChargeTran("ARTransactionID")))
                        tDR("NewARTransPaymentID") = iTempSuccess
                    Next
                Next

                ' Applied payments are inserted last, when the new charge, payment and GL
                ' transaction IDs are known. A column with no match stays DBNull because it was
                ' never set.
                For Each drAppliedPayment As DataRow In ds.Tables("AppliedPayments").Rows
                    sSQL = "INSERT INTO AppliedPayments " &
                    "(ARTransChargeID, ARTransPaymentID, Amount, GLTransactionID, " &
                    "GLReversalTransactionID, LastReversalDate, " &
                    "IsDeleted, SameDayReversal, ApplicationDate) " &
                    "VALUES (" & iNull(drAppliedPayment("NewARTransChargeID")) & "," & iNull(drAppliedPayment("NewARTransPaymentID")) & "," &
                    decNull(drAppliedPayment("Amount")) & "," & iNull(drAppliedPayment("NewGLTransactionID")) & "," &
                    iNull(drAppliedPayment("NewGLReversalTransactionID")) & "," & dNull(drAppliedPayment("LastReversalDate")) & "," & bNull(drAppliedPayment("IsDeleted")) & "," &
                    bNull(drAppliedPayment("SameDayReversal")) & "," & dNull(drAppliedPayment("ApplicationDate")) & ")"
                    If Not mData.ExecuteSQL(sSQL, erMsg) Then
                        Return False
                    End If
                Next

            Next
            ' Reached only when every insert in the Clients loop succeeded, or when no source
            ' client row was found.
            Return True
        Catch ex As Exception
            ' Exceptions raised inside the copy, such as from a DataTable lookup or a data-layer
            ' call, are turned into a False result. The exception message is passed back in erMsg.
            erMsg = ex.Message
            Return False
        End Try
    End Function

End Class
