' Keeps a payment gateway in step with the local database. Clients' lockbox codes become gateway
' properties, and their owners become gateway residents. Unposted transaction rows are posted
' through a stored procedure, and pending ones get their status refreshed from the gateway.
' ProcessClients drives the property pass and calls ProcessOwners once per client and lockbox
' code, while ProcessTransactions runs on its own against the same data object and gateway client.
' All shared state lives in the constructor-set fields, so the same _pmid scopes every property
' and resident lookup. Outcomes come back as a Boolean plus the ByRef eMsg, and notable events are
' raised through SendAlert.
Imports System.Data.OleDb
Imports AlmeVo
Imports PayLeaseAPI

''' <summary>
''' One instance holds one gateway client and one data connection, and every method runs
''' synchronously against both.
''' </summary>
Public Class CaliberGatewayPayLease

#Region "Global Variables"

    ''' <summary>
    ''' Gateway client; ProcessClients checks credentials on it before its other gateway calls,
    ''' while ProcessTransactions and RemoveProperty call it without that check.
    ''' </summary>
    Private _gw As PayLease.PayLeaseAPI
    ''' <summary>
    ''' Passed to GetProperties and GetResidents so property and resident lookups are scoped to it.
    ''' </summary>
    Private _pmid As String
    ''' <summary>
    ''' Runs every query and stored procedure here; its ConnectionString, URL and ConnectionType are
    ''' also handed to each Client and to every SendAlert call.
    ''' </summary>
    Private _dt As CaliberData.Data
    Private _usr As SharedObjects.Usr
    ''' <summary>
    ''' Handed unchanged to every SendAlert call.
    ''' </summary>
    Private _logPath As String = ""

#End Region

#Region "Lifecycle"

    ''' <summary>
    ''' Creates the data access and gateway client up front, so any public method can be called
    ''' right after construction.
    ''' </summary>
    Public Sub New(ByVal cs As String, ByVal url As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, pmid As String, ByVal logPath As String)

        _dt = New CaliberData.Data(cs, url, cnType)
        _gw = New PayLease.PayLeaseAPI
        _pmid = pmid
        _logPath = logPath
        _usr = New SharedObjects.Usr(-99, 0, "", "")

    End Sub

#End Region

