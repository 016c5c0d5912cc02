' Builds a comma-separated lockbox validation file for one bank: a header with the bank's MgmtCoID
' and today's date, then quoted client records. Rows from the "Clients" table drive the output,
' and each is joined to matching "TA" rows from dsTransAccounts and "PCGT" rows from
' dsValidations. Every record line is passed through ClearStringOfSpecialChars before it is
' written, so each one stays on a single physical line. Both methods log entry, faults and elapsed
' time through MethodTimeLogger.
Imports AlmeVo

Partial Public Class LockboxValidationFile

#Region "SilverGate"
    ''' <summary>
    ''' Returns True once the file is fully written. Returns False with erMsg set when the MgmtCoID
    ''' query fails or the inner block throws. Because the inner Catch handles every exception from
    ''' the writing code, the outer Catch only sees exceptions raised outside that block.
    ''' </summary>
    Private Function OutputLockboxFileSilverGate(ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal cnString As String, ByVal wsURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(),
                                              "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURL, cnType, erMsg}, False)
        ' Started before the Try so that the Finally can log the elapsed time on success, on a
        ' False return and on a rethrown exception.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Declared outside the inner Try so that its Finally can dispose whichever of the two
            ' objects was created, even if construction fails partway.
            Dim input_stream As System.IO.FileStream = Nothing
            Dim input_writer As System.IO.StreamWriter = Nothing
            Try

                Dim data As New CaliberData.Data(cnString, wsURL, cnType)

                ' FileMode.Create truncates any existing file at outputPath. The file is opened
                ' before the bank query runs, so a failed query leaves an empty file behind.
                input_stream = New System.IO.FileStream(outputPath, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                input_writer = New System.IO.StreamWriter(input_stream)

                Dim strSQLCommand As String
                Dim strResult As String

                strSQLCommand = ""
                strResult = ""
                ' mBankID is passed through iNull in RETURNSQL mode and appended to the query. The
                ' scalar result becomes the first field of the header.
                strSQLCommand = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, AlmeVo.Enums.xNULLRETURNTYPE.RETURNSQL)
                If Not data.SelectScalarString(strSQLCommand, strResult, erMsg) Then
                    Return False
                End If


                Dim decBalance As Decimal
                Dim strCurBalance As String
                Dim ListOfClientCodes As New ArrayList
                Dim strCurLine As String
                Dim strLockboxCode As String
                Dim strPayerAcctNumber As String
                Dim strFirstName1 As String
                Dim strBypassFlag As String

                Dim strName As String

                ' The header has two quoted fields, MgmtCoID and today's date, in the current
                ' culture's short date format.
                input_writer.WriteLine(xNullFunctions.dblQNull(strResult) & "," & xNullFunctions.dblQNull(Date.Today.ToShortDateString))
                ' All working strings are reset for each client, so a value from the previous
                ' client cannot leak into this client's lines.
                For Each drValidation As DataRow In dsValidations.Tables("Clients").Rows

                    strLockboxCode = ""
                    strPayerAcctNumber = ""
                    decBalance = 0
                    strCurBalance = ""
                    strCurLine = ""
                    strBypassFlag = ""
                    strFirstName1 = ""
                    strName = ""

                    ' A non-blank Entity becomes the name and leaves the first name empty.
                    ' Otherwise FirstName1 is used as the first name and LastName1 as the name.
                    ' DisplayName replaces LastName1 when LastName1 is blank.
                    If xNullFunctions.sNull(drValidation("Entity")) <> "" Then
                        strName = xNullFunctions.sNull(drValidation("Entity"))
                    Else
                        strFirstName1 = xNullFunctions.sNull(drValidation("FirstName1"))

                        If xNullFunctions.sNull(drValidation("LastName1")) = "" Then
                            strName = xNullFunctions.sNull(drValidation("DisplayName"))
                        Else
                            strName = xNullFunctions.sNull(drValidation("LastName1"))
                        End If
                    End If

                    ' These two values stay fixed for the client and are shared by the current and
                    ' prior lines.
                    Dim strFirstName = strFirstName1
                    Dim strEntityName = strName

                    If bIncludeCurrent Then

                        strCurLine = ""

                        strPayerAcctNumber = xNullFunctions.sNull(drValidation("AccountNumber"))
                        strLockboxCode = xNullFunctions.sNull(drValidation("LockBoxID"))

                        ' A client with a blank LockBoxID is recorded once in ListOfClientCodes.
                        ' ArrayList.Contains compares the boxed integers by value, so duplicate
                        ' IDs are not added.
                        If strLockboxCode = "" Then
                            If Not ListOfClientCodes.Contains(xNullFunctions.iNull(drValidation("ClientID"))) Then
                                ListOfClientCodes.Add(xNullFunctions.iNull(drValidation("ClientID")))
                            End If
                        End If

                        strLockboxCode = PadLeft(strLockboxCode, 4)
                        strPayerAcctNumber = PadLeft(strPayerAcctNumber, 16)

                        decBalance = xNullFunctions.decNull(drValidation("Balance"))

                        If decBalance <= 0 Then
                            strCurBalance = "0"
                        Else
                            strCurBalance = decBalance.ToString
                        End If

                        Dim TargetRows() As DataRow
                        ' One record is written per matching TA row. A client with no TA rows
                        ' produces no current line, even when bIncludeCurrent is set.
                        TargetRows = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drValidation("ClientID"), AlmeVo.Enums.xNULLRETURNTYPE.RETURNSQL))
                        For Each dr As DataRow In TargetRows

                            ' With AccountNumbersRun set, SystemTAcctID is appended directly to
                            ' AccountNumber. Otherwise a hyphen and TAcctID, passed through
                            ' Ensure2Digits, are appended.
                            If xNullFunctions.bNull(drValidation("AccountNumbersRun")) Then
                                strPayerAcctNumber = xNullFunctions.sNull(drValidation("AccountNumber")) & xNullFunctions.sNull(dr("SystemTAcctID"))
                            Else
                                strPayerAcctNumber = xNullFunctions.sNull(drValidation("AccountNumber")) & "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(dr("TAcctID")))
                            End If

                            ' The lockbox is reset to the client's LockBoxID on every TA row, so a
                            ' PCGT override found for an earlier TA account does not carry over.
                            strLockboxCode = xNullFunctions.sNull(drValidation("LockBoxID"))

                            Dim TargetRowsPCGT() As DataRow
                            ' Only group-level PCGT rows for this client, group and TA account are
                            ' matched. When several match, the last row's LockboxCode wins. When
                            ' none match, LockBoxID is kept.
                            TargetRowsPCGT = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drValidation("ClientID")) & " AND GroupID = " & xNullFunctions.iNull(drValidation("GroupID")) & " AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID")))
                            For Each drPCGT As DataRow In TargetRowsPCGT
                                strLockboxCode = xNullFunctions.sNull(drPCGT("LockboxCode"))
                            Next


                            strLockboxCode = PadLeft(strLockboxCode, 4)
                            strPayerAcctNumber = PadLeft(strPayerAcctNumber, 16)

                            decBalance = xNullFunctions.decNull(drValidation("Balance"))

                            ' Zero and negative balances are written as "0". For example, -12.50
                            ' becomes "0", while 12.50 is written through Decimal.ToString in the
                            ' current culture.
                            If decBalance <= 0 Then
                                strCurBalance = "0"
                            Else
                                strCurBalance = decBalance.ToString
                            End If

                            ' The record has 15 quoted fields in a fixed order, truncated to 4,
                            ' 18, 48, 48, 98, none (the balance), 98, 48, 18, 13, 98, 48, 18, 23
                            ' and none. Only the last field has no trailing comma. The
                            ' prior-account block builds the same layout, so any change here has
                            ' to be mirrored there.
                            strCurLine = xNullFunctions.dblQNull(Truncate(strLockboxCode, 4)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(strPayerAcctNumber, 18)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(strEntityName, 48)) & "," 'EntityName/LastName
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(strFirstName, 48)) & "," 'FirstName
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("DisplayName")), 98)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(strCurBalance) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(GetAddress1(drValidation), 98)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("City")), 48)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("State")), 18)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("ZipCode")), 13)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(GetMailingAddress1(drValidation), 98)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("MailingCity")), 48)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("MailingState")), 18)) & ","
                            strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("MailingZip")), 23)) & ","

                            ' The Y/N value is always overwritten by the next If. The final field
                            ' is therefore "HOLD" when Hold is true and an empty quoted string
                            ' otherwise.
                            strBypassFlag = ""
                            If xNullFunctions.bNull(drValidation("Hold")) Then
                                strBypassFlag = "Y"
                            Else
                                strBypassFlag = "N"
                            End If
                            If xNullFunctions.bNull(drValidation("Hold")) Then
                                strBypassFlag = "HOLD"
                            Else
                                strBypassFlag = ""
                            End If
                            strCurLine = strCurLine & xNullFunctions.dblQNull(strBypassFlag)

                            ' Line breaks inside address or name fields would split one record
                            ' across several lines, so they are stripped from the whole line
                            ' first.
                            input_writer.WriteLine(ClearStringOfSpecialChars(strCurLine))
                        Next
                    End If

                    ' The prior line does not depend on bIncludeCurrent. It uses the client's
                    ' LockBoxID without any PCGT override and repeats the same balance as the
                    ' current lines. VB's And evaluates both operands here, which is harmless
                    ' because neither has side effects.
                    If xNullFunctions.sNull(drValidation("PriorAccountNumber")) <> "" And bIncludePrior Then
                        strLockboxCode = xNullFunctions.sNull(drValidation("LockBoxID"))
                        strPayerAcctNumber = xNullFunctions.sNull(drValidation("PriorAccountNumber"))

                        strLockboxCode = PadLeft(strLockboxCode, 4)
                        strPayerAcctNumber = PadLeft(strPayerAcctNumber, 16)

                        decBalance = xNullFunctions.decNull(drValidation("Balance"))

                        ' The same zero-floor rule applies. For example, a balance of 0 or -3 is
                        ' written as "0".
                        strCurBalance = ""
                        If decBalance <= 0 Then
                            strCurBalance = "0"
                        Else
                            strCurBalance = decBalance.ToString
                        End If

                        ' The field order and widths must stay identical to the current-line
                        ' record so that both kinds of lines parse the same way.
                        strCurLine = ""
                        strCurLine = xNullFunctions.dblQNull(Truncate(strLockboxCode, 4)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(strPayerAcctNumber, 18)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(strEntityName, 48)) & "," 'EntityName/LastName
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(strFirstName, 48)) & "," 'FirstName
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("DisplayName")), 98)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(strCurBalance) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(GetAddress1(drValidation), 98)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("City")), 48)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("State")), 18)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("ZipCode")), 13)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(GetMailingAddress1(drValidation), 98)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("MailingCity")), 48)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("MailingState")), 18)) & ","
                        strCurLine = strCurLine & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidation("MailingZip")), 23)) & ","

                        strBypassFlag = ""
                        If xNullFunctions.bNull(drValidation("Hold")) Then
                            strBypassFlag = "HOLD"
                        Else
                            strBypassFlag = ""
                        End If
                        strCurLine = strCurLine & xNullFunctions.dblQNull(strBypassFlag)

                        input_writer.WriteLine(ClearStringOfSpecialChars(strCurLine))
                    End If
                Next

                ' Everything is flushed and closed before True is returned. The Finally disposes
                ' both objects again, which is permitted for StreamWriter and FileStream.
                input_writer.Flush()
                input_stream.Flush()
                input_writer.Close()
                input_stream.Close()
                input_writer.Dispose()
                input_stream.Dispose()

                Return True

            Catch ex As Exception
                ' Every exception from the writing code becomes a False result carrying only the
                ' message text. Callers must check both the return value and erMsg.
                erMsg = ex.Message
                Return False
            Finally
                If input_writer IsNot Nothing Then input_writer.Dispose()
                If input_stream IsNot Nothing Then input_stream.Dispose()

            End Try

        Catch faultEx As Exception
            ' The fault is logged, and the original exception is rethrown with its stack trace
            ' intact.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "AR.Create Validation File")
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Removes CR, LF and CRLF without inserting any space. For example, "12 Main" followed by CRLF
    ''' and then "St" becomes "12 MainSt". A Nothing input makes Contains throw, and that exception
    ''' is logged and rethrown.
    ''' </summary>
    Private Function ClearStringOfSpecialChars(ByVal str As String) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(),
                                              "AR.Create Validation File", New Object() {str}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Strings without any line break are returned unchanged, with no Replace call. CRLF
            ' pairs are removed first, then any lone CR and LF left over.
            If str.Contains(vbCrLf) = True Or str.Contains(vbCr) = True Or str.Contains(vbLf) = True Then
                str = str.Replace(vbCrLf, "")
                str = str.Replace(vbCr, "")
                str = str.Replace(vbLf, "")
            End If
            Return str

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds,
                                                "AR.Create Validation File")
        End Try
    End Function


End Class
