' Writes lockbox validation data to a comma-separated text file, and provides a helper that
' escapes text and appends it to an XML node. OutputLockboxFileUnionBankStyle first looks up the
' bank's MgmtCoID. It then walks the Clients table of dsValidations once per distinct
' AccountNumber and matches each client to its rows in the TA table of dsTransAccounts. For each
' matched account flagged IsDefault it writes one quoted line. Both methods report entry, faults
' and elapsed time to MethodTimeLogger under the same label.
Imports CaliberData
Imports BelteLin.CommonFunctions
Imports BelteLin.CommonProcessingFunctions
Imports System.Data.SqlClient
Imports AlmeVo
Imports LoggingService

Partial Public Class LockboxValidationFile
#Region "Output File Routines"

    ''' <summary>
    ''' Escapes text before assigning InnerXml so the text becomes literal content rather than
    ''' markup, e.g. "A&lt;B" is stored as "A&amp;lt;B" and reads back as A&lt;B. The inner Try
    ''' swallows every exception, so a failed append leaves parNode unchanged and never reaches the
    ''' outer fault logging.
    ''' </summary>
    Private Sub AddNode(ByRef parNode As System.Xml.XmlNode, ByRef xDoc As System.Xml.XmlDocument, ByVal sNodeName As String, ByVal sInnerXML As String)
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AR.Create Validation File", New Object() {parNode, xDoc, sNodeName, sInnerXML}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' The ampersand must be replaced first; otherwise the entities produced by the
                ' later replacements would be escaped again, turning "<" into "&amp;lt;".
                sInnerXML = sInnerXML.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")

                Dim node As System.Xml.XmlNode
                node = xDoc.CreateElement(System.Xml.XmlNodeType.Element, sNodeName, "")
                node.InnerXml = sInnerXML
                parNode.AppendChild(node)
            Catch ex As Exception
            End Try
        Catch timedEx As Exception
            MethodTimeLogger.Fault(method, timedEx)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns True once the file is written. It returns False if the company-code lookup fails,
    ''' leaving erMsg as that call set it. It also returns False with erMsg set to the exception
    ''' message if any other step throws.
    ''' </summary>
    Private Function OutputLockboxFileUnionBankStyle( _
             ByVal outputPath As String, _
             ByRef dsValidations As DataSet, _
             ByRef dsTransAccounts As DataSet, _
             ByVal bRemoveTAcctExtension As Boolean, _
             ByVal bIncludePrior As Boolean, _
             ByVal bIncludeCurrent As Boolean, _
             ByVal bIncludeAccount2 As Boolean, _
             ByVal cnString As String, _
             ByVal wsURLstr As String, _
             ByVal cnType As AlmeVo.Enums.ConnectionTypes, _
             ByRef erMsg As String) As Boolean
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLstr, cnType, erMsg}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fs As System.IO.FileStream = Nothing
            Dim sr As System.IO.StreamWriter = Nothing
            Try
                Dim calData As CaliberData.Data
                calData = New CaliberData.Data(cnString, wsURLstr, cnType)

                'open the file and write out the transactions
                fs = New System.IO.FileStream(outputPath, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                sr = New System.IO.StreamWriter(fs)

                Dim sSQL As String = ""
                Dim CompanyCode As String = ""
                ' The scalar MgmtCoID returned here becomes the first field of every line written
                ' below.
                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                If Not calData.SelectScalarString(sSQL, CompanyCode, erMsg) Then
                    Return False
                End If

                ' Holds account numbers already processed, so only the first Clients row for a
                ' given AccountNumber produces output and later duplicates are skipped.
                Dim alAcctsEntered As New ArrayList
                Dim drValidationClient As DataRow

                For Each drValidationClient In dsValidations.Tables("Clients").Rows
                    If Not alAcctsEntered.Contains(xNullFunctions.sNull(drValidationClient("AccountNumber"), 0, True)) Then

                        alAcctsEntered.Add(xNullFunctions.sNull(drValidationClient("AccountNumber"), 0, True))

                        Dim sLockboxID As String = ""
                        Dim sAFN1 As String = ""
                        Dim sAcct1 As String = ""
                        Dim sClientFPN1 As String = ""
                        Dim sClientName As String = ""

                        'Establish client name
                        If xNullFunctions.sNull(drValidationClient("Entity"), 0, True) <> "" Then
                            sClientName = xNullFunctions.sNull(drValidationClient("Entity"), 0, True)
                        Else
                            sClientFPN1 = xNullFunctions.sNull(drValidationClient("FirstName1"), 0, True)
                            If xNullFunctions.sNull(drValidationClient("LastName1"), 0, True) = "" Then
                                sClientName = xNullFunctions.sNull(drValidationClient("DisplayName"), 0, True)
                            Else
                                sClientName = xNullFunctions.sNull(drValidationClient("LastName1"), 0, True)
                            End If
                        End If

                        'Inbound account name
                        Dim sAcct1AFN1 As String = sClientFPN1
                        Dim sAcct1AFN2 As String = sClientName

                        'Get Offset Account Info
                        sAcct1 = ""

                        sAFN1 = xNullFunctions.sNull(drValidationClient("AccountNumber"), 0, True)

                        '*** 20181219
                        'must match offset extract code now
                        sLockboxID = xNullFunctions.sNull(drValidationClient("LockBoxID"), 0, True)

                        Dim drTAccts As DataRow()
                        ' A client with no TA rows writes nothing, because every line is produced
                        ' inside this loop.
                        drTAccts = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drValidationClient("ClientID"), 1, True))
                        For Each drTAcct As DataRow In drTAccts
                            ' With AccountNumbersRun set, SystemTAcctID is appended directly, e.g.
                            ' "1234" and "7" give "12347". Otherwise a dash plus the TAcctID
                            ' passed through Ensure2Digits is appended, unless
                            ' bRemoveTAcctExtension leaves the bare account number.
                            If xNullFunctions.bNull(drValidationClient("AccountNumbersRun"), 0, True) Then
                                sAFN1 = xNullFunctions.sNull(drValidationClient("AccountNumber"), 0, True) & xNullFunctions.sNull(drTAcct("SystemTAcctID"), 0, True)
                            Else
                                sAFN1 = xNullFunctions.sNull(drValidationClient("AccountNumber"), 0, True) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(drTAcct("TAcctID"), 0, True)))
                            End If

                            ' Reset for each transaction account so a PCGT code found for a
                            ' previous account does not carry over.
                            sLockboxID = xNullFunctions.sNull(drValidationClient("LockBoxID"), 0, True)

                            'Get the lockbox code by TAcctID instead of ClientID
                            Dim drscctxn As DataRow()
                            ' Rows set at group level for this client, group and TAcctID override
                            ' the client's LockBoxID. If several match, the last one wins; if none
                            ' match, the client value stays.
                            drscctxn = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drValidationClient("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(drValidationClient("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drTAcct("TAcctID"), 0, True))
                            For Each drGRDET As DataRow In drscctxn
                                sLockboxID = xNullFunctions.sNull(drGRDET("LockboxCode"), 0, True)
                            Next

                            ' Only default accounts are written, so a client with several default
                            ' accounts yields several lines.
                            If xNullFunctions.bNull(drTAcct("IsDefault"), 0, True) Then
                                ' Field order is company code, lockbox, account number, name,
                                ' first name, mailing address, city, state, zip, then hold date.
                                ' The hold date has no trailing comma. Truncate caps the lengths,
                                ' e.g. zip "12345-6789" is written as "12345".
                                sAcct1 = xNullFunctions.dblQNull(CompanyCode) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(sLockboxID) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(sAFN1) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(Truncate(sAcct1AFN2, 50)) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(Truncate(sAcct1AFN1, 50)) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(Truncate(GetMailingAddress1(drValidationClient), 50)) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidationClient("MailingCity"), 0, True), 50)) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidationClient("MailingState"), 0, True), 2)) & ","
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(drValidationClient("MailingZip"), 0, True), 5)) & ","

                                Dim sHoldStatus As String = ""
                                If xNullFunctions.bNull(drValidationClient("Hold"), 0, True) Then
                                    ' A held client gets today's date in the current culture's
                                    ' short date format; otherwise the last field is empty.
                                    sHoldStatus = Date.Today.ToShortDateString
                                Else
                                    sHoldStatus = ""
                                End If
                                sAcct1 = sAcct1 & xNullFunctions.dblQNull(sHoldStatus)


                                ' ClearStringOfSpecialChars runs on the fully assembled line, so
                                ' it sees the quotes and commas as well as the field values.
                                sr.WriteLine(ClearStringOfSpecialChars(sAcct1))

                            End If
                        Next

                    End If            'Exist Acct



                Next
                ' The writer is flushed before the stream so its buffered text reaches the
                ' FileStream before that is flushed and closed. The Finally block disposes both
                ' again, which is harmless for these stream types.
                sr.Flush()
                fs.Flush()

                sr.Close()
                fs.Close()

                sr.Dispose()
                fs.Dispose()

            Catch ex As Exception
                ' Exceptions handled here are not rethrown, so they are reported only through
                ' erMsg and not through MethodTimeLogger.Fault.
                erMsg = ex.Message
                Return False
            Finally
                If sr IsNot Nothing Then sr.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
            End Try
            Return True
        Catch timedEx As Exception
            MethodTimeLogger.Fault(method, timedEx)
            Throw
        Finally
            ' Runs on every exit, including the early Return False paths, so each call's elapsed
            ' time is logged.
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function


End Class
