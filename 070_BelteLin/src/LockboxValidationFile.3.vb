' Writes a comma-separated lockbox validation file. It first fetches the bank's management company
' ID, then walks every row of the Clients table and writes lines for the client's transaction
' accounts and, when requested, its prior account number. Each account is written once per
' distinct name pair on the client, primary and then secondary. All lines share one running list
' of account numbers already written, so repeats get increasing star suffixes across the whole
' file. Lockbox IDs come from the client row unless a group-level PCGT row overrides them for a
' transaction account. Failures come back through erMsg with a False result, while timing and
' faults go to MethodTimeLogger.
Imports System.IO
Imports System.Reflection
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports EventFactory.PayLeaseIntegration
Imports LoggingService

Partial Public Class LockboxValidationFile

#Region " Members "

#End Region

#Region " OutputLockboxFile FISERV"

    ''' <summary>
    ''' Returns True once the whole file is written. Returns False with erMsg set if the management
    ''' company lookup fails or an exception is raised while building the file. The 9/10-digit flags
    ''' passed in are overwritten inside, so only bIncludeCurrent and bIncludePrior decide which
    ''' record groups appear.
    ''' </summary>
    Private Function OutputLockboxFileFISERV(ByVal outputPath As String,
                                        ByRef dsValidations As DataSet,
                                        ByRef dsTransAccounts As DataSet,
                                        ByVal bRemoveTAcctExtension As Boolean,
                                        ByVal bIncludePrior As Boolean,
                                        ByVal bIncludeCurrent As Boolean,
                                        ByVal bIncludeAccount2 As Boolean,
                                        ByVal bInclude9Digit As Boolean,
                                        ByVal bInclude10Digit As Boolean,
                                        ByVal cnString As String,
                                        ByVal wsURL As String,
                                        ByVal cnType As ConnectionTypes,
                                        ByRef erMsg As String) As Boolean
        ' Logs entry with every argument, under the same label that the outer Finally uses for the
        ' timing entry.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File",
                               New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, bInclude9Digit, bInclude10Digit, cnString, wsURL, cnType, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            Dim sw As FileStream = Nothing
            Dim writer As StreamWriter = Nothing
            Try
                ' This connection is used only for the single management company lookup below.
                Dim cnData As New Data(cnString, wsURL, cnType)

                Dim sSql As String = ""
                Dim sMgmtID As String = ""

                ' FileMode.Create truncates any existing file, so a failed lookup on the next
                ' lines still leaves an empty file at outputPath.
                sw = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                writer = New StreamWriter(sw)

                ' The management company ID becomes the first field of every line written.
                sSql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & iNull(mBankID, 1)
                ' erMsg is passed through to the lookup, and a False result ends the method before
                ' any line is written.
                If Not cnData.SelectScalarString(sSql, sMgmtID, erMsg) Then Return False
                ' With these values, the loop guarded by bInclude9Digit writes nothing and exits
                ' on its first pass. The transaction-account block then depends only on
                ' bIncludeCurrent.
                bInclude9Digit = False
                bInclude10Digit = True

                Dim dvWorkRow() As DataRow
                Dim lrRow As DataRow
                Dim sLockBoxID As String
                Dim sSystemTAcctID As String
                Dim sAddress1 As String
                Dim sAddress2 As String
                Dim sAddress3 As String
                Dim sFirst1 As String
                Dim sFirst2 As String
                Dim sLast2 As String
                Dim taRow As DataRow
                Dim taRows() As DataRow
                Dim clientRow As DataRow
                Dim nClientID As Integer
                Dim sLine As String
                Dim bGoOn As Boolean
                Dim arrClients As New ArrayList
                Dim int As Integer = 0
                ' arrAccts holds each base account number already written, and arrAcctsSuffix
                ' holds each full account*n key. Both live for the whole file, so duplicates are
                ' detected across clients, name passes and record groups.
                Dim arrAccts As New ArrayList
                Dim arrAcctsSuffix As New ArrayList

                ' For each client the name fields are reset. Lines are then written in a fixed
                ' order: transaction accounts first, then the prior account number.
                For Each clientRow In dsValidations.Tables("Clients").Rows
                    nClientID = iNull(clientRow("ClientID"))

                    sLockBoxID = ""
                    sSystemTAcctID = ""
                    sLine = ""
                    sFirst1 = ""
                    sAddress1 = ""
                    sFirst2 = ""
                    sLast2 = ""

                    ' An entity name takes precedence and leaves both first names and the second
                    ' last name empty, so an entity client gives one line per account. For a
                    ' person, the primary last name falls back to DisplayName when blank.
                    If sNull(clientRow("Entity")) <> "" Then
                        sAddress1 = sNull(clientRow("Entity"))
                    Else
                        sFirst1 = sNull(clientRow("FirstName1"))
                        If sNull(clientRow("LastName1")) = "" Then
                            sAddress1 = sNull(clientRow("DisplayName"))
                        Else
                            sAddress1 = sNull(clientRow("LastName1"))
                        End If
                        sFirst2 = sNull(clientRow("FirstName2"))
                        sLast2 = sNull(clientRow("LastName2"))
                    End If

                    ' sAddress2 and sAddress3 carry the first and last name of the current pass,
                    ' and each name loop starts from the primary pair.
                    sAddress2 = sFirst1
                    sAddress3 = sAddress1
                    bGoOn = True
                    'Check if previous address is same as current.
                    While bGoOn
                        ' Builds the same line layout as the transaction-account block below,
                        ' using the client's own AccountNumber and LockBoxID.
                        If bIncludeCurrent And bInclude9Digit Then

                            sLine = ""
                            sSystemTAcctID = sNull(clientRow("AccountNumber"))
                            sLockBoxID = sNull(clientRow("LockBoxID"))

                            If sLockBoxID = "" Then
                                If Not arrClients.Contains(iNull(clientRow("ClientID"))) Then
                                    arrClients.Add(iNull(clientRow("ClientID")))
                                End If
                            End If

                            If arrAccts.Contains(sSystemTAcctID) Then
                                int = 0
                                While arrAcctsSuffix.Contains(sSystemTAcctID & "*" & int.ToString)
                                    int = int + 1
                                End While
                                arrAcctsSuffix.Add(sSystemTAcctID & "*" & int.ToString)
                            Else
                                int = 0
                                arrAccts.Add(sSystemTAcctID)
                                arrAcctsSuffix.Add(sSystemTAcctID & "*" & int.ToString)
                            End If

                            sLine = ReplaceSpecChars(sMgmtID) & ","

                            sLine = sLine & ReplaceSpecChars(sLockBoxID) & ","

                            sLine = sLine & sSystemTAcctID & "*" & ReplaceSpecChars(int).ToString & ","
                            ''Actually for FISERV is says name on account 2 is the prior account number. this is NOT ever used
                            sLine = sLine & Truncate(ReplaceSpecChars(sAddress2), 20) & "," 'Name on account 2 For 9 digit

                            sLine = sLine & "" & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sAddress3), 20) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingAddress"))), 30) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingAddress2"))), 30) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingCity"))), 20) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingState"))), 5) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingZip"))), 10) & ","
                            sLine = sLine & "" & ","
                            sLine = sLine & "" & ","
                            sLine = sLine & "" & ","

                            If bNull(clientRow("Hold")) Then
                                sLine = sLine & "S,"
                            Else
                                sLine = sLine & ","
                            End If
                            sLine = sLine & ","

                            sLine = sLine & ""


                            writer.WriteLine(ClearStringOfSpecialChars(sLine))

                            If sAddress2 <> sFirst2 Or sAddress3 <> sLast2 Then
                                sAddress2 = sFirst2
                                sAddress3 = sLast2
                            Else
                                bGoOn = False
                            End If
                            If sAddress2 = "" And sAddress3 = "" Then bGoOn = False
                        Else
                            bGoOn = False
                        End If
                    End While

                    ' Each TA row belonging to this client gives its own account number; a client
                    ' with no TA rows writes nothing here.
                    If bIncludeCurrent And bInclude10Digit Then
                        'TRANSACTION ACCOUNTS
                        taRows = dsTransAccounts.Tables("TA").Select("ClientID = " & iNull(clientRow("ClientID"), 1))
                        For Each taRow In taRows
                            ' When AccountNumbersRun is set, SystemTAcctID is appended directly,
                            ' so AccountNumber 1001 and SystemTAcctID 57 give 100157.
                            If bNull(clientRow("AccountNumbersRun")) Then
                                'THIS IS THE FISERV WAY AND WE DO NOT RUN UNIQUE ACCOUNT NUMBERS
                                sSystemTAcctID = sNull(clientRow("AccountNumber"), 0) & sNull(taRow("SystemTAcctID"), 0)

                            Else
                                ' Otherwise a dash and the TAcctID from Ensure2Digits are
                                ' appended, unless bRemoveTAcctExtension drops them. In that case
                                ' every TA row of a client yields the same base number, for
                                ' example 1001, and only the star suffix tells the lines apart.
                                sSystemTAcctID = sNull(clientRow("AccountNumber"), 0) & IIf(bRemoveTAcctExtension, "", "-" & AlmeVo.xNullFunctions.Ensure2Digits(iNull(taRow("TAcctID"))))

                            End If
                            ' Starts from the client's lockbox ID, which the PCGT lookup below may
                            ' replace.
                            sLockBoxID = sNull(clientRow("LockBoxID"))


                            ''check here if the current RowTA and LBID has a lockboxID from postcardGroupTA
                            dvWorkRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1" & " AND ClientID = " & iNull(clientRow("ClientID"), 0) & " AND GroupID = " & iNull(clientRow("GroupID")) & " AND TAcctID = " & iNull(taRow("TAcctID")))

                            ' A PCGT row with SetAtGroup = 1 for this client, group and
                            ' transaction account supplies the lockbox code. If several rows
                            ' match, the last one selected wins, and if none match the client's
                            ' LockBoxID stays.
                            For Each lrRow In dvWorkRow
                                'get lockboxID for the group TA
                                sLockBoxID = sNull(lrRow("LockboxCode"), 0)
                            Next

                            ' The name passes restart from the primary pair for every transaction
                            ' account, because the previous account's loop left them on the
                            ' secondary pair.
                            sAddress2 = sFirst1
                            sAddress3 = sAddress1
                            bGoOn = True
                            'Check if previous address is same as current.
                            While bGoOn

                                ' The first occurrence of an account gets suffix 0, and a repeat
                                ' scans upward for the lowest unused suffix. For example, 1001
                                ' written three times, say for two name passes and a prior number,
                                ' gives 1001*0, 1001*1 and 1001*2.
                                If arrAccts.Contains(sSystemTAcctID) Then
                                    int = 0
                                    While arrAcctsSuffix.Contains(sSystemTAcctID & "*" & int.ToString)
                                        int = int + 1
                                    End While
                                    arrAcctsSuffix.Add(sSystemTAcctID & "*" & int.ToString)
                                Else
                                    int = 0
                                    arrAccts.Add(sSystemTAcctID)
                                    arrAcctsSuffix.Add(sSystemTAcctID & "*" & int.ToString)
                                End If

                                ' Fields in order: management ID, lockbox ID, account*suffix,
                                ' first name, blank, last name, mailing address, address 2, city,
                                ' state, zip, three blanks, hold marker, then two trailing blanks.
                                ' Truncate gets widths 20, 20, 30, 30, 20, 5 and 10 for the name
                                ' and address fields.
                                sLine = ReplaceSpecChars(sMgmtID) & ","
                                sLine = sLine & ReplaceSpecChars(sLockBoxID) & ","
                                sLine = sLine & sSystemTAcctID & "*" & ReplaceSpecChars(int).ToString & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sAddress2), 20) & ","
                                sLine = sLine & "" & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sAddress3), 20) & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingAddress"))), 30) & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingAddress2"))), 30) & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingCity"))), 20) & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingState"))), 5) & ","
                                sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingZip"))), 10) & ","
                                sLine = sLine & "" & ","
                                sLine = sLine & "" & ","
                                sLine = sLine & "" & ","

                                ' A held client gets S in the hold field; otherwise that field is
                                ' left empty, so the field count stays the same.
                                If bNull(clientRow("Hold")) Then
                                    sLine = sLine & "S,"
                                Else
                                    sLine = sLine & ","
                                End If
                                sLine = sLine & ","

                                sLine = sLine & ""


                                ' ClearStringOfSpecialChars runs over the finished line, after
                                ' ReplaceSpecChars was applied to the individual values.
                                writer.WriteLine(ClearStringOfSpecialChars(sLine))

                                ' A second pass runs only when the secondary pair differs from the
                                ' one just written. For example, Ann Lee and Bob Lee give two
                                ' lines, Ann/Lee then Bob/Lee; after that the pair matches and the
                                ' loop stops. Identical primary and secondary names give one line.
                                If sAddress2 <> sFirst2 Or sAddress3 <> sLast2 Then
                                    sAddress2 = sFirst2
                                    sAddress3 = sLast2
                                Else
                                    bGoOn = False
                                End If
                                ' An entity, or a client with no secondary names, switches to an
                                ' empty pair, and this check ends the loop instead of writing a
                                ' line with no name.
                                If sAddress2 = "" And sAddress3 = "" Then
                                    bGoOn = False
                                End If
                            End While
                        Next
                    End If

                    'PrIOR ACC NUMBER
                    If sNull(clientRow("PriorAccountNumber")) <> "" And bIncludePrior Then
                        ' Prior-account lines always use the client's own LockBoxID, with no PCGT
                        ' override.
                        sLockBoxID = sNull(clientRow("LockBoxID"))
                        ' The prior number shares the same suffix lists, so a prior number equal
                        ' to an account already written gets a nonzero suffix.
                        sSystemTAcctID = sNull(clientRow("PriorAccountNumber"))
                        sAddress2 = sFirst1
                        sAddress3 = sAddress1
                        bGoOn = True
                        'Check if previous address is same as current.
                        While bGoOn

                            If arrAccts.Contains(sSystemTAcctID) Then
                                int = 0
                                While arrAcctsSuffix.Contains(sSystemTAcctID & "*" & int.ToString)
                                    int = int + 1
                                End While
                                arrAcctsSuffix.Add(sSystemTAcctID & "*" & int.ToString)
                            Else
                                int = 0
                                arrAccts.Add(sSystemTAcctID)
                                arrAcctsSuffix.Add(sSystemTAcctID & "*" & int.ToString)
                            End If

                            sLine = ReplaceSpecChars(sMgmtID) & ","
                            sLine = sLine & ReplaceSpecChars(sLockBoxID) & ","
                            sLine = sLine & sSystemTAcctID & "*" & ReplaceSpecChars(int).ToString & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sAddress2), 20) & ","
                            sLine = sLine & "" & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sAddress3), 20) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingAddress"))), 30) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingAddress2"))), 30) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingCity"))), 20) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingState"))), 5) & ","
                            sLine = sLine & Truncate(ReplaceSpecChars(sNull(clientRow("MailingZip"))), 10) & ","
                            sLine = sLine & "" & ","
                            sLine = sLine & "" & ","
                            sLine = sLine & "" & ","

                            If bNull(clientRow("Hold")) Then
                                sLine = sLine & "S,"
                            Else
                                sLine = sLine & ","
                            End If
                            sLine = sLine & ","

                            sLine = sLine & ""


                            writer.WriteLine(ClearStringOfSpecialChars(sLine))

                            ' Same name-pass rule as the transaction-account loop: a secondary
                            ' pair that differs gets one more line, and an empty one ends the
                            ' loop.
                            If sAddress2 <> sFirst2 Or sAddress3 <> sLast2 Then
                                sAddress2 = sFirst2
                                sAddress3 = sLast2
                            Else
                                bGoOn = False
                            End If
                            If sAddress2 = "" And sAddress3 = "" Then bGoOn = False
                        End While
                    End If


                    'ALT 1 AND 2  NOT FOR FISERV


                Next 'For Each clientRow In dsValidations.Tables("Clients").Rows


                ' Flushing the writer pushes its buffered text into the FileStream before both are
                ' closed.
                writer.Flush()
                sw.Flush()

                writer.Close()
                sw.Close()

                writer.Dispose()
                sw.Dispose()

            Catch ex As Exception
                ' Exceptions while writing become a False result with the message in erMsg, so the
                ' outer Catch does not see them.
                erMsg = ex.Message
                Return False
            Finally
                ' Disposing here also covers the early Return False after the lookup and any
                ' exception thrown partway through the file.
                If writer IsNot Nothing Then writer.Dispose()
                If sw IsNot Nothing Then sw.Dispose()
            End Try

            ' Reached only when the inner block neither returned False nor threw.
            Return True
        Catch logEx As Exception
            ' Reached only by exceptions that escape the inner block, such as from its Finally;
            ' they are logged as faults and rethrown to the caller.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), logEx)
            Throw
        Finally
            ' Elapsed time is logged on every exit: success, a False return or a rethrow.
            methodTimer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

    End Function

#End Region

End Class
