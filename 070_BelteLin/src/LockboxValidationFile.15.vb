' Builds an XML validation file of associations and their members from the caller's client rows
' and writes it to outputPath. The main function first reads the bank's management company code,
' the management name and validation frequencies through a CaliberData.Data object. It then walks
' the Clients table twice: once to copy lockbox codes onto the rows, and once to group rows into
' Association elements holding Member children. Each new association triggers frequency,
' billing-record and transfer-account lookups that later member rows of that association reuse.
' CleanNodeText escapes text before it is assigned as InnerXml, and failures come back as False
' with a message in erMsg.
Option Explicit On
Option Infer On
Imports System.IO
Imports System.Xml
Imports AlmeVo


Partial Public Class LockboxValidationFile

#Region " Validation File Creation Methods "

    ''' <summary>
    ''' Validation file creation for Alliance Bank, as XML.
    ''' </summary>
    Private Function OutputLockboxFileAllianceBankStyleXML(ByVal outputPath As String _
                                                           , ByRef dsValidations As DataSet _
                                                           , ByRef dsTransAccounts As DataSet _
                                                           , ByVal bRemoveTAcctExtension As Boolean _
                                                           , ByVal bIncludePrior As Boolean _
                                                           , ByVal bIncludeCurrent As Boolean _
                                                           , ByVal bIncludeAccount2 As Boolean _
                                                           , ByVal cnString As String _
                                                           , ByVal wsURLstr As String _
                                                           , ByVal cnType As AlmeVo.Enums.ConnectionTypes _
                                                           , ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLstr, cnType, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        ' The outer Try only logs and rethrows, while its Finally records the elapsed time. The
        ' inner Try turns any failure while building or writing the file into a False result.
        Try
            Dim returnVal As CaliberData.Data = Nothing
            Dim managementName As String = ""
            Try
                Dim currentFileDate As String = Date.Today.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(Date.Today.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(Date.Today.Day)

                Dim xmlDoc As XmlDocument
                Dim rootNode As XmlElement
                Dim xNode As XmlNode

                xmlDoc = New XmlDocument
                rootNode = xmlDoc.CreateElement("ManagementCompany")
                xmlDoc.AppendChild(rootNode)
                ' The declaration is placed before the document element so it heads the saved
                ' output. Passing String.Empty for standalone leaves that attribute out.
                xmlDoc.InsertBefore(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xmlDoc.DocumentElement)
                returnVal = New CaliberData.Data(cnString, wsURLstr, cnType)
                ' FileMode.Create creates the file or truncates an existing one before any query
                ' runs. If a later step returns False, the file at outputPath has still been
                ' replaced.
                Using vFileStream As New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                Using vStreamWriter As New StreamWriter(vFileStream)
                Dim cmcString As String = ""
                Dim sqlstr As String = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1)
                ' Each data call fills erMsg through its ByRef argument. A failed call returns
                ' False at once, and the Using blocks dispose the writer and stream on the way
                ' out.
                If Not returnVal.SelectScalarString(sqlstr, cmcString, erMsg) Then Return False
                Dim assocNodeList1 As XmlNode = Nothing
                Dim outStr As String = ""
                sqlstr = "SELECT Name FROM MgmtCoSettings"
                ' No filter is applied, so the scalar read here becomes the ManagementName text.
                If Not returnVal.SelectScalarString(sqlstr, outStr, erMsg) Then Return False

                Dim fileDS As New DataSet
                ' The FRQ table is filled once here and then filtered by ClientID each time a new
                ' association starts.
                If Not returnVal.ExecuteSPFill("[GetValidationFrequency]", "FRQ", fileDS, erMsg) Then Return False

                xNode = xmlDoc.CreateNode(XmlNodeType.Element, "ManagementName", "")
                ' InnerXml parses its value as markup, so the text is escaped first. "Smith & Co"
                ' goes in as "Smith &amp; Co" and is stored as the text "Smith & Co". Unescaped,
                ' the "&" would throw.
                xNode.InnerXml = CleanNodeText(outStr)
                rootNode.AppendChild(xNode)

                xNode = xmlDoc.CreateNode(XmlNodeType.Element, "CMC", "")
                xNode.InnerXml = CleanNodeText(cmcString)
                rootNode.AppendChild(xNode)

                xNode = xmlDoc.CreateNode(XmlNodeType.Element, "Date", "")
                ' The stamp uses a 24-hour clock to the minute.
                xNode.InnerXml = CleanNodeText(Date.Now.ToString("yyyy-MM-dd HH:mm"))
                rootNode.AppendChild(xNode)

                xNode = xmlDoc.CreateNode(XmlNodeType.Element, "CallingApplication", "")
                xNode.InnerXml = CleanNodeText("Caliber")
                rootNode.AppendChild(xNode)

                Dim AssociationsNode As XmlNode = xmlDoc.CreateNode(XmlNodeType.Element, "Associations", "")
                rootNode.AppendChild(AssociationsNode)

                ' ChargeNode first holds the current Association element and is later reassigned
                ' to each Member. It is Nothing only before the first row, so that test forces a
                ' new association just once.
                Dim ChargeNode As XmlNode = Nothing
                Dim CurrentClientID As Integer = 0
                Dim PriorAccount As String
                Dim CurrentAccount As String
                Dim PriorAcctID As String = ""
                Dim CurrentAcctID As String = ""
                Dim CurrentAcctName As String = ""
                Dim enumFrequency As AlmeVo.Enums.Frequencies = AlmeVo.Enums.Frequencies.Annually
                Dim frequencyStr As String = ""
                ' In the first pass, each client row takes the LockboxCode of the first PCGT row
                ' with SetAtGroup = 1 and the same ClientID and GroupID. The one-pass While reads
                ' only index 0. A row with no match keeps its LockboxID, and the change is written
                ' into the caller's dataset.
                For Each c As DataRow In dsValidations.Tables("Clients").Rows
                    ' For each Association find the associated lockboxID
                    Dim GroupRows() As DataRow = dsValidations.Tables("PCGT").Select(
                        "SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(c("ClientID")) &
                        " AND GroupID = " & xNullFunctions.iNull(c("GroupID")))
                    Dim j As Integer = 0
                    While j < GroupRows.Length
                        c("LockboxID") = xNullFunctions.sNull(GroupRows(j)("LockboxCode"))
                        Exit While
                    End While
                Next
                Dim Account As String = ""
                Dim BRds As DataSet = Nothing
                ' In the second pass, a new Association starts whenever ClientID or LockboxID
                ' differs from the previous row, so rows must be adjacent to share one. For
                ' example, lockboxes A, A, B, A for one client give three Association elements.
                For Each v As DataRow In dsValidations.Tables("Clients").Rows
                    Dim newAccount As Boolean = False
                    ' For each account (or at least once per-account)
                    If ChargeNode Is Nothing Then newAccount = True
                    If CurrentClientID <> xNullFunctions.iNull(v("ClientID")) Then newAccount = True
                    If Account <> xNullFunctions.sNull(v("LockboxID")) Then newAccount = True
                    If newAccount Then
                        ChargeNode = xmlDoc.CreateElement("Association")
                        AssociationsNode.AppendChild(ChargeNode)
                        xNode = xmlDoc.CreateElement("AssociationName")
                        managementName = xNullFunctions.sNull(v("ClientName"))
                        xNode.InnerXml = CleanNodeText(managementName)
                        ChargeNode.AppendChild(xNode)
                        xNode = xmlDoc.CreateElement("AssociationID")
                        xNode.InnerXml = xNullFunctions.sNull(v("LockBoxID"))
                        ChargeNode.AppendChild(xNode)

                        ' Every Member built for this association is appended to this Members
                        ' element until the next association starts.
                        assocNodeList1 = xmlDoc.CreateElement("Members")
                        ChargeNode.AppendChild(assocNodeList1)
                        ' CurrentClientID is updated here so that the following rows compare
                        ' against this client.
                        CurrentClientID = xNullFunctions.iNull(v("ClientID"))
                        ' get the client's frequency
                        Dim clientRows() As DataRow = fileDS.Tables("FRQ").Select("ClientID = " & xNullFunctions.iNull(CurrentClientID, 1))
                        ' If several FRQ rows match, the last one wins. With no match, or a
                        ' frequency outside these four, frequencyStr is "".
                        frequencyStr = ""
                        For Each assocrow As DataRow In clientRows
                            enumFrequency = xNullFunctions.iNull(assocrow("Frequency"))
                            Select Case enumFrequency
                                Case AlmeVo.Enums.Frequencies.Annually
                                    frequencyStr = "A"
                                Case AlmeVo.Enums.Frequencies.Monthly
                                    frequencyStr = "M"
                                Case AlmeVo.Enums.Frequencies.Quarterly
                                    frequencyStr = "Q"
                                Case AlmeVo.Enums.Frequencies.SemiAnnually
                                    frequencyStr = "S"
                            End Select
                        Next

                        ' get the billing records for the client
                        BRds = New DataSet
                        ' The single input parameter is wrapped in an ArrayList and converted to
                        ' an OleDbParameter array for the stored procedure call.
                        Dim sp As OleDb.OleDbParameter() = New ArrayList From {
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, CurrentClientID, "@ClientID", ParameterDirection.Input)
                        }.ToArray(GetType(OleDb.OleDbParameter))
                        If Not returnVal.ExecuteSPFill("[GetValidationBillingRecords]", sp, "BR", BRds, erMsg) Then Return False

                        Dim cnt As Integer = 0
                        ' Only the first two TA rows for the client are used. The first gives the
                        ' suffix for MemberID, the second the suffix and name for MemberID3. With
                        ' only one row, CurrentAcctID and CurrentAcctName are "".
                        PriorAcctID = ""
                        CurrentAcctID = ""
                        CurrentAcctName = ""
                        ' TA rows are taken in table order for this client. The Exit For stops the
                        ' loop after the second row.
                        For Each SystemTransAcctRow As DataRow In dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull((v("ClientID")), 1))
                            If cnt = 0 Then
                                PriorAcctID = xNullFunctions.sNull(SystemTransAcctRow("SystemTAcctID"))
                            Else
                                CurrentAcctID = xNullFunctions.sNull(SystemTransAcctRow("SystemTAcctID"))
                                CurrentAcctName = xNullFunctions.sNull(SystemTransAcctRow("TAcctName"))
                            End If
                            cnt += 1
                            If cnt > 1 Then Exit For
                        Next

                    End If


                    ' The Association has already been appended, so reusing ChargeNode for the
                    ' Member loses nothing. The Member joins Members only after all its children
                    ' are added.
                    ChargeNode = xmlDoc.CreateElement("Member")

                    PriorAccount = ""
                    CurrentAccount = ""
                    Dim currentBalance As Decimal = 0
                    Dim currentBalanceStr As String = ""
                    Dim firstName1 As String = ""
                    Dim firstName2 As String = ""
                    Dim lastName1OrEntity As String = ""
                    Dim lastName2 As String = ""
                    Dim hasHold As Boolean
                    Dim PayeeName As String = xNullFunctions.sNull(v("DisplayName"))
                    Account = xNullFunctions.sNull(v("LockBoxID"))

                    Dim ComboRows() As DataRow = dsValidations.Tables("PCGT").Select(
                        "SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(v("ClientID")) &
                        " AND GroupID = " & xNullFunctions.iNull(v("GroupID")))
                    Dim jj As Integer = 0
                    While jj < ComboRows.Length
                        Account = xNullFunctions.sNull(ComboRows(jj)("LockboxCode"))
                        Exit While
                    End While

                    ' A non-empty Entity becomes the last name alone, with no first names.
                    ' Otherwise LastName1 is used, or DisplayName when LastName1 is empty. For
                    ' example, empty Entity and LastName1 with DisplayName "Unit 4 Owners" give
                    ' LastName "Unit 4 Owners".
                    If xNullFunctions.sNull(v("Entity")) <> "" Then
                        lastName1OrEntity = xNullFunctions.sNull(v("Entity"))
                    Else
                        firstName1 = xNullFunctions.sNull(v("FirstName1"))
                        If xNullFunctions.sNull(v("LastName1")) = "" Then
                            lastName1OrEntity = xNullFunctions.sNull(v("DisplayName"))
                        Else
                            lastName1OrEntity = xNullFunctions.sNull(v("LastName1"))
                        End If
                        firstName2 = xNullFunctions.sNull(v("FirstName2"))
                        lastName2 = xNullFunctions.sNull(v("LastName2"))
                    End If

                    PriorAccount = ""
                    ' CurrentAccount holds PriorAccountNumber and is written as MemberID2 with the
                    ' description "Prior".
                    CurrentAccount = xNullFunctions.sNull(v("PriorAccountNumber"))
                    Account = xNullFunctions.sNull(v("LockBoxID"))
                    currentBalance = xNullFunctions.decNull(v("Balance"))
                    hasHold = False
                    If xNullFunctions.bNull(v("Hold")) Then hasHold = True

                    ' Zero and negative balances are reported as "0". For example, -25.00 gives
                    ' "0" and 125.50 gives "125.50".
                    If currentBalance <= 0 Then
                        currentBalanceStr = "0"
                    Else
                        currentBalanceStr = currentBalance.ToString
                    End If

                    ' PriorAccount holds AccountNumber and is combined with the TA suffixes. For
                    ' example, "1001" with PriorAcctID "07" gives MemberID "100107".
                    PriorAccount = xNullFunctions.sNull(v("AccountNumber"))
                    currentBalance = xNullFunctions.decNull(v("Balance"))

                    If currentBalance <= 0 Then
                        currentBalanceStr = "0"
                    Else
                        currentBalanceStr = currentBalance.ToString
                    End If

                    AddNode(ChargeNode, xmlDoc, "MemberID", PriorAccount & PriorAcctID)
                    AddNode(ChargeNode, xmlDoc, "MemberIDDescription", "Primary")
                    AddNode(ChargeNode, xmlDoc, "MemberID2", CurrentAccount)
                    AddNode(ChargeNode, xmlDoc, "MemberID2Description", "Prior")
                    ' MemberID3 appears only when a second TA row supplied a non-empty
                    ' SystemTAcctID. It reuses the same AccountNumber with that row's suffix.
                    If CurrentAcctID <> "" Then
                        AddNode(ChargeNode, xmlDoc, "MemberID3", PriorAccount & CurrentAcctID)
                        AddNode(ChargeNode, xmlDoc, "MemberID3Description", CurrentAcctName)
                    End If
                    AddNode(ChargeNode, xmlDoc, "FirstName", firstName1)
                    AddNode(ChargeNode, xmlDoc, "LastName", lastName1OrEntity)
                    ' The second name pair is written only when both parts are non-empty. An
                    ' entity row never gets one, since both stay "".
                    If firstName2 <> "" And lastName2 <> "" Then
                        AddNode(ChargeNode, xmlDoc, "FirstName2", firstName2)
                        AddNode(ChargeNode, xmlDoc, "LastName2", lastName2)
                    End If

                    AddNode(ChargeNode, xmlDoc, "Address", xNullFunctions.sNull(v("Address1")))
                    ' Unit is written only when UnitNumber is non-empty. The other address fields
                    ' are passed to AddNode whatever their value.
                    If xNullFunctions.sNull(v("UnitNumber")) <> "" Then AddNode(ChargeNode, xmlDoc, "Unit", xNullFunctions.sNull(v("UnitNumber")))
                    AddNode(ChargeNode, xmlDoc, "City", xNullFunctions.sNull(v("City")))

                    AddNode(ChargeNode, xmlDoc, "State", xNullFunctions.sNull(v("State")))
                    AddNode(ChargeNode, xmlDoc, "Zip", xNullFunctions.sNull(v("ZipCode")))
                    AddNode(ChargeNode, xmlDoc, "MailingAddress", GetMailingAddress1(v))
                    AddNode(ChargeNode, xmlDoc, "MailingCity", xNullFunctions.sNull(v("MailingCity")))
                    AddNode(ChargeNode, xmlDoc, "MailingState", xNullFunctions.sNull(v("MailingState")))
                    AddNode(ChargeNode, xmlDoc, "MailingZip", xNullFunctions.sNull(v("MailingZip")))
                    AddNode(ChargeNode, xmlDoc, "Email", xNullFunctions.sNull(v("Email")))
                    AddNode(ChargeNode, xmlDoc, "AmountDue", currentBalanceStr)

                    ' AmountAssessment is left out only when NextDuesAmount is exactly zero, so
                    ' negative amounts are still written.
                    If xNullFunctions.decNull(v("NextDuesAmount")) <> 0 Then AddNode(ChargeNode, xmlDoc, "AmountAssessment", xNullFunctions.decNull(v("NextDuesAmount")).ToString)
                    ' Every member of an association gets the frequency found when that
                    ' association started.
                    AddNode(ChargeNode, xmlDoc, "Frequency", frequencyStr)
                    If Not BRds Is Nothing Then
                        ' Billing records for the unit are sorted newest StartDate first. The
                        ' first Fixed record starting before three months from today is written,
                        ' and the loop stops. For example, Fixed records starting five months
                        ' ahead and one month ago yield the one from a month ago.
                        Dim BRrows() As DataRow = BRds.Tables("BR").Select("ItemID = " & xNullFunctions.iNull(v("UnitID")), "StartDate DESC")
                        For Each BRrow As DataRow In BRrows
                            If xNullFunctions.dNull(BRrow("StartDate")) < Date.Today.AddMonths(3) AndAlso xNullFunctions.iNull(BRrow("CalcType")) = AlmeVo.Enums.BillingRecordCalcTypes.Fixed Then
                                ' FormatCurrency uses the current culture's currency format,
                                ' symbol included, unlike the plain number in AmountDue.
                                AddNode(ChargeNode, xmlDoc, "AmountNewAssessment", FormatCurrency(xNullFunctions.decNull(BRrow("Amount"))))
                                Exit For
                            End If
                        Next
                    End If

                    ' Status is written only for held members. Other members get no Status
                    ' element.
                    If hasHold Then AddNode(ChargeNode, xmlDoc, "Status", "HOLD")

                    assocNodeList1.AppendChild(ChargeNode)
                Next

                ' The whole document is written here in one step. Nothing reaches the file
                ' earlier, so an exception before this point leaves the file empty.
                xmlDoc.Save(vStreamWriter)

                ' Leaving the Using blocks flushes and closes the writer, then the file.
                Return True
                End Using
                End Using
            Catch ex As Exception
                ' Any exception from querying, building or saving becomes a False result, with its
                ' message in erMsg.
                erMsg = ex.Message
                Return False
            End Try
        Catch logEx As Exception
            ' The logger records exceptions that escape the inner handler, and Throw rethrows them
            ' with their original stack.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), logEx)
            Throw
        Finally
            ' The Finally runs on every exit path, including early Return False, so each call logs
            ' its duration once.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

    ''' <summary>
    ''' CleanNodeText escapes the five XML special characters so the text survives InnerXml parsing.
    ''' For example, "Tom's &lt;b&gt;" becomes "Tom&amp;apos;s &amp;lt;b&amp;gt;". A Nothing input
    ''' throws from Replace, and the exception is logged and rethrown.
    ''' </summary>
    Private Function CleanNodeText(ByVal input As String) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {input}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The ampersand must be replaced first; otherwise the entities made by the later
            ' replacements would be escaped again, e.g. "<" would become "&lt;" and then
            ' "&amp;lt;".
            Return input.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), logEx)
            Throw
        Finally
            ' The timer is stopped and the duration logged even when the replacement throws.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

#End Region

End Class
