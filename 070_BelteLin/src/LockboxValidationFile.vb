' Builds a bank lockbox validation file for a chosen set of clients and writes it in the layout
' the selected output type requires. BuildFile first settles the client list. A lone entry with ID
' -1 expands to every client of the bank. It then gives each client a posting code, held in the
' ComboObj Tag. Next it loads the client, prior-owner and transaction-account data into two
' DataSets. It removes client rows that belong to another bank and passes both DataSets to the
' writer method for the output type. Database access goes through one CaliberData.Data instance
' built from the caller's connection arguments. The writers receive that instance's connection
' string, URL and connection type.
Imports AlmeVo
Imports AlmeVo.Enums
Imports UtilityClasses
Imports SharedObjects
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports LoggingService


Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Bank whose clients are validated. BuildFile filters client rows by this value only when it
    ''' is greater than zero.
    ''' </summary>
    Private mBankID As Integer = 0
    ''' <summary>
    ''' ComboObj entries whose ID is a client ID and whose Tag BuildFile fills with a posting code
    ''' ID. BuildFile may replace the list when it holds only the ID -1 entry.
    ''' </summary>
    Private mArClients As ArrayList
    ''' <summary>
    ''' Layout selector. BuildFile overwrites it with its own otOutputType argument, so the
    ''' constructor value does not decide which writer runs.
    ''' </summary>
    Private mOutputType As LockboxOutputTypes
    Private Const tabChar As String = vbTab
    ''' <summary>
    ''' Target of AddLog. AddLog writes nothing while this is empty.
    ''' </summary>
    Private mLogPath As String = ""

    '=================================================================================================================================
    Public Sub New(ByVal iBankID As Integer, ByVal arClients As ArrayList, ByVal OutputType As LockboxOutputTypes)
        'This is the constructor
        mBankID = iBankID
        ' Stores the caller's ArrayList by reference, so BuildFile's Tag assignments change the
        ' caller's ComboObj objects too.
        mArClients = arClients
        ' Only a starting value; BuildFile replaces it before the output type is used.
        mOutputType = OutputType
    End Sub

    '=================================================================================================================================
    Private Sub AddLog(ByVal msg As String)
        ' Records the call and its message with the method timer under the same category BuildFile
        ' uses.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", msg)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                If mLogPath <> "" Then
                    ' Opens the log in append mode, so each call adds one line after the earlier
                    ' ones.
                    Dim sLog As New StreamWriter(mLogPath, True)
                    sLog.WriteLine(msg)
                    sLog.Flush()
                    sLog.Close()
                    sLog.Dispose()
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            ' Faults are logged and then rethrown with their original stack.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit path, so elapsed time is logged even on failure.
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Sub

    '=================================================================================================================================
    Public Function BuildFile(ByRef outputPath As String, ByRef SecondaryOutputPath As String, ByVal RemoveTacctExtension As Boolean, ByVal IncludeCurrent As Boolean, ByVal IncludePrior As String, ByVal IncludeAccount2 As Boolean, ByVal otOutputType As LockboxOutputTypes, ByVal cnString As String, ByVal wsURL As String, ByVal cnType As ConnectionTypes, ByVal IncludeBothOwners As Boolean, ByVal bIncludeNineDigit As Boolean, ByVal bIncludeTenDigit As Boolean, ByVal cCustomFile As Object, ByRef erMsg As String) As Boolean
        ' Entry logging receives every argument, including the connection string and the ByRef
        ' paths as they stood before the call.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, SecondaryOutputPath, RemoveTacctExtension, IncludeCurrent, IncludePrior, IncludeAccount2, otOutputType, cnString, wsURL, cnType, IncludeBothOwners, bIncludeNineDigit, bIncludeTenDigit, cCustomFile, erMsg})
        'This will build the file based on the options selected by the user
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Declared outside the inner Try so the instance exists before any database call is
            ' attempted.
            Dim caliber As CaliberData.Data = Nothing

            ' Cleared first because the inner catch appends with &= and each failing call sets its
            ' own message.
            erMsg = ""


            ' Every exception from loading or writing is caught below and turned into a False
            ' return with erMsg set, rather than reaching the caller.
            Try
                'check clients collection
                If mArClients.Count = 0 Then
                    ' An empty list ends the run before any connection is made.
                    erMsg = "No Clients Are Included to Run in this Validation process"
                    Return False
                End If

                Dim sSQL As String = ""

                ' Every query in this method runs through this instance. The writers get its
                ' resolved ConnectionString, URL and ConnectionType, not the raw arguments.
                caliber = New CaliberData.Data(cnString, wsURL, cnType)

                ' ds collects the PCGT table and the merged Clients table that every writer reads.
                Dim ds As New DataSet
                ' Scratch DataSet reused for each query result. It is cleared before every fill so
                ' the fixed table names do not collide.
                Dim dtClient As New DataSet
                ' Client IDs already loaded, so a client listed twice is queried only once.
                Dim arClientsFilled As New ArrayList

                ' Collects the merged TA table of transaction accounts passed to every writer.
                Dim dsAccount As New DataSet

                ' From here on the argument value, not the constructor value, picks the writer.
                mOutputType = otOutputType

                'check to see if there were any clients put in
                If mArClients.Count = 1 Then
                    '---------------------------

                    Dim dsClients As New DataSet
                    ' A single entry with ID -1 means all clients of the bank. The list is rebuilt
                    ' from the database, and any other single entry is kept as given.
                    If DirectCast(mArClients(0), ComboObj).ID = -1 Then
                        mArClients = New ArrayList
                        ' The bank's posting codes go into table PC of dsClients. The client list
                        ' lands in table Clients of the same DataSet just below.
                        sSQL = "EXEC [GetValidationPostingCodesByBank] " & xNullFunctions.iNull(mBankID, 1)

                        If Not caliber.SelectFillDataset(sSQL, "PC", dsClients, erMsg) Then
                            Return False
                        End If

                        sSQL = "EXEC GetClientIDsPerBank " & xNullFunctions.iNull(mBankID, 0)

                        If Not caliber.SelectFillDataset(sSQL, "Clients", dsClients, erMsg) Then
                            Return False
                        End If

                        'load them
                        Dim drs() As DataRow = dsClients.Tables("Clients").Select("", "ClientName")
                        ' Select with sort "ClientName" adds the clients in alphabetical order.
                        ' Writers then see rows merged in that order.
                        For Each drc As DataRow In drs
                            Dim cb As New ComboObj(xNullFunctions.iNull(drc("ClientID"), 0, True), xNullFunctions.sNull(drc("ClientName"), 0, True), 1)
                            ' Tag 0 marks a client for which no posting code has been found yet.
                            cb.Tag = 0
                            'get posting code
                            Dim dr() As DataRow = dsClients.Tables("PC").Select("ClientID = " & xNullFunctions.iNull(cb.ID, 1))
                            ' Exit For keeps only the first matching posting code. A client with
                            ' several codes uses whichever row Select returns first, and one with
                            ' none keeps Tag 0.
                            For i As Integer = 0 To dr.Length - 1
                                cb.Tag = xNullFunctions.iNull(dr(i)("PostingCodeID"), 0, True)
                                Exit For
                            Next
                            ' Adds each client to the new list, which replaced the caller's list
                            ' at the ID -1 check.
                            mArClients.Add(cb)
                        Next
                    End If
                End If

                ' Gives a posting code to any client still at 0. This covers clients passed in by
                ' the caller without one and clients the bank lookup did not match.
                For Each cbo As ComboObj In mArClients
                    If xNullFunctions.iNull(cbo.Tag, 0, True) = 0 Then
                        'build dataset with posting codes
                        Dim ds2 As New DataSet
                        ' The full posting code list is fetched again for each client that needs
                        ' one. It is not narrowed by bank.
                        sSQL = "EXEC [GetValidationPostingCodes]"
                        If Not caliber.SelectFillDataset(sSQL, "PC", ds2, erMsg) Then
                            Return False
                        End If
                        Dim dr() As DataRow = ds2.Tables("PC").Select("ClientID = " & xNullFunctions.iNull(cbo.ID, 1))
                        For i As Integer = 0 To dr.Length - 1
                            ' As above, only the first matching row is used. A client with no
                            ' match keeps Tag 0 and is loaded with that value.
                            cbo.Tag = xNullFunctions.iNull(dr(i)("PostingCodeID"), 0, True)
                            Exit For
                        Next
                    End If
                Next

                Dim BankMgmtCoID As String = ""

                ' Table PCGT is added to ds and passed to the writers together with the client
                ' rows.
                sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
                If Not caliber.SelectFillDataset(sSQL, "PCGT", ds, erMsg) Then
                    Return False
                End If

                ' MgmtCoID is used only by the PacificPremierAutomated case, to name the output
                ' file.
                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1)
                If Not caliber.SelectScalarString(sSQL, BankMgmtCoID, erMsg) Then
                    Return False
                End If

                For Each cba As ComboObj In mArClients
                    Dim ClientID As Integer = cba.ID
                    ' Read before the duplicate check, but the query itself passes cba.Tag again.
                    Dim PostingCodeID As Integer = CInt(cba.Tag)
                    ' Duplicate check by client ID only. A second entry for the same client with a
                    ' different posting code is skipped.
                    If Not arClientsFilled.Contains(ClientID) Then
                        arClientsFilled.Add(ClientID)
                        ' Clears the tables left by the previous client so the fill below creates
                        ' a fresh Clients table.
                        dtClient.Tables.Clear()
                        sSQL = "EXEC [LoadLockboxVerificationDataByClient] " & xNullFunctions.iNull(ClientID, 1) & "," & xNullFunctions.iNull(cba.Tag, 1)
                        If Not caliber.SelectFill(sSQL, "Clients", dtClient, erMsg) Then
                            Return False
                        End If
                        ' The first client's table is copied into ds because a DataTable can
                        ' belong to only one DataSet. Later clients are merged into that copy.
                        If ds.Tables.Contains("Clients") Then
                            ds.Tables("Clients").Merge(dtClient.Tables("Clients"))
                        Else
                            ds.Tables.Add(dtClient.Tables("Clients").Copy)
                        End If

                        ''---getting Prior Owners with a balance only
                        If mOutputType = LockboxOutputTypes.CustomOutput Then
                            Dim cFile As CustomFile = TryCast(cCustomFile, CustomFile)
                            If cFile.IncludePriorOwners = True Then
                                Dim dsClientPrior As New DataSet
                                sSQL = "EXEC [LoadLockboxVerificationDataByClient_PriorOwnersWithBalanceOnly] " & xNullFunctions.iNull(ClientID, 1) & "," & xNullFunctions.iNull(cba.Tag, 1)
                                If Not caliber.SelectFill(sSQL, "Clients", dsClientPrior, erMsg) Then
                                    Return False
                                End If
                                If ds.Tables.Contains("Clients") Then
                                    ' Prior-owner rows are merged into the same Clients table, so
                                    ' writers cannot tell them apart by table.
                                    ds.Tables("Clients").Merge(dsClientPrior.Tables("Clients"))
                                End If
                            End If
                        End If
                        '---end 
                        sSQL = "EXEC LoadClientValidationTransactionAccounts " & xNullFunctions.iNull(ClientID, 1)
                        ' Cleared again so table TA starts empty for this client.
                        dtClient.Tables.Clear()
                        If Not caliber.SelectFill(sSQL, "TA", dtClient, erMsg) Then
                            Return False
                        End If
                        ' Same copy-then-merge pattern as the Clients table, building one TA table
                        ' across all clients.
                        If dsAccount.Tables.Contains("TA") Then
                            dsAccount.Tables("TA").Merge(dtClient.Tables("TA"))
                        Else
                            dsAccount.Tables.Add(dtClient.Tables("TA").Copy)
                        End If
                    End If
                Next

                'got to get rid of clients that do not belong to bank via their posting code 
                If ds.Tables("Clients").Columns.Contains("BankID") And mBankID > 0 Then
                    Dim dra() As DataRow = ds.Tables("Clients").Select("BankID <> " & xNullFunctions.iNull(mBankID, 1))
                    For i As Integer = 0 To dra.Length - 1
                        dra(i).Delete()
                    Next
                    ' Commits the deletions so the rows leave the table. Without it they would
                    ' stay with Deleted state, and reading their fields would throw in the
                    ' writers.
                    ds.Tables("Clients").AcceptChanges()
                End If


                '--------------------------------------------------------------------------------------

                Select Case mOutputType
                    ' Several layouts also write a second file whose name is the primary path with
                    ' "STOP" inserted four characters from the end.
                    Case LockboxOutputTypes.FirstAssociationBank
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath

                        ' Inserts before a four-character extension. For example, "C:\out\val.txt"
                        ' becomes "C:\out\valSTOP.txt". A path shorter than four characters makes
                        ' Insert throw, and the run ends with False.
                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")

                        ' Returned to the caller through ByRef so it knows where the second file
                        ' went.
                        SecondaryOutputPath = secondaryOutputTest
                        If Not OutputLockboxFileFirstAssociationsBankStyle(outputPath, SecondaryOutputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.USBankCA
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath

                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")

                        SecondaryOutputPath = secondaryOutputTest
                        If Not OutputLockboxFileUSBankStyleCA(outputPath, SecondaryOutputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.USBankOH
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath

                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")

                        SecondaryOutputPath = secondaryOutputTest
                        If Not OutputLockboxFileUSBankStyleOH(outputPath, SecondaryOutputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.CABBank
                        '-----------------------------MULTIPLE OPTION LAYOUT START--------------------------------------------------
                        If Not OutputLockboxFileCabStyleMultipleOption(outputPath, ds, dsAccount, False, IncludePrior, IncludeCurrent, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, IncludeBothOwners, bIncludeNineDigit, bIncludeTenDigit, erMsg) Then
                            Return False
                        End If
                        '-----------------------------MULTIPLE OPTION LAYOUT END--------------------------------------------------

                    Case LockboxOutputTypes.SilverGateBank
                        If Not OutputLockboxFileSilverGate(outputPath, ds, dsAccount, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.CaliberDefault
                        ' CaliberDefault, FISERV, PacWestern, Smartstreet and StateBankAndTrust
                        ' also pass False in place of RemoveTacctExtension.
                        If Not OutputLockboxFileCaliberDefault(outputPath, ds, dsAccount, False, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.FISERV
                        ' FISERV takes the digit flags as nine then ten, while the Pacific Premier
                        ' and RevoPay writers take ten then nine.
                        If Not OutputLockboxFileFISERV(outputPath, ds, dsAccount, False, IncludePrior, IncludeCurrent, IncludeAccount2, bIncludeNineDigit, bIncludeTenDigit, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.PacWesternBank
                        If Not OutputLockboxFilePacWestBank(outputPath, ds, dsAccount, False, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.PacificPremierBank
                        If Not OutputLockboxPacificPremierBank(outputPath, ds, dsAccount, IncludePrior, IncludeCurrent, IncludeAccount2, bIncludeTenDigit, bIncludeNineDigit, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.PacificPremierKLIK
                        'Pacific Premier Bank Format And layout is the same as KLIK
                        'Published Date: 09/15/2023
                        If Not OutputLockboxPacificPremierBankKLIK(outputPath, ds, dsAccount, IncludePrior, IncludeCurrent, IncludeAccount2, bIncludeTenDigit, bIncludeNineDigit, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.PacificPremierAutomated
                        Dim FileName As String = ""
                        ' The file name is built from the bank's management company ID. For
                        ' example, "ABC" gives "ValidationABC.txt". An empty ID gives
                        ' "Validation.txt".
                        FileName = "Validation" & BankMgmtCoID.ToString & ".txt"
                        'Keeps the format while adding a custom file name
                        If Not OutputLockboxPacificPremierBankAutomated(FileName, outputPath, ds, dsAccount, IncludePrior, IncludeCurrent, IncludeAccount2, bIncludeTenDigit, bIncludeNineDigit, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, BankMgmtCoID, erMsg) Then
                            Return False
                        End If

                    Case LockboxOutputTypes.RevoPay
                        If Not OutputLockboxRevoPay(outputPath, ds, dsAccount, IncludePrior, IncludeCurrent, IncludeAccount2, bIncludeTenDigit, bIncludeNineDigit, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If

                    Case LockboxOutputTypes.ColoradoBusinessBank
                        If Not OutputLockboxFileColoradoBBStyle(outputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.AllianceBank
                        If Not OutputLockboxFileAllianceBankStyleText(outputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.AllianceBankXML
                        If Not OutputLockboxFileAllianceBankStyleXML(outputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.UnionBank
                        If Not OutputLockboxFileUnionBankStyle(outputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.AssociationCapitalBank
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath

                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")

                        SecondaryOutputPath = secondaryOutputTest
                        ' This writer takes the nine- and ten-digit flags after the connection
                        ' arguments, unlike the other writers.
                        If Not OutputLockboxFileAssociationBrameRoStyleRevised6182013(outputPath, SecondaryOutputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, bIncludeNineDigit, bIncludeTenDigit, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.PayLease
                        ' Stays True when the setting is missing or empty, so the writer with the
                        ' secondary resident ID is the default.
                        Dim UsePayleaseValidationOriginal As Boolean = True
                        Dim sSetting As String = ""
                        Dim sSettingError As String = ""
                        ' The return value is not checked. A failed lookup leaves sSetting empty,
                        ' which keeps the default writer.
                        caliber.GetSettingValue("UsePayleaseValidationOriginal", sSetting, sSettingError)
                        ' A non-empty setting value of "True" or "1" keeps the writer with the
                        ' secondary resident ID. Any other non-empty value switches to the
                        ' Style1 writer. A missing or empty value keeps the original writer.
                        If sSetting <> "" Then
                            UsePayleaseValidationOriginal = (String.Equals(sSetting.Trim(), "True", StringComparison.OrdinalIgnoreCase) OrElse sSetting.Trim() = "1")
                        End If
                        If UsePayleaseValidationOriginal Then
                            If Not OutputLockboxPayleaseStyleWithSecondaryResidentID(outputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                                Return False
                            End If
                        Else
                            If Not OutputLockboxPayleaseStyle1(outputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                                Return False
                            End If
                        End If

                    Case LockboxOutputTypes.USBankRevised2
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath

                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")

                        SecondaryOutputPath = secondaryOutputTest
                        If Not OutputLockboxFileUSBankRevised(outputPath, SecondaryOutputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.FloridaShoresBank
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath

                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")

                        SecondaryOutputPath = secondaryOutputTest
                        If Not OutputLockboxFileFloridaShoresBank(outputPath, SecondaryOutputPath, ds, dsAccount, RemoveTacctExtension, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.Smartstreet
                        Dim secondaryOutputTest As String
                        secondaryOutputTest = outputPath
                        secondaryOutputTest = outputPath.Insert(outputPath.Length - 4, "STOP")
                        SecondaryOutputPath = secondaryOutputTest
                        If Not OutputLockboxSmartStreet(outputPath, SecondaryOutputPath, ds, dsAccount, False, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.StateBankAndTrust
                        If Not OutputLockboxFileStateBankAndTrust(outputPath, ds, dsAccount, False, IncludePrior, IncludeCurrent, IncludeAccount2, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                    Case LockboxOutputTypes.CustomOutput
                        ' Stays -1 when no global user is set. Both the parent and any child file
                        ' outputs receive this value.
                        Dim userID As Integer = -1
                        If Not gUsr Is Nothing Then
                            userID = gUsr.RefID
                        End If
                        ' One property set shared by the parent and child file outputs below.
                        Dim cProperties As New CaliberDataProperties(caliber.ConnectionString, caliber.URL, caliber.ConnectionType)

                        Dim cFile As CustomFile = TryCast(cCustomFile, CustomFile)
                        'changes to each custom file
                        Dim cCusFileOutput As CustomFileOutput = Nothing
                        'We could do a different type of output, i.e. we could do 1 result sets for checking all these things. 
                        cCusFileOutput = New CustomFileOutput(cFile, CInt(xNullFunctions.iNull(mBankID, 1)), cProperties, userID)

                        ' The parent file is written first. A failure here means the child file is
                        ' never attempted.
                        If Not cCusFileOutput.OutputFile(outputPath, ds, dsAccount, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                            Return False
                        End If
                        If cFile IsNot Nothing Then
                            ' A positive ChildFileID makes the same data be written again in the
                            ' child file's own layout.
                            If cFile.ChildFileID > 0 Then
                                Dim cChildFile As CustomFile = New CustomFile(cFile.ChildFileID, userID, cProperties)
                                If cChildFile IsNot Nothing Then
                                    Dim secondaryPath As String = outputPath
                                    Dim fnf As New FileNameFormatter(cFile.FileName)
                                    Dim fnfChild As New FileNameFormatter(cChildFile.FileName)
                                    ' The child path is the parent path with the parent's
                                    ' formatted file name swapped for the child's. If the parent
                                    ' name does not occur in outputPath, Replace leaves the path
                                    ' unchanged.
                                    secondaryPath = secondaryPath.Replace(fnf.FormattedOutput, fnfChild.FormattedOutput)
                                    SecondaryOutputPath = secondaryPath
                                    Dim cChildCusFileOutput As CustomFileOutput = New CustomFileOutput(cChildFile, cProperties, userID)
                                    ' The child reads the same ds and dsAccount the parent used,
                                    ' so both files come from one data load.
                                    If Not cChildCusFileOutput.OutputFile(SecondaryOutputPath, ds, dsAccount, caliber.ConnectionString, caliber.URL, caliber.ConnectionType, erMsg) Then
                                        Return False
                                    End If
                                End If
                            End If
                        End If


                    Case Else
                        ' Any output type without a case ends here with a message and False.
                        erMsg = "There is not a valid validation output type configured."
                        Return False
                End Select
                '---------------------------------------------------------------------------------------
            Catch ex As Exception
                ' The message and stack trace are appended to whatever erMsg already held, and the
                ' run returns False instead of rethrowing.
                erMsg &= ex.Message & vbCrLf & ex.StackTrace
                Return False
            Finally

            End Try
            ' Reached only after the selected writer reported success.
            Return True
        Catch ex As Exception
            ' Logged and rethrown so the timer records the fault while the caller still sees the
            ' exception.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Finally also runs on the early Return False paths, so every call's duration is
            ' logged.
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

End Class
