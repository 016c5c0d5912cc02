' Builds a comma-separated lockbox validation file for one bank: a header row of five quoted
' column names, then for each client row one or more records with the same five fields.
' OutputLockboxFilePacWestBank walks the "Clients" table, draws sub-accounts from the "TA" table
' and per-group lockbox codes from the "PCGT" table, and writes each record through
' ClearStringOfSpecialChars. ReplaceSpecChars strips separator-like characters from the
' association ID before it is quoted. Every method times itself through MethodTimeLogger.
Imports System.Reflection
Imports CaliberData
Imports AlmeVo
Imports LoggingService

Partial Public Class LockboxValidationFile

    Private Function OutputLockboxFilePacWestBank(ByVal outputPath As String, _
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

        ' Logs entry with every argument, then a stopwatch measures the whole call, and the outer
        ' Finally logs elapsed time on every exit, including the early Return False paths.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior,
                        bIncludeCurrent, bIncludeAccount2, cnString, wsURL, cnType, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Fields are joined with this separator, so ReplaceSpecChars removes commas from the
            ' association ID to keep each record at five fields.
            Const FIELD_SEP As String = ","

            Dim fs As System.IO.FileStream = Nothing
            Dim sr As System.IO.StreamWriter = Nothing

            Dim lngClientID As Integer
            Dim strAccount1 As String
            Dim strData As String
            Dim strLastDate As String

            Dim strName As String
            Dim strFirst2 As String
            Dim strLast1 As String

            Dim decBalance As Decimal

            Dim bCompleted As Boolean

            Dim strSql As String

            Dim arrLongProcessedClientIDs As ArrayList

            Dim strLockboxID As String

            Dim rwClient As DataRow
            Dim arrTAcctRows() As DataRow
            Dim rwTAcct As DataRow
            Dim arrPCGTRows() As DataRow
            Dim rwPCGT As DataRow
            Dim strMgmtCompanyID As String

            Try
                Dim cData As New Data(cnString, wsURL, cnType)

                ' FileMode.Create overwrites an existing file at outputPath, so each run replaces
                ' the previous output rather than appending.
                fs = New System.IO.FileStream(outputPath, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                sr = New System.IO.StreamWriter(fs)

                '*** Mgmt Company ID ***
                strSql = ""
                strMgmtCompanyID = ""
                ' The bank is identified by the mBankID field, so that field must be set before
                ' this method runs. A failed lookup returns False with erMsg set before any record
                ' is written.
                strSql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                If Not cData.SelectScalarString(strSql, strMgmtCompanyID, erMsg) Then Return False

                '*****************************************************
                ' Create the Header Record
                '*****************************************************
                Dim strDataRecord As String
                strDataRecord = ""

                ' Collects, once each, the client IDs whose row has no LockBoxID when the current
                ' record is written.
                arrLongProcessedClientIDs = New ArrayList

                strDataRecord = xNullFunctions.dblQNull("Association ID") & FIELD_SEP
                strDataRecord = strDataRecord & xNullFunctions.dblQNull("Member ID") & FIELD_SEP
                strDataRecord = strDataRecord & xNullFunctions.dblQNull("Full Name") & FIELD_SEP
                strDataRecord = strDataRecord & xNullFunctions.dblQNull("Current Balance Due") & FIELD_SEP
                strDataRecord = strDataRecord & xNullFunctions.dblQNull("Do Not Allow")

                ' The header is written exactly once, before the loop, and its five column names
                ' match the five fields of every data record below.
                sr.WriteLine(ClearStringOfSpecialChars(strDataRecord))
                '*** No invoice records in this format


                For Each rwClient In dsValidations.Tables("Clients").Rows

                    lngClientID = xNullFunctions.iNull(rwClient("ClientID"))

                    strLockboxID = ""
                    strAccount1 = ""
                    strData = ""

                    strFirst2 = ""
                    strLast1 = ""
                    strName = ""

                    decBalance = 0
                    strLastDate = ""

                    ' A balance of 125.5 is written as "125.5" in the due-amount field, while zero
                    ' or any negative balance is written as "0".
                    decBalance = xNullFunctions.decNull(rwClient("Balance"))

                    If decBalance <= 0 Then
                        strLastDate = "0"
                    Else
                        strLastDate = decBalance.ToString
                    End If

                    ' A non-blank Entity wins as the name and leaves the second-owner names empty,
                    ' so entity clients get only one pass of the loop below.
                    If xNullFunctions.sNull(rwClient("Entity")) <> "" Then
                        strName = xNullFunctions.sNull(rwClient("Entity"))
                    Else
                        If xNullFunctions.sNull(rwClient("LastName1")) = "" Then
                            strName = xNullFunctions.sNull(rwClient("DisplayName"))
                        Else
                            ' The space is added only when FirstName1 is present, so a lone last
                            ' name is written without a leading space.
                            strName = xNullFunctions.sNull(rwClient("FirstName1")) & IIf(xNullFunctions.sNull(rwClient("FirstName1")) = "", "", " ") & xNullFunctions.sNull(rwClient("LastName1"))
                        End If

                        strFirst2 = xNullFunctions.sNull(rwClient("FirstName2"))
                        strLast1 = xNullFunctions.sNull(rwClient("LastName2"))
                    End If

                    bCompleted = False

                    ' Each pass writes the current, transaction-account and prior records under
                    ' the current name. After the first pass, a second owner's name replaces it
                    ' for exactly one more pass. Example: FirstName2 "Ann" and LastName2 "Lee"
                    ' give a second set of records named "Ann Lee".
                    Do While Not bCompleted
                        If bIncludeCurrent Then
                            strData = ""

                            strAccount1 = xNullFunctions.sNull(rwClient("AccountNumber"))
                            strLockboxID = xNullFunctions.sNull(rwClient("LockBoxID"))

                            If strLockboxID = "" Then
                                ' Guarded by Contains so a client seen on both loop passes is
                                ' listed only once.
                                If Not arrLongProcessedClientIDs.Contains(xNullFunctions.iNull(rwClient("ClientID"))) Then _
                                    arrLongProcessedClientIDs.Add(xNullFunctions.iNull(rwClient("ClientID")))
                            End If

                            '*** Association ID ***
                            strData = strData & xNullFunctions.dblQNull(ReplaceSpecChars(strLockboxID)) & FIELD_SEP
                            '*** Account 1 ***
                            strData = strData & xNullFunctions.dblQNull(strAccount1) & FIELD_SEP
                            '*** Account 1 Name ***
                            strData = strData & xNullFunctions.dblQNull(strName) & FIELD_SEP
                            '*** Due Amount ***
                            strData = strData & xNullFunctions.dblQNull(strLastDate) & FIELD_SEP
                            '*** Do Not Allow ***
                            If xNullFunctions.bNull(rwClient("Hold")) Then
                                ' The Hold flag becomes the "Do Not Allow" field: "Y" when held,
                                ' "N" otherwise.
                                strData = strData & xNullFunctions.dblQNull("Y")
                            Else
                                strData = strData & xNullFunctions.dblQNull("N")
                            End If
                            '*** We are not writing any invoice records

                            sr.WriteLine(ClearStringOfSpecialChars(strData))
                        End If

                        ' Sub-account records are written only when current accounts are included
                        ' and the extension is kept, so inside this block bRemoveTAcctExtension is
                        ' always False.
                        If Not bRemoveTAcctExtension And bIncludeCurrent Then
                            arrTAcctRows = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(rwClient("ClientID"), 1, True))
                            For Each rwTAcct In arrTAcctRows
                                If xNullFunctions.bNull(rwClient("AccountNumbersRun")) Then
                                    ' When AccountNumbersRun is set, SystemTAcctID is appended
                                    ' directly with no separator; otherwise the next line appends
                                    ' "-" and the TAcctID passed through Ensure2Digits.
                                    strAccount1 = xNullFunctions.sNull(rwClient("AccountNumber"), , True) & xNullFunctions.sNull(rwTAcct("SystemTAcctID"), , True)
                                Else
                                    strAccount1 = xNullFunctions.sNull(rwClient("AccountNumber"), , True) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(rwTAcct("TAcctID"), , True)))
                                End If

                                ' Starts from the client's own lockbox ID, which the PCGT lookup
                                ' below may override for this sub-account.
                                strLockboxID = xNullFunctions.sNull(rwClient("LockBoxID"), , True)

                                '*** Loop through the PCGT table to find the Association ID ***
                                arrPCGTRows = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(rwClient("ClientID")) & " AND GroupID = " & xNullFunctions.iNull(rwClient("GroupID")) & " AND TAcctID = " & xNullFunctions.iNull(rwTAcct("TAcctID")))
                                ' If several PCGT rows match, the last one's LockboxCode wins. If
                                ' none match, the client's LockBoxID stays in use.
                                For Each rwPCGT In arrPCGTRows
                                    strLockboxID = xNullFunctions.sNull(rwPCGT("LockboxCode"))
                                Next rwPCGT

                                strData = ""
                                '*** Association ID ***
                                strData = strData & xNullFunctions.dblQNull(ReplaceSpecChars(strLockboxID)) & FIELD_SEP
                                '*** Account 1 ***
                                strData = strData & xNullFunctions.dblQNull(strAccount1) & FIELD_SEP
                                '*** Account 1 Name ***
                                strData = strData & xNullFunctions.dblQNull(strName) & FIELD_SEP
                                '*** Due Amount ***
                                strData = strData & xNullFunctions.dblQNull(strLastDate) & FIELD_SEP
                                '*** Do Not Allow ***
                                If xNullFunctions.bNull(rwClient("Hold")) Then
                                    strData = strData & xNullFunctions.dblQNull("Y")
                                Else
                                    strData = strData & xNullFunctions.dblQNull("N")
                                End If

                                sr.WriteLine(ClearStringOfSpecialChars(strData))

                            Next rwTAcct

                        End If

                        ' The prior account is written only when bIncludePrior is set and the
                        ' client has a non-blank PriorAccountNumber. It reuses the client's
                        ' lockbox ID, name, due amount and hold flag.
                        If xNullFunctions.sNull(rwClient("PriorAccountNumber")) <> "" And bIncludePrior Then

                            strLockboxID = xNullFunctions.sNull(rwClient("LockBoxID"))
                            strAccount1 = xNullFunctions.sNull(rwClient("PriorAccountNumber"))

                            strData = ""
                            '*** Association ID ***
                            strData = strData & xNullFunctions.dblQNull(ReplaceSpecChars(strLockboxID)) & FIELD_SEP
                            '*** Account 1 ***
                            strData = strData & xNullFunctions.dblQNull(strAccount1) & FIELD_SEP
                            '*** Account 1 Name ***
                            strData = strData & xNullFunctions.dblQNull(strName) & FIELD_SEP
                            '*** Due Amount ***
                            strData = strData & xNullFunctions.dblQNull(strLastDate) & FIELD_SEP
                            '*** Do Not Allow ***
                            If xNullFunctions.bNull(rwClient("Hold")) Then
                                strData = strData & xNullFunctions.dblQNull("Y")
                            Else
                                strData = strData & xNullFunctions.dblQNull("N")
                            End If

                            '*** We are not writing any invoice records

                            sr.WriteLine(ClearStringOfSpecialChars(strData))

                        End If

                        ' Clearing both second-owner names after swapping in the second name
                        ' ensures the next check ends the loop, so a client never gets more than
                        ' two passes.
                        If strFirst2 <> "" Or strLast1 <> "" Then
                            strName = strFirst2 & IIf(strFirst2 = "", "", " ") & strLast1
                            strFirst2 = ""
                            strLast1 = ""
                        Else
                            bCompleted = True
                        End If
                    Loop
                Next rwClient

                ' Flushing and closing here completes the file on success. The Finally block
                ' disposes again, which streams allow without error.
                sr.Flush()
                fs.Flush()
                sr.Close()
                fs.Close()
                sr.Dispose()
                fs.Dispose()

            Catch ex As System.Exception
                ' Any failure while reading data or writing the file is reported through erMsg and
                ' a False result instead of being thrown. Records already written stay in the
                ' file.
                erMsg = ex.Message
                Return False
            Finally
                If sr IsNot Nothing Then sr.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

    ''' <summary>
    ''' Commas are removed outright, while hyphens, backslashes and slashes become spaces. For
    ''' example, "A-1/B,C" becomes "A 1 BC". A Nothing input faults at the first Contains call, and
    ''' that fault is logged and rethrown.
    ''' </summary>
    Private Function ReplaceSpecChars(ByVal input As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {input}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If input.Contains(",") = True Then input = input.Replace(",", "")
            If input.Contains("-") = True Then input = input.Replace("-", " ")
            If input.Contains("\") = True Then input = input.Replace("\", " ")
            If input.Contains("/") = True Then input = input.Replace("/", " ")

            Return input
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

End Class