#Region "Clients"

    ''' <summary>
    ''' Returns True once the pass ends, even when the credential check or a lookup fails, with the
    ''' reason left in eMsg. It returns False only when an exception escapes or an alert call
    ''' throws, and that early return skips the remaining clients and the stale-property check.
    ''' Later steps overwrite eMsg, so after a full run it mostly holds the text from the last
    ''' ProcessOwners or alert call.
    ''' </summary>
    Public Function ProcessClients(ByRef eMsg As String) As Boolean
        Dim sql As String = ""
        Try
            Dim err As String = ""
            eMsg = ""
            ' Nothing below runs unless credentials pass; err and eMsg both receive output from
            ' the check.
            If _gw.CheckCredentials(err, eMsg) Then

                'Create Clients
                Dim properties As New List(Of PayLeaseAPI.Classes.Property)
                Dim clients As New List(Of Common_Objects.Client)
                Dim ds As New DataSet
                err = ""
                ' Each returned row is wrapped in a Client that gets the same connection settings
                ' and user reference as _dt.
                sql = "EXEC LoadStub_Clients " & xNullFunctions.iNull(1, 1, True)
                If _dt.SelectFill(sql, "Clients", ds, eMsg) Then
                    'loop through and add clients
                    For Each dr As DataRow In ds.Tables("Clients").Rows
                        clients.Add(New Common_Objects.Client(dr, _dt.ConnectionString, _dt.URL, _dt.ConnectionType, _dt.GetUsrRefID, True))
                    Next
                End If

                'Create the Properties if any
                If clients.Count > 0 AndAlso _gw.GetProperties(_pmid, "", False, False, properties, eMsg) Then

                    'Create properties that do not exist in PayLease
                    Dim clients_processed As New List(Of String)
                    ' clients_processed collects the gateway PropertyIDs that matched some lockbox
                    ' code, so the loop at the end can find gateway properties with no local
                    ' client.
                    For Each cl As Common_Objects.Client In clients
                        Dim client_added As Boolean = False
                        Dim lockboxCodes As New List(Of String)
                        'get the lockbox code that go with this client
                        sql = "EXEC CPG_GetLockboxCodeForClientID " & xNullFunctions.iNull(cl.ClientID, 1, True)
                        ' Reads this client's lockbox codes. A client with none creates no
                        ' property and never reaches ProcessOwners.
                        If _dt.SelectFill(sql, "LB", ds, eMsg) Then
                            For Each dr As DataRow In ds.Tables("LB").Rows
                                lockboxCodes.Add(xNullFunctions.sNull(dr("LockBoxCode"), 0, True))
                            Next
                        End If

                        ' Each code is handled on its own: it is matched or created as a property,
                        ' then its owners are synced.
                        For Each lc As String In lockboxCodes
                            client_added = False
                            'get list of client properties and compare
                            For Each prop As PayLeaseAPI.Classes.Property In properties
                                ' Matching ignores case, e.g. code "ab12" matches PropertyID
                                ' "AB12", and the gateway's spelling is what gets recorded.
                                If lc.ToLower = prop.PropertyID.ToLower Then
                                    clients_processed.Add(prop.PropertyID)
                                    client_added = True
                                    Exit For
                                End If
                            Next

                            ' Only an unmatched code creates a property. A failed AddProperty
                            ' still falls through to ProcessOwners for the same code.
                            If Not client_added And lockboxCodes.Count > 0 Then
                                Dim newProperty As New PayLeaseAPI.Classes.Property

                                'create Property
                                With newProperty
                                    .PropertyID = lc
                                    .PropertyName = cl.Name
                                    ' The second address line is appended after a comma only when
                                    ' it is non-empty, e.g. "12 Main St" and "Suite 4" give "12
                                    ' Main St, Suite 4".
                                    .StreetAddress = cl.OfficialAddress1 & IIf(cl.OfficialAddress2 <> "", ", " & cl.OfficialAddress2, "")
                                    .City = cl.OfficialCity
                                    .State = cl.OfficialState
                                    .PostalCode = cl.OfficialZip
                                    .Email = ""
                                    .Phone = cl.OfficialPhone
                                    .Fax = cl.OfficialFax
                                    .UnitCount = cl.NumUnits
                                    .FreqID = 1
                                    .LogoUrl = ""

                                    'Get the bank details for this lockbox code
                                    sql = "EXEC GetBankDetailsFromLockboxCode " & xNullFunctions.sNull(lc, 1, True)
                                    ' One PaymentField is built per code. With several bank rows,
                                    ' each row overwrites the previous values, so the last row's
                                    ' details remain. With no rows, the field carries only its
                                    ' FieldName, and a failed query adds no field at all.
                                    If _dt.SelectFill(sql, "LC", ds, eMsg) Then
                                        Dim payField As New PayLeaseAPI.Classes.PaymentField
                                        For Each dr As DataRow In ds.Tables("LC").Rows
                                            'leave field name and var name blank, but fill all required fields
                                            payField.BankName = xNullFunctions.sNull(dr("Name"), 0, True)
                                            payField.BankAccountType = xNullFunctions.sNull(dr("BankAccountType"), 0, True)
                                            payField.BankAccountRouting = xNullFunctions.sNull(dr("RoutingNumber"), 0, True)
                                            payField.BankAccountNumber = xNullFunctions.sNull(dr("BankAccountNumber"), 0, True)
                                        Next
                                        payField.FieldName = "Payment Amount"
                                        payField.VarName = ""
                                        .PaymentFields.Add(payField)
                                    End If
                                End With

                                'add the property to PayLease
                                If _gw.AddProperty(newProperty, err, eMsg) Then
                                    'Send Alert
                                    Try
                                        ' A False from SendAlert is only logged and the loop goes
                                        ' on; an exception instead ends ProcessClients with False.
                                        If Not SendAlert(AlmeVo.Enums.AlertEventTypes.CaliberPaymentGatewayClientAdded, "Property (Client = " & cl.Name & " [" & lc & "]) added successfully to the Caliber Payment Gateway.", 0, 0, 9, _dt.ConnectionString, _dt.URL, _dt.ConnectionType, eMsg, _logPath, False) Then

                                            'Log
                                            AddLog(eMsg)

                                        End If
                                    Catch ex As Exception
                                        ' Replaces any gateway error text in eMsg with the alert
                                        ' failure before returning.
                                        eMsg = "Alert Failed: " & ex.Message
                                        'Log
                                        AddLog("204")
                                        Return False
                                    End Try
                                Else

                                    ' The message string, including the gateway's eMsg when
                                    ' present, is built before the call, so it captures that text
                                    ' before SendAlert reuses eMsg as its own output.
                                    Try
                                        'Send Alert
                                        If Not SendAlert(AlmeVo.Enums.AlertEventTypes.CaliberPaymentGatewayClientAddFailure, "Property (Client = " & cl.Name & " [" & lc & "]) failed to be added to the Caliber Payment Gateway." & IIf(eMsg <> "", "  The error message was:  " & eMsg, ""), 0, 0, 9, _dt.ConnectionString, _dt.URL, _dt.ConnectionType, eMsg, _logPath, False) Then

                                            'Log
                                            AddLog(eMsg)

                                        End If
                                    Catch ex As Exception
                                        eMsg = "Alert Failed: " & ex.Message
                                        'Log
                                        AddLog("204")
                                        Return False
                                    End Try

                                End If
                            End If

                            'process the residents
                            ProcessOwners(cl, lc, eMsg)
                        Next

                    Next

                    'Ensure that the client properties are still active
                    For Each prop As PayLeaseAPI.Classes.Property In properties
                        ' A gateway property whose ID matched no lockbox code of any loaded client
                        ' raises a removal-suggestion alert. Properties created in this run are
                        ' not in properties, so they are never flagged.
                        If Not clients_processed.Contains(prop.PropertyID) Then

                            Try
                                'Send Alert
                                If Not SendAlert(AlmeVo.Enums.AlertEventTypes.CaliberPaymentGatewayClientAddFailure, "Property (" & prop.PropertyName & ", PropertyID=" & prop.PropertyID & ") does not appear to be active in Caliber and should be removed from the Caliber Payment Gateway.  Double-click on this alert to remove the property from the payment gateway.", 0, 0, 9, _dt.ConnectionString, _dt.URL, _dt.ConnectionType, eMsg, _logPath, False) Then

                                    'Log
                                    AddLog(eMsg)

                                End If
                            Catch ex As Exception
                                eMsg = "Alert Failed: " & ex.Message
                                'Log
                                AddLog("204")
                                Return False
                            End Try

                        End If
                    Next

                End If

            End If
            Return True

        Catch ex As Exception
            ' Any other exception, e.g. from building a Client or querying, surfaces here as eMsg
            ' with False.
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Syncs the owners of one client under one lockbox code, which is the gateway property ID.
    ''' Matched owners whose name or phone changed are resent in full, unmatched local owners are
    ''' created, and unmatched gateway residents are sent back on hold. Everything goes out in one
    ''' SetResidents call. It returns True unless an exception occurs, and ProcessClients ignores
    ''' the result.
    ''' </summary>
    Private Function ProcessOwners(ByVal clnt As Common_Objects.Client, ByVal lboxCode As String, ByRef eMsg As String) As Boolean
        Try
            'get residents from payleaseapi
            Dim residentResponses As New List(Of PayLeaseAPI.Classes.Response.ResidentResponse)
            Dim residents As New List(Of Resident)
            Dim ds As New DataSet
            Dim tResult As New List(Of PayLeaseAPI.Classes.Response.Result)
            Dim sql As String = ""
            ' Clears text left by the caller so eMsg reflects only this call.
            eMsg = ""

            'get list of client residents from caliber and create list of pay lease residents
            sql = "EXEC CPG_GetOwnersFromClientID " & xNullFunctions.iNull(clnt.ClientID, 1, True)
            ' Each owner row becomes a Resident; a failed query leaves the list empty, and nothing
            ' is sent.
            If _dt.SelectFill(sql, "Owners", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("Owners").Rows
                    residents.Add(New Resident(dr))
                Next
            End If

            'create residents if any
            If residents.Count > 0 AndAlso _gw.GetResidents(lboxCode, _pmid, "", "", "", residentResponses, eMsg) Then

                'Create residents that do not exist in PayLease
                Dim owners_processed As New List(Of String)
                ' Collects new, changed and held records for the single batch call.
                Dim owners_to_upsert As New List(Of PayLeaseAPI.Classes.Resident)
                ' Clears the GetResidents message so only SetResidents can leave text here.
                eMsg = ""

                For Each res As Resident In residents
                    Dim resident_added As Boolean = False
                    ' There is no Exit For, so every gateway record with the same contact and name
                    ' option is compared and recorded.
                    For Each plOwner As PayLeaseAPI.Classes.Response.ResidentResponse In residentResponses
                        ' Compares parts 1 and 2 of the gateway ResidentID with the local
                        ' ContactID and NameOption, e.g. "15|34|1" gives 34 and 1; part 0 is not
                        ' compared. A gateway ID with fewer than three parts yields Nothing, which
                        ' CInt turns into 0. A non-numeric part throws and ends the method with
                        ' False.
                        If res.ContactID = CInt(ParseString(plOwner.ResidentID, "|", 1)) And res.NameOption = CInt(ParseString(plOwner.ResidentID, "|", 2)) Then
                            ' Only first name, last name or phone differences trigger a resend; a
                            ' change to amount, hold, address or unit alone does not.
                            If res.FirstName <> plOwner.FirstName Or res.LastName <> plOwner.LastName Or res.Phone <> plOwner.Phone Then
                                Dim resi As New PayLeaseAPI.Classes.Resident
                                resi.Amount = res.Amount
                                resi.City = res.City
                                resi.FirstName = res.FirstName
                                resi.Hold = res.Hold
                                resi.LastName = res.LastName
                                resi.Phone = res.Phone
                                resi.PostalCode = res.ZipCode
                                resi.PropertyID = lboxCode
                                resi.ResidentID = res.ResidentID
                                resi.SecondaryResidentID = res.SecondaryResidentID
                                resi.State = res.State
                                resi.StreetAddress = res.StreetAddress
                                resi.Unit = res.UnitID
                                owners_to_upsert.Add(resi)
                            End If
                            resident_added = True
                            ' Records the gateway's SecondaryResidentID rather than its
                            ' ResidentID, and the hold pass below keys on that same field.
                            owners_processed.Add(plOwner.SecondaryResidentID)
                        End If
                    Next

                    ' A local owner with no gateway match is sent as a full new record under this
                    ' lockbox code.
                    If Not resident_added Then
                        Dim newPLOwner As New PayLeaseAPI.Classes.Resident
                        newPLOwner.Amount = res.Amount
                        newPLOwner.City = res.City
                        newPLOwner.FirstName = res.FirstName
                        newPLOwner.Hold = res.Hold
                        newPLOwner.LastName = res.LastName
                        newPLOwner.Phone = res.Phone
                        newPLOwner.PostalCode = res.ZipCode
                        newPLOwner.PropertyID = lboxCode 'already validated
                        newPLOwner.ResidentID = res.ResidentID
                        newPLOwner.SecondaryResidentID = res.SecondaryResidentID
                        newPLOwner.State = res.State
                        newPLOwner.StreetAddress = res.StreetAddress
                        newPLOwner.Unit = res.UnitID
                        owners_to_upsert.Add(newPLOwner)
                    End If

                Next

                'put the owners in inactive mode that are not processed
                For Each own As PayLeaseAPI.Classes.Response.ResidentResponse In residentResponses
                    ' Unrecorded gateway residents get a minimal record carrying only their IDs
                    ' and Hold = True, with other fields left at their defaults.
                    If Not owners_processed.Contains(own.SecondaryResidentID) Then
                        Dim plo As New PayLeaseAPI.Classes.Resident
                        plo.ResidentID = own.ResidentID
                        plo.SecondaryResidentID = own.SecondaryResidentID
                        plo.Hold = True
                        owners_to_upsert.Add(plo)
                    End If
                Next

                'Add/update/delete owners
                If owners_to_upsert.Count > 0 Then _gw.SetResidents(owners_to_upsert, tResult, eMsg)

            End If

            Return True

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the idx-th piece of str split on delim as an Object, or Nothing when there are too
    ''' few pieces. For example, ("15|34|1", "|", 2) gives "1", and idx 3 gives Nothing; callers
    ''' convert the result with CInt.
    ''' </summary>
    Private Function ParseString(ByVal str As String, ByVal delim As String, ByVal idx As Integer) As Object
        Dim result As Object
        Dim parts() As String = str.Split(delim)
        If parts.Length > idx Then
            result = parts(idx)
        Else
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Success needs both a True call result and an err value of VALID in any letter case.
    ''' </summary>
    Public Function RemoveProperty(ByVal PropertyID As String, ByRef eMsg As String) As Boolean
        Try
            Dim err As String = ""
            If _gw.RemoveProperty(PropertyID, err, eMsg) Then
                Return (err.ToUpper = "VALID")
            Else
                Return False
            End If

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Transactions"

    ''' <summary>
    ''' Runs two passes in order: posting unposted transactions, then refreshing pending ones from
    ''' the gateway. Per-row posting errors are swallowed, but an exception in the second pass ends
    ''' the method with False. True does not mean every row succeeded, and eMsg keeps the last
    ''' step's text.
    ''' </summary>
    Public Function ProcessTransactions(ByRef eMsg As String) As Boolean

        'process transactions
        Dim ds As New DataSet
        Dim sql As String = ""
        eMsg = ""

        Try

            'post transactions
            sql = "EXEC CPG_GetUnPostedTransactions"
            ' Each unposted row is copied into typed OLE DB parameters. VarChar fields get size
            ' 50, or 200 for HMAC, and fixed-size types get 0.
            If _dt.SelectFill(sql, "UPT", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("UPT").Rows
                    ' The per-row Try lets one bad row, e.g. a value that fails conversion, be
                    ' skipped without stopping the rest; the ExecuteSP result is not checked.
                    Try
                        Dim pList As New ArrayList From {
                            AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(dr("TransactionID"), 0, True), "@TransactionID", ParameterDirection.Input, 50),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(dr("TransactionDate"), 0, True), "@TransactionDate", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(dr("TransactionType"), 0, True), "@TransactionType", ParameterDirection.Input, 50),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Decimal, xNullFunctions.decNull(dr("UnitAmount"), 0, True, Nothing), "@UnitAmount", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Decimal, xNullFunctions.decNull(dr("TotalAmount"), 0, True, Nothing), "@TotalAmount", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(dr("LockboxCode"), 0, True), "@LockboxCode", ParameterDirection.Input, 50),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(dr("CustomerID"), 0, True), "@CustomerID", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(dr("ClientID"), 0, True), "@ClientID", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(dr("UnitID"), 0, True), "@UnitID", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(dr("UnitAccountID"), 0, True), "@UnitAccountID", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(dr("ContactID"), 0, True), "@ContactID", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(dr("NameOption"), 0, True), "@NameOption", ParameterDirection.Input, 0),
                            AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(dr("Status"), 0, True), "@Status", ParameterDirection.Input, 50),
                            AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(dr("HMAC"), 0, True), "@HMAC", ParameterDirection.Input, 200)
                        }
                        ' ArrayList.ToArray(Type) yields the OleDbParameter array that ExecuteSP
                        ' takes.
                        Dim params() As OleDbParameter = pList.ToArray(GetType(OleDbParameter))

                        _dt.ExecuteSP("CPG_PostGatewayTransaction", params.ToArray, eMsg)

                    Catch ex As Exception
                    End Try
                Next
            End If

            'get list of pending transactions and try to update them if possible
            sql = "EXEC CPG_GetPendingTransactions"
            ' For each pending row, the gateway history is fetched by a built ID and searched for
            ' the same TransactionID.
            If _dt.SelectFill(sql, "T", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("T").Rows
                    'make a call to the residents transaction history
                    Dim PLTransactions As New List(Of PayLeaseAPI.Classes.Response.Transaction)
                    ' Builds UnitID|ContactID|NameOption, e.g. 15, 34 and 1 give "15|34|1". This
                    ' puts ContactID and NameOption at positions 1 and 2, the same positions
                    ' Resident and ProcessOwners read them from.
                    Dim secID As String = xNullFunctions.iNull(dr("UnitID"), 0, True) & "|" & xNullFunctions.iNull(dr("ContactID"), 0, True) & "|" & xNullFunctions.iNull(dr("NameOption"), 0, True)
                    Dim transactionID As String = xNullFunctions.sNull(dr("TransactionID"), 0, True)
                    If _gw.GetResidentTransactionHistory(secID, PLTransactions, eMsg) Then
                        'update the latest status of the transactions
                        For Each tr As PayLeaseAPI.Classes.Response.Transaction In PLTransactions
                            ' The TransactionID match is exact and case-sensitive; when nothing
                            ' matches, no update is written for that row.
                            If tr.TransactionID = transactionID Then
                                'update the transaction
                                sql = "EXEC CPG_UpdateTransaction " & xNullFunctions.sNull(transactionID, 1, True) & ", " & xNullFunctions.sNull(xNullFunctions.sNull(tr.Status, 0, True).ToUpper, 1, True)
                                ' The status is stored upper-cased, e.g. "Returned" becomes
                                ' "RETURNED", matching the Select Case below; the ExecuteSQL
                                ' result is not checked.
                                _dt.ExecuteSQL(sql, eMsg, Nothing)

                                'send an alert if we got the status REFUNDED or RETURNED
                                Select Case xNullFunctions.sNull(tr.Status, 0, True).ToUpper
                                    ' Only RETURNED and REFUNDED raise an alert, and the pending
                                    ' row's ARTransactionID is passed as the alert's first numeric
                                    ' argument.
                                    Case "RETURNED", "REFUNDED"

                                        ' The SendAlert result is discarded, and its eMsg output
                                        ' overwrites any earlier text.
                                        Call SendAlert(AlmeVo.Enums.AlertEventTypes.PaymentReturned, "A payment made via the Caliber Payment Gateway was " & IIf(xNullFunctions.sNull(tr.Status, 0, True).ToUpper = "REFUNDED", "refunded", "returned") & " to the owner and needs to be reversed in Caliber.  Double-click this alert to open the Returned Item Wizard.", CInt(xNullFunctions.iNull(dr("ARTransactionID"), 0, True)), 0, 9, _dt.ConnectionString, _dt.URL, _dt.ConnectionType, eMsg, _logPath, False)

                                End Select

                            End If
                        Next
                    End If

                Next
            End If

            Return True

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Logging"

    ''' <summary>
    ''' Receives eMsg when SendAlert returns False, and the text "204" when SendAlert throws.
    ''' </summary>
    Private Sub AddLog(msg As String)
    End Sub

#End Region

#Region "Classes"

    ''' <summary>
    ''' Local owner record built from one owners row. ProcessOwners matches it by ContactID and
    ''' NameOption and copies its fields into gateway Resident objects.
    ''' </summary>
    Public Class Resident

        ''' <summary>
        ''' Leaves every field at its default. ResidentID is then Nothing, so ContactID and
        ''' NameOption throw on Split until it is set.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads each column through xNullFunctions, turning Amount, Hold and UnitID into typed
        ''' values; a missing column makes the DataRow indexer throw.
        ''' </summary>
        Public Sub New(dr As DataRow)
            mResidentID = xNullFunctions.sNull(dr("ResidentID"), 0, True)
            mFirstName = xNullFunctions.sNull(dr("FirstName"), 0, True)
            mLastName = xNullFunctions.sNull(dr("LastName"), 0, True)
            mPhone = xNullFunctions.sNull(dr("Phone"), 0, True)
            mStreetAddress = xNullFunctions.sNull(dr("StreetAddress"), 0, True)
            mCity = xNullFunctions.sNull(dr("City"), 0, True)
            mState = xNullFunctions.sNull(dr("State"), 0, True)
            mZipCode = xNullFunctions.sNull(dr("ZipCode"), 0, True)
            mAmount = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
            mHold = xNullFunctions.bNull(dr("Hold"), 0, True)
            mUnitID = xNullFunctions.iNull(dr("UnitID"), 0, True)
            mSecondaryResidentID = xNullFunctions.sNull(dr("SecondaryResidentID"), 0, True)
        End Sub

        ''' <summary>
        ''' Pipe-separated ID from the database; ContactID and NameOption are derived from it, and
        ''' it is sent to the gateway unchanged.
        ''' </summary>
        Private mResidentID As String
        Public Property ResidentID() As String
            Get
                Return mResidentID
            End Get
            Set(ByVal Value As String)
                mResidentID = Value
            End Set
        End Property

        Private mFirstName As String
        Public Property FirstName() As String
            Get
                Return mFirstName
            End Get
            Set(ByVal Value As String)
                mFirstName = Value
            End Set
        End Property

        Private mLastName As String
        Public Property LastName() As String
            Get
                Return mLastName
            End Get
            Set(ByVal Value As String)
                mLastName = Value
            End Set
        End Property

        Private mPhone As String
        Public Property Phone() As String
            Get
                Return mPhone
            End Get
            Set(ByVal Value As String)
                mPhone = Value
            End Set
        End Property

        Private mStreetAddress As String
        Public Property StreetAddress() As String
            Get
                Return mStreetAddress
            End Get
            Set(ByVal Value As String)
                mStreetAddress = Value
            End Set
        End Property

        Private mCity As String
        Public Property City() As String
            Get
                Return mCity
            End Get
            Set(ByVal Value As String)
                mCity = Value
            End Set
        End Property

        Private mState As String
        Public Property State() As String
            Get
                Return mState
            End Get
            Set(ByVal Value As String)
                mState = Value
            End Set
        End Property

        Private mZipCode As String
        Public Property ZipCode() As String
            Get
                Return mZipCode
            End Get
            Set(ByVal Value As String)
                mZipCode = Value
            End Set
        End Property

        Private mAmount As Decimal
        Public Property Amount() As Decimal
            Get
                Return mAmount
            End Get
            Set(ByVal Value As Decimal)
                mAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Copied to the gateway record for matched-and-changed and new owners.
        ''' </summary>
        Private mHold As Boolean
        Public Property Hold() As Boolean
            Get
                Return mHold
            End Get
            Set(ByVal Value As Boolean)
                mHold = Value
            End Set
        End Property

        ''' <summary>
        ''' Sent to the gateway as Unit.
        ''' </summary>
        Private mUnitID As Integer
        Public Property UnitID() As Integer
            Get
                Return mUnitID
            End Get
            Set(ByVal Value As Integer)
                mUnitID = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns part 1 of a three-part ResidentID, e.g. "15|34|1" gives 34. Any other part count
        ''' gives 0, and a non-numeric part throws on the implicit Integer conversion.
        ''' </summary>
        Public ReadOnly Property ContactID() As Integer
            Get
                Dim parts() As String = mResidentID.Split("|")
                If parts.Length = 3 Then
                    Return parts(1)
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns part 2 of the same ID, e.g. "15|34|1" gives 1, with the same 0 fallback. It
        ''' reads through the ResidentID property instead of the field, which returns the same
        ''' value.
        ''' </summary>
        Public ReadOnly Property NameOption() As Integer
            Get
                Dim parts() As String = ResidentID.Split("|")
                If parts.Length = 3 Then
                    Return parts(2)
                Else
                    Return 0
                End If
            End Get
        End Property

        ''' <summary>
        ''' Copied to the gateway record. Matching in ProcessOwners uses the gateway's own
        ''' SecondaryResidentID instead of this one.
        ''' </summary>
        Private mSecondaryResidentID As String
        Public Property SecondaryResidentID() As String
            Get
                Return mSecondaryResidentID
            End Get
            Set(ByVal Value As String)
                mSecondaryResidentID = Value
            End Set
        End Property

    End Class

#End Region

End Class
