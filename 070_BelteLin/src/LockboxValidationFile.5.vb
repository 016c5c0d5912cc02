' Writes a comma-separated lockbox validation file for one bank. The file starts with a header
' line holding the bank's management company ID and today's date, followed by lines built from
' each row of the Clients table. For each client, the current account, its transaction-account
' variants from the TA table, a second account number and a prior account number can each produce
' lines, depending on the Boolean flags. Lockbox codes for transaction-account lines can be
' replaced by matching rows of the PCGT table. A second holder's name causes the client's whole
' set of lines to be written again under that name, and every line uses the same fifteen-field
' layout.
Imports System.IO
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.GZip
Imports Newtonsoft.Json
Imports BelteLin.GotoWebService.org.w3.www

Partial Public Class LockboxValidationFile

#Region "Caliber Methods"

    ''' <summary>
    ''' Builds the file at outputPath and returns True once every client row has been written. It
    ''' returns False with erMsg set when the management-company query fails or any exception is
    ''' raised while writing. dsValidations must contain Clients and PCGT tables and dsTransAccounts
    ''' a TA table. Both data sets are only read here, even though they are passed ByRef.
    ''' bRemoveTAcctExtension turns off the extra transaction-account lines entirely rather than
    ''' only their suffix.
    ''' </summary>
    Private Function OutputLockboxFileCaliberDefault(
            ByVal outputPath As String, _
            ByRef dsValidations As DataSet, _
            ByRef dsTransAccounts As DataSet, _
            ByVal bRemoveTAcctExtension As Boolean, _
            ByVal bIncludePrior As Boolean, _
            ByVal bIncludeCurrent As Boolean, _
            ByVal bIncludeAccount2 As Boolean, _
            ByVal cnString As String, _
            ByVal wsURL As String, _
            ByVal cnType As AlmeVo.Enums.ConnectionTypes, _
            ByRef erMsg As String) As Boolean

        ' Entry is logged under the label "AR.Create Validation File" with every argument value.
        ' The Log call in the outer Finally uses the same label, so both entries can be matched
        ' up.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURL, cnType, erMsg}, False)
        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fsStream As FileStream = Nothing
            Dim swStream As StreamWriter = Nothing
            Try

                ' This connection is used only for the single scalar query below. All client data
                ' comes from the data sets passed in.
                Dim caliberDB As New CaliberData.Data(cnString, wsURL, cnType)

                ' FileMode.Create replaces any existing file at outputPath, so a failed run leaves
                ' a truncated or partial file rather than the previous one.
                fsStream = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                swStream = New StreamWriter(fsStream)

                Dim sLockBoxID As String = ""
                Dim sAccountNumber As String = ""
                Dim decAmount As Decimal
                Dim sTransactionAmount As String = ""
                Dim sWriteString As String = ""
                Dim sEntity As String = ""
                Dim sHold As String = ""

                Dim sFirstName1 As String = ""
                Dim sFirstName2 As String = ""
                Dim sLastName2 As String = ""

                Dim sResults As String = ""
                Dim sSQL As String = ""


                ' Looks up the management company of the bank in mBankID; its value becomes the
                ' first field of the header line.
                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)

                ' The early Return still passes through the inner Finally, which disposes the
                ' streams. The file has already been created by this point and is left empty.
                If Not caliberDB.SelectScalarString(sSQL, sResults, erMsg) Then Return False

                Dim aClients As New ArrayList


                ' The header has two quoted fields. The date uses the short date format of the
                ' current culture, so the text depends on the machine's regional settings.
                swStream.WriteLine(xNullFunctions.dblQNull(sResults) & "," & xNullFunctions.dblQNull(Date.Today.ToShortDateString))

                ' Every client row is handled independently. The values below are reset at the
                ' start so nothing carries over from the previous row.
                For Each drRow As DataRow In dsValidations.Tables("Clients").Rows
                    sLockBoxID = ""
                    sAccountNumber = ""
                    decAmount = 0.0
                    sTransactionAmount = ""
                    sWriteString = ""
                    sHold = ""
                    sFirstName1 = ""
                    sEntity = ""
                    sFirstName2 = ""
                    sLastName2 = ""


                    'SEND BLANK FIRSTNAME AND LASTNAME
                    If xNullFunctions.sNull(drRow("Entity")) <> "" Then
                        ' When Entity is set, the first-name field stays empty and there are no
                        ' second names, so the name loop below makes a single pass.
                        sEntity = xNullFunctions.sNull(drRow("Entity"))
                    Else

                        ' For a person, the first holder's first name is used. The last name falls
                        ' back to DisplayName when LastName1 is blank.
                        sFirstName1 = xNullFunctions.sNull(drRow("FirstName1"))

                        If xNullFunctions.sNull(drRow("LastName1")) = "" Then
                            sEntity = xNullFunctions.sNull(drRow("DisplayName"))
                        Else
                            sEntity = xNullFunctions.sNull(drRow("LastName1"))
                        End If

                        ' The second holder's names decide whether the name loop makes a second
                        ' pass.
                        sFirstName2 = xNullFunctions.sNull(drRow("FirstName2"))
                        sLastName2 = xNullFunctions.sNull(drRow("LastName2"))
                    End If

                    ' prevname and preventity are the names written on every line of the current
                    ' pass. They are switched to the second holder's names between passes.
                    Dim prevname As String = sFirstName1
                    Dim preventity As String = sEntity
                    Dim bLoop As Boolean = True
                    While (bLoop)

                        ' The transaction-account lines are nested inside this block, so turning
                        ' off bIncludeCurrent also removes them. The AccountNumber2 and
                        ' prior-account lines do not depend on this flag.
                        If (bIncludeCurrent) Then
                            sWriteString = ""
                            sAccountNumber = xNullFunctions.sNull(drRow("AccountNumber"))
                            sLockBoxID = xNullFunctions.sNull(drRow("LockBoxID"))

                            If (sLockBoxID = "0HPC") Then
                            Else
                                ' A client with no lockbox ID is recorded once in aClients, and
                                ' its line is still written with an empty lockbox field.
                                If sLockBoxID = "" Then

                                    If (Not aClients.Contains(xNullFunctions.iNull(drRow("ClientID")))) Then

                                        aClients.Add(xNullFunctions.iNull(drRow("ClientID")))
                                    End If

                                End If
                            End If

                            ' The lockbox ID goes through PadLeft to width 4 and the account
                            ' number to width 16. The following Truncate calls then limit the text
                            ' placed in each field.
                            sLockBoxID = PadLeft(sLockBoxID, 4)
                            sAccountNumber = PadLeft(sAccountNumber, 16)

                            decAmount = xNullFunctions.decNull(drRow("Balance"), 0, True)

                            ' Non-positive balances are written as "0". For example, -15.50 gives
                            ' "0" and 120.75 gives "120.75". Decimal.ToString follows the current
                            ' culture, so the decimal separator can vary.
                            If decAmount <= 0 Then
                                sTransactionAmount = "0"
                            Else
                                sTransactionAmount = decAmount.ToString
                            End If

                            ' The field order is lockbox, account, last name or entity, first
                            ' name, display name, amount, address, city, state, zip, mailing
                            ' address, mailing city, mailing state and mailing zip, followed by
                            ' the hold field. The numbers passed to Truncate give the limit for
                            ' each field.
                            sWriteString = dblQNull(Truncate(sLockBoxID, 4)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(sAccountNumber, 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(preventity, 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(prevname, 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("DisplayName")), 98)) & ","
                            sWriteString = sWriteString & dblQNull(sTransactionAmount) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(GetAddress1(drRow), 98)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("City")), 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("State")), 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("ZipCode")), 13)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(GetMailingAddress1(drRow), 98)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingCity")), 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingState")), 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingZip")), 23)) & ","

                            sHold = ""
                            If xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                sHold = "Y"
                            Else
                                sHold = "N"
                            End If


                            ' Only "HOLD" or an empty field reaches the line, decided by the
                            ' client's Hold value.
                            If Not xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                sHold = ""
                            Else
                                sHold = "HOLD"
                            End If

                            sWriteString = sWriteString & dblQNull(sHold)

                            ' The whole assembled line, quotes and commas included, passes through
                            ' ClearStringOfSpecialChars before it is written.
                            swStream.WriteLine(ClearStringOfSpecialChars(sWriteString))

                            If Not bRemoveTAcctExtension Then

                                ' One extra line is written for each transaction account of this
                                ' client in the TA table. The filter uses the client's ClientID.
                                Dim rows = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drRow("ClientID"), 1, True))

                                For Each row In rows


                                    ' When AccountNumbersRun is set, SystemTAcctID is appended
                                    ' directly to the account number. Otherwise the suffix is a
                                    ' hyphen plus the TAcctID passed through Ensure2Digits. Inside
                                    ' this block bRemoveTAcctExtension is False, so the IIf always
                                    ' chooses the hyphen form.
                                    If xNullFunctions.bNull(drRow("AccountNumbersRun")) Then
                                        sAccountNumber = xNullFunctions.sNull(drRow("AccountNumber")) & xNullFunctions.sNull(row("SystemTAcctID"))
                                    Else
                                        sAccountNumber = xNullFunctions.sNull(drRow("AccountNumber")) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits((xNullFunctions.iNull(row("TAcctID")))))
                                    End If


                                    ' The client's lockbox ID is the default. A PCGT row with
                                    ' SetAtGroup = 1 that matches this client, group and
                                    ' transaction account replaces it, and when several rows
                                    ' match, the last one read wins.
                                    sLockBoxID = xNullFunctions.sNull(drRow("LockBoxID"))
                                    Dim rowstacct = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drRow("ClientID")) & " AND GroupID = " & xNullFunctions.iNull(drRow("GroupID")) & " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID")))

                                    For Each TaccountRow In rowstacct
                                        sLockBoxID = xNullFunctions.sNull(TaccountRow("LockboxCode"))

                                    Next
                                    sLockBoxID = PadLeft(sLockBoxID, 4)
                                    sAccountNumber = PadLeft(sAccountNumber, 16)

                                    ' Each transaction-account line carries the client's full
                                    ' balance, the same amount as the current-account line.
                                    decAmount = xNullFunctions.decNull(drRow("Balance"), 0, True)
                                    If decAmount <= 0 Then
                                        sTransactionAmount = "0"
                                    Else
                                        sTransactionAmount = decAmount.ToString
                                    End If

                                    sWriteString = dblQNull(Truncate(sLockBoxID, 4)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(sAccountNumber, 18)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(preventity, 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(prevname, 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("DisplayName")), 98)) & ","
                                    sWriteString = sWriteString & dblQNull(sTransactionAmount) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(GetAddress1(drRow), 98)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("City")), 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("State")), 18)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("ZipCode")), 13)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(GetMailingAddress1(drRow), 98)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingCity")), 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingState")), 18)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingZip")), 23)) & ","


                                    sHold = ""
                                    If xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                        sHold = "Y"
                                    Else
                                        sHold = "N"
                                    End If


                                    If Not xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                        sHold = ""
                                    Else
                                        sHold = "HOLD"
                                    End If
                                    sWriteString = sWriteString & dblQNull(sHold)

                                    swStream.WriteLine(ClearStringOfSpecialChars(sWriteString))

                                Next


                            End If

                        End If

                        ' A second account number gives its own line only when the value is
                        ' non-empty and bIncludeAccount2 is set. The And evaluates both operands,
                        ' so the AccountNumber2 column must exist even when the flag is off.
                        If xNullFunctions.sNull(drRow("AccountNumber2")) <> "" And bIncludeAccount2 Then


                            ' This line always uses the client's own lockbox ID; the PCGT override
                            ' applies only to its transaction-account lines below.
                            sLockBoxID = xNullFunctions.sNull(drRow("LockBoxID"))
                            sAccountNumber = xNullFunctions.sNull(drRow("AccountNumber2"))

                            sLockBoxID = PadLeft(sLockBoxID, 4)
                            sAccountNumber = PadLeft(sAccountNumber, 16)

                            decAmount = xNullFunctions.decNull(drRow("Balance"), 0, True)
                            sTransactionAmount = ""
                            If decAmount <= 0 Then
                                sTransactionAmount = "0"
                            Else
                                sTransactionAmount = decAmount.ToString
                            End If



                            sWriteString = ""
                            sWriteString = dblQNull(Truncate(sLockBoxID, 4)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(sAccountNumber, 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(preventity, 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(prevname, 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("DisplayName")), 98)) & ","
                            sWriteString = sWriteString & dblQNull(sTransactionAmount) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(GetAddress1(drRow), 98)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("City")), 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("State")), 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("ZipCode")), 13)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(GetMailingAddress1(drRow), 98)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingCity")), 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingState")), 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingZip")), 23)) & ","

                            ' The hold field is set directly here to "HOLD" or empty, giving the
                            ' same result as on the current-account lines.
                            sHold = ""
                            If xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If
                            sWriteString = sWriteString & dblQNull(sHold)
                            swStream.WriteLine(ClearStringOfSpecialChars(sWriteString))

                            If Not bRemoveTAcctExtension Then

                                ' The same TA rows are repeated for AccountNumber2. Here the
                                ' suffix is always a hyphen plus the TAcctID through
                                ' Ensure2Digits, without the AccountNumbersRun check.
                                Dim rows = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drRow("ClientID"), 1, True))


                                For Each row In rows


                                    sAccountNumber = xNullFunctions.sNull(drRow("AccountNumber2")) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits((xNullFunctions.iNull(row("TAcctID")))))

                                    sLockBoxID = xNullFunctions.sNull(drRow("LockBoxID"))
                                    ' The lockbox override follows the same PCGT lookup as for the
                                    ' current account, with the last matching row winning.
                                    Dim rowstacct = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drRow("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(drRow("GroupID")) & " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID")))

                                    For Each TaccountRow In rowstacct
                                        sLockBoxID = xNullFunctions.sNull(TaccountRow("LockboxCode"))

                                    Next
                                    sLockBoxID = PadLeft(sLockBoxID, 4)
                                    sAccountNumber = PadLeft(sAccountNumber, 16)

                                    decAmount = xNullFunctions.decNull(drRow("Balance"), 0, True)
                                    If decAmount <= 0 Then
                                        sTransactionAmount = "0"
                                    Else
                                        sTransactionAmount = decAmount.ToString
                                    End If

                                    sWriteString = dblQNull(Truncate(sLockBoxID, 4)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(sAccountNumber, 18)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(preventity, 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(prevname, 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("DisplayName")), 98)) & ","
                                    sWriteString = sWriteString & dblQNull(sTransactionAmount) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(GetAddress1(drRow), 98)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("City")), 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("State")), 18)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("ZipCode")), 13)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(GetMailingAddress1(drRow), 98)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingCity")), 48)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingState")), 18)) & ","
                                    sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingZip")), 23)) & ","

                                    sHold = ""
                                    If xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                        sHold = "Y"
                                    Else
                                        sHold = "N"
                                    End If


                                    If Not xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                        sHold = ""
                                    Else
                                        sHold = "HOLD"
                                    End If

                                    sWriteString = sWriteString & dblQNull(sHold)
                                    swStream.WriteLine(ClearStringOfSpecialChars(sWriteString))

                                Next


                            End If

                        End If


                        ' A prior account number yields exactly one line, with no
                        ' transaction-account variants and no PCGT lockbox override.
                        If xNullFunctions.sNull(drRow("PriorAccountNumber")) <> "" And bIncludePrior Then
                            sLockBoxID = xNullFunctions.sNull(drRow("LockBoxID"))
                            sAccountNumber = xNullFunctions.sNull(drRow("PriorAccountNumber"))
                            sLockBoxID = PadLeft(sLockBoxID, 4)
                            sAccountNumber = PadLeft(sAccountNumber, 16)

                            decAmount = xNullFunctions.decNull(drRow("Balance"), 0, True)
                            sTransactionAmount = ""
                            If decAmount <= 0 Then
                                sTransactionAmount = "0"
                            Else
                                sTransactionAmount = decAmount.ToString
                            End If

                            sWriteString = ""
                            sWriteString = dblQNull(Truncate(sLockBoxID, 4)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(sAccountNumber, 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(preventity, 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(prevname, 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("DisplayName")), 98)) & ","
                            sWriteString = sWriteString & dblQNull(sTransactionAmount) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(GetAddress1(drRow), 98)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("City")), 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("State")), 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("ZipCode")), 13)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(GetMailingAddress1(drRow), 98)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingCity")), 48)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingState")), 18)) & ","
                            sWriteString = sWriteString & dblQNull(Truncate(xNullFunctions.sNull(drRow("MailingZip")), 23)) & ","
                            sHold = ""


                            If xNullFunctions.bNull(drRow("Hold"), False, True) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If
                            sWriteString = sWriteString & dblQNull(sHold)

                            swStream.WriteLine(ClearStringOfSpecialChars(sWriteString))
                        End If

                        ' This decides whether another pass runs for the second holder. For
                        ' example, with first names Bob Lee and second names Ann Lee, the second
                        ' pass writes the same accounts under Ann Lee. After that pass the names
                        ' match, so the loop stops. When the second names equal the first, only
                        ' one pass is made.
                        If prevname <> sFirstName2 Or preventity <> sLastName2 Then
                            prevname = sFirstName2
                            preventity = sLastName2

                        Else
                            bLoop = False
                        End If
                        ' With no second holder, both names become empty after the first pass and
                        ' the loop ends. When only one second name is set, such as FirstName2
                        ' empty and LastName2 "Smith", a second pass runs with a blank first-name
                        ' field.
                        If prevname = "" And preventity = "" Then bLoop = False
                    End While
                Next
                ' The writer is flushed before the file stream so buffered text reaches the file
                ' before closing. The inner Finally disposes both again, and this has no further
                ' effect on closed streams.
                swStream.Flush()
                fsStream.Flush()
                swStream.Close()
                fsStream.Close()

                swStream.Dispose()
                fsStream.Dispose()

            Catch ex As Exception
                ' Any failure while querying or writing is turned into a False result with the
                ' exception message in erMsg. The outer Catch therefore logs a fault only for
                ' exceptions that escape this handler, such as one raised in the inner Finally.
                erMsg = ex.Message
                Return False

            Finally
                If swStream IsNot Nothing Then swStream.Dispose()
                If fsStream IsNot Nothing Then fsStream.Dispose()
            End Try

            ' True is reached only after every client row has been processed without an exception.
            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            ' The timing entry is written on every exit path, including the early False returns
            ' and rethrown exceptions.
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), t.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function


#End Region



End Class
