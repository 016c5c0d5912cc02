' Partial class Import holds client, posting-code and ACH import runners and three loaders that
' prepare mImportDef for lockbox or billing-record imports. The Run methods walk the rows of
' mDTInput and create and save a business object for each row that qualifies. They report rows
' they cannot import into mDTErrors. Each public method has the same two-layer shape: an inner Try
' turns exceptions into erMsg plus a False result, and an outer Try logs a fault, rethrows, and
' always records elapsed time with MethodTimeLogger under "AR.Data Import".
Imports AlmeVo
Imports CaliberData
Imports System.Text.RegularExpressions
Imports SharedObjects
Imports CommonClasses
Imports System.Reflection
Imports ControlsLib.ReportGeneration
Imports Common_Objects
Imports QUAVENO
Imports LoggingService

Partial Public Class Import

    ''' <summary>
    ''' Creates a client and a matching top-level group for each input row whose ClientName is not
    ''' already in the database. It returns False on the first load or save failure, and any clients
    ''' saved before that point stay saved.
    ''' </summary>
    Public Function RunClientImport(ByRef erMsg As String) As Boolean

        ' The parameter-type array must match this signature exactly, including the ByRef String,
        ' or GetMethod returns Nothing and the logger receives no method.
        Dim timedMethod As MethodBase = GetType(Import).GetMethod("RunClientImport", New Type() {GetType(String).MakeByRefType()})
        ' Arguments are captured at entry, so the logged erMsg is whatever the caller passed in,
        ' not the final message.
        MethodTimeLogger.Enter(timedMethod, "AR.Data Import", New Object() {erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                ' Clone copies only the schema, so mDTErrors starts each run with the input's
                ' columns and no rows.
                mDTErrors = mDTInput.Clone
                Dim xDS As New DataSet
                Dim sSQL As String = ""

                ' The whole existing-client list is loaded once and searched in memory for every
                ' input row, rather than being queried per row.
                sSQL = "EXEC [LoadShallowClients]"
                If Not DT.SelectFill(sSQL, "ExistingClients", xDS, erMsg) Then
                    Return False
                End If
                ' The column is added only when missing, so rr("DivisionID") below does not throw.
                ' Because this runs after the Clone above, mDTErrors does not get a DivisionID
                ' column from this step.
                If Not mDTInput.Columns.Contains("DivisionID") Then
                    mDTInput.Columns.Add("DivisionID", GetType(Integer))
                End If
                For Each rr As DataRow In mDTInput.Rows
                    ' Any existing client with the same name sends the row to the error log
                    ' instead of updating it, so this import only ever inserts new clients.
                    If xDS.Tables("ExistingClients").Select("ClientName = " & sNull(rr("ClientName"), 1)).Count > 0 Then
                        LogRowAsError(rr, "", "Client " & sNull(rr("ClientName")) & " already exists, changes can only be made manually.")
                    Else
                        Dim nC As New Client(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        nC.EIN = sNull(rr("EIN"))
                        nC.DivisionID = iNull(rr("DivisionID"))
                        nC.Name = sNull(rr("ClientName"))
                        nC.LegalName = sNull(rr("LegalName"))
                        nC.ClientTypeID = iNull(rr("ClientType"))
                        nC.Code = sNull(rr("ClientCode"))

                        nC.OfficialAddress1 = sNull(rr("OfficialAddress1"))
                        nC.OfficialAddress2 = sNull(rr("OfficialAddress2"))
                        nC.OfficialAddress3 = sNull(rr("OfficialAddress3"))

                        nC.OfficialCity = sNull(rr("OfficialCity"))
                        nC.OfficialCountry = sNull(rr("OfficialCountry"))
                        nC.OfficialFax = sNull(rr("OfficialFax"))
                        nC.OfficialPhone = sNull(rr("OfficialPhone"))
                        nC.OfficialState = sNull(rr("OfficialState"))
                        nC.OfficialZip = sNull(rr("OfficialZip"))

                        nC.BillingAddress1 = sNull(rr("BillingAddress1"))
                        nC.BillingAddress2 = sNull(rr("BillingAddress2"))
                        nC.BillingAddress3 = sNull(rr("BillingAddress3"))

                        nC.BillingCity = sNull(rr("BillingCity"))
                        nC.BillingCountry = sNull(rr("BillingCountry"))
                        nC.BillingState = sNull(rr("BillingState"))
                        nC.BillingZip = sNull(rr("BillingZip"))


                        nC.ARBasis = iNull(rr("ARBasis"))
                        nC.APBasis = iNull(rr("APBasis"))

                        ' A failed save ends the whole import immediately; rows after this one are
                        ' not processed.
                        If Not nC.Save(erMsg) Then Return False
                        ' Keeps the in-memory client list current when that global is loaded, so
                        ' the new client is visible without a reload.
                        If gCore IsNot Nothing AndAlso gCore.Clients IsNot Nothing Then gCore.Clients.Add(nC)
                        ' The group is built after the client save, so it reads nC.ClientID from
                        ' the saved client. It points ParentID back at that client ID with
                        ' ParentType 1.
                        Dim ng As New Common_Objects.Group
                        ng.ClientID = nC.ClientID
                        ng.ParentID = ng.ClientID
                        ng.ParentType = 1
                        ng.Name = nC.Name
                        ng.Code = nC.Code

                        If Not ng.Save(erMsg) Then Return False

                    End If
                Next

            Catch ex As Exception
                ' Exceptions inside the import body are reported through erMsg and never reach the
                ' outer Fault handler.
                erMsg = ex.Message
                Return False
            End Try


            Return True

        Catch unhandled As Exception
            MethodTimeLogger.Fault(timedMethod, unhandled)
            Throw
        Finally
            ' Runs on every exit, including the early Return False paths, so each call gets a
            ' timing entry.
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function


    ''' <summary>
    ''' Inserts posting codes for one client from mDTInput. It skips codes that already exist for
    ''' that client, and the client ID comes from the argument rather than from the rows.
    ''' </summary>
    Public Function RunPOstingCodeImport(ByVal clientid As Integer, ByRef erMsg As String) As Boolean

        Dim timedMethod As MethodBase = GetType(Import).GetMethod("RunPOstingCodeImport", New Type() {GetType(Integer), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(timedMethod, "AR.Data Import", New Object() {clientid, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                mDTErrors = mDTInput.Clone
                Dim xDS As New DataSet
                Dim sSQL As String = ""

                ' Loads only this client's existing posting codes, so the duplicate check below is
                ' scoped to the one client.
                sSQL = "EXEC [LoadPostingCodes]" & iNull(clientid, 1)
                If Not DT.SelectFill(sSQL, "ExistingPC", xDS, erMsg) Then
                    Return False
                End If

                For Each rr As DataRow In mDTInput.Rows
                    ' An exact match on PostingCode logs the row and skips it; existing codes are
                    ' never modified here.
                    If xDS.Tables("ExistingPC").Select("PostingCode = " & sNull(rr("PostingCode"), 1)).Count > 0 Then
                        LogRowAsError(rr, "", "Posting Code " & sNull(rr("PostingCode")) & " already exists, changes can only be made manually.")
                    Else
                        Dim nC As New PostingCode
                        nC.ClientID = clientid
                        nC.CreditGLAcctID = iNull(rr("CreditGLAcctID"))
                        nC.DebitGLAcctID = iNull(rr("DebitGLAcctID"))

                        nC.PostingCode = sNull(rr("PostingCode"))
                        nC.LineItemDescription = sNull(rr("LineItemDescription"))

                        ' Either column name is accepted. When both are present, the AutoApply
                        ' line runs second and its value wins.
                        If rr.Table.Columns.Contains("AutoApplyFlag") Then nC.AutoApplyPayment = bNull(rr("AutoApplyFlag"))
                        If rr.Table.Columns.Contains("AutoApply") Then nC.AutoApplyPayment = bNull(rr("AutoApply"))

                        nC.Type = iNull(rr("Type"))

                        ' A zero GL account ID only logs the row. The code still falls through to
                        ' Save, so the posting code is stored and also appears in mDTErrors.
                        If nC.CreditGLAcctID = 0 Or nC.DebitGLAcctID = 0 Then
                            LogRowAsError(rr, "", "Posting Code " & sNull(rr("PostingCode")) & " did not find matching GL accounts.")
                        End If


                        ' This Save takes the data-access object DT directly, unlike the client
                        ' and ACH saves, which take only erMsg.
                        If Not nC.Save(DT, erMsg) Then Return False


                    End If
                Next


            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try


            Return True

        Catch unhandled As Exception
            MethodTimeLogger.Fault(timedMethod, unhandled)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function

    ''' <summary>
    ''' Creates an ACH definition plus a default payment plan for each input row that has a positive
    ''' UnitAccountID. Rows without one are collected and become mDTErrors at the end.
    ''' </summary>
    Public Function RunACHImport(ByRef erMsg As String) As Boolean

        Dim timedMethod As MethodBase = GetType(Import).GetMethod("RunACHImport", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(timedMethod, "AR.Data Import", New Object() {erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                mDTErrors = mDTInput.Clone
                Dim xDS As New DataSet
                Dim sSQL As String = ""
                Dim xDS2 As New DataSet

                ' The value -1 guarantees that the first row triggers a contact load.
                Dim iClient As Integer = -1
                Dim xl As New ArrayList

                ' Sorting by ClientID groups the rows, so contacts are reloaded only when the
                ' client changes. For example, rows with ClientIDs 7, 5, 5 are visited as 5, 5, 7
                ' and cause two loads, not three.
                For Each rr As DataRow In mDTInput.Select("", "ClientID")
                    If iNull(rr("ClientID")) <> iClient Then
                        xDS2 = New DataSet
                        sSQL = "EXEC LoadAllUnitAccountContactsFromClientID " & iNull(rr("ClientID"))
                        If Not DT.SelectFill(sSQL, "Contacts", xDS2, erMsg) Then
                            Return False
                        End If
                        iClient = iNull(rr("ClientID"))
                    End If
                    ' Rows with UnitAccountID zero or less are not saved; they are set aside in xl
                    ' for the error table.
                    If iNull(rr("UnitAccountID")) > 0 Then

                        Dim nC As New ACHDefinition
                        nC.AccountNumber = sNull(rr("CheckingAccountNumber"))
                        nC.AccountType = iNull(rr("AccountType"))
                        nC.BankName = sNull(rr("BankName"))
                        ' Only the first contact matching the unit account is used. With no match,
                        ' ContactID and Name stay at their defaults.
                        For Each cr As DataRow In xDS2.Tables("Contacts").Select("UnitAccountID = " & iNull(rr("UnitAccountID")))
                            nC.ContactID = iNull(cr("ContactID"))
                            nC.Name = sNull(cr("DisplayName"))
                            Exit For
                        Next
                        nC.IsActive = True
                        nC.RoutingNumber = sNull(rr("RoutingNumber"))
                        nC.State = AlmeVo.Enums.ObjectStates.[New]

                        nC.UnitAccountID = iNull(rr("UnitAccountID"))

                        ' The definition must be saved first, because the plan below links to it
                        ' through nC.ID.
                        If Not nC.Save(erMsg) Then Return False
                        Dim nP As New ACHPaymentPlan
                        nP.ACHDefinitionID = nC.ID
                        ' A distribution of 1.0 assigns the whole payment to this single default
                        ' plan.
                        nP.Distribution = 1.0
                        If rr.Table.Columns.Contains("EndDate") Then
                            ' Dates on or before 1/1/2001 are treated as blank, so the plan gets
                            ' no end date.
                            If dNull(rr("EndDate")) > #1/1/2001# Then
                                nP.EndDate = dNull(rr("EndDate"))
                            Else
                                nP.EndDate = Nothing
                            End If
                        Else
                            nP.EndDate = dNull(Nothing)
                        End If
                        nP.IsActive = True
                        nP.IsManual = False
                        nP.Name = "Default Payment Plan"
                        If rr.Table.Columns.Contains("StartDate") Then
                            If dNull(rr("StartDate")) > #1/1/2001# Then
                                nP.StartDate = dNull(rr("StartDate"))
                            Else
                                ' The first of the current month minus one day gives the last day
                                ' of the previous month. A run in March therefore starts the plan
                                ' on the last day of February.
                                nP.StartDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
                            End If
                        Else
                            nP.StartDate = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
                        End If

                        nP.State = AlmeVo.Enums.ObjectStates.[New]
                        nP.UnitAccountID = iNull(rr("UnitAccountID"))
                        If Not nP.Save(erMsg) Then Return False
                    Else
                        xl.Add(rr)
                    End If
                Next

                ' Skipped rows are copied into a clone of their own table, which is mDTInput's
                ' schema, including any sort-only ordering lost. If no rows were skipped, errTable
                ' stays Nothing.
                Dim errTable As DataTable = Nothing
                For Each rr As DataRow In xl
                    If errTable Is Nothing Then
                        errTable = rr.Table.Clone
                    End If
                    errTable.Rows.Add(rr.ItemArray)
                Next
                ' This replaces the empty clone made at the start. When every row had a
                ' UnitAccountID, mDTErrors ends up as Nothing rather than an empty table.
                mDTErrors = errTable

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try


            Return True

        Catch unhandled As Exception
            MethodTimeLogger.Fault(timedMethod, unhandled)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function

    ''' <summary>
    ''' Replaces mImportDef with the definition named and numbered in the given row. It then loads
    ''' that definition's process and the destination properties for the lockbox import type. It
    ''' returns False if either step fails.
    ''' </summary>
    Public Function LoadImportProcessForLockboxTransactions(ByVal rrDefinition As DataRow, ByRef erMsg As String) As Boolean

        Dim timedMethod As MethodBase = GetType(Import).GetMethod("LoadImportProcessForLockboxTransactions", New Type() {GetType(DataRow), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(timedMethod, "AR.Data Import", New Object() {rrDefinition, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                mImportDef = New ImportDefinition
                mImportDef.ImportDefinitionName = sNull(rrDefinition("DefinitionName"))
                mImportDef.ImportDefinitionID = iNull(rrDefinition("ImportDefinitionID"))

                If Not mImportDef.LoadProcess(erMsg) Then Return False
                ' Destination properties are keyed on the definition's own name and ImportTypeID,
                ' both filled by LoadProcess. The two middle constructor arguments are passed as
                ' empty strings.
                If Not LoadDestinationImportProperties(New ImportTypeObject(mImportDef.ImportDefinitionName, mImportDef.ImportTypeID, "", "", ImportTypes.Lockbox), erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch unhandled As Exception
            MethodTimeLogger.Fault(timedMethod, unhandled)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function
    ''' <summary>
    ''' Does the same loading as LoadImportProcessForLockboxTransactions, then appends one extra
    ''' string destination column named EXTRADATA.
    ''' </summary>
    Public Function LoadImportProcessForLockboxTransactionsAddExtraData(ByVal rrDefinition As DataRow, ByRef erMsg As String) As Boolean

        Dim timedMethod As MethodBase = GetType(Import).GetMethod("LoadImportProcessForLockboxTransactionsAddExtraData", New Type() {GetType(DataRow), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(timedMethod, "AR.Data Import", New Object() {rrDefinition, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                mImportDef = New ImportDefinition
                mImportDef.ImportDefinitionName = sNull(rrDefinition("DefinitionName"))
                mImportDef.ImportDefinitionID = iNull(rrDefinition("ImportDefinitionID"))

                If Not mImportDef.LoadProcess(erMsg) Then Return False
                If Not LoadDestinationImportProperties(New ImportTypeObject(mImportDef.ImportDefinitionName, mImportDef.ImportTypeID, "", "", ImportTypes.Lockbox), erMsg) Then Return False

                Dim nC As New Column
                nC.SystemColName = "EXTRADATA"
                nC.DataType = DataTypes.dtString
                nC.DisplayColumnName = "Extra Data"

                ' Takes SourceCols from the first destination column only and stops. If
                ' DestinationCols is empty, the new column keeps its default SourceCols.
                For Each c As Column In mImportDef.DestinationCols
                    nC.SourceCols = c.SourceCols
                    Exit For
                Next
                ' The extra column is appended after all loaded destination columns, so it always
                ' comes last.
                mImportDef.DestinationCols.Add(nC)


            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch unhandled As Exception
            MethodTimeLogger.Fault(timedMethod, unhandled)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function

    ''' <summary>
    ''' Takes the definition name and ID as plain arguments instead of a DataRow, then loads the
    ''' process and the destination properties for the billing-records import type.
    ''' </summary>
    Public Function LoadImportProcessForBillingRecords(ByVal sImportDefName As String, ByVal iImportDefID As Integer, ByRef erMsg As String) As Boolean

        Dim timedMethod As MethodBase = GetType(Import).GetMethod("LoadImportProcessForBillingRecords", New Type() {GetType(String), GetType(Integer), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(timedMethod, "AR.Data Import", New Object() {sImportDefName, iImportDefID, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Try

                mImportDef = New ImportDefinition
                mImportDef.ImportDefinitionName = sImportDefName
                mImportDef.ImportDefinitionID = iImportDefID

                If Not mImportDef.LoadProcess(erMsg) Then Return False

                ' This uses the same ImportTypeObject construction as the lockbox loaders; only
                ' the ImportTypes value differs.
                If Not LoadDestinationImportProperties(New ImportTypeObject(mImportDef.ImportDefinitionName, mImportDef.ImportTypeID, "", "", ImportTypes.BillingRecords), erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try


            Return True

        Catch unhandled As Exception
            MethodTimeLogger.Fault(timedMethod, unhandled)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Function


End Class
