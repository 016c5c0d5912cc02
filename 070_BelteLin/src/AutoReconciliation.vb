' Turns bank transaction data into saved AutoRec records, each holding the AutoRecItem entries for
' one bank account matched to an AccountID and ClientID. Public Get methods call bank web services
' and write the XML reply to a path. ProcessAutoRecFile opens a data connection and hands a file
' to the parser for its AutoRecFileType; the parsers read XML, serialized XML, comma-delimited
' BAI2-style records or CSV. Two public integration imports pull transactions through
' QUAVENO.Integration and ProcessQUAVENOTransactions, whose helpers read the mDT field, so mDT
' must be set first. One XML parser keeps its per-account records in an instance field between
' calls.
Imports Common_Objects
Imports AlmeVo
Imports System.Xml
Imports Newtonsoft.Json
Imports EO.Pdf

Public Class AutoReconciliation

    ''' <summary>
    ''' Connection read by GetClientAndAccount and AutoRecItemAlreadyExists without a Nothing check.
    ''' The bank-wide integration import creates it on first use and keeps it for the life of the
    ''' instance. The per-account import replaces it with the caller's connection. Either import
    ''' must run before those helpers are reached.
    ''' </summary>
    Private mDT As CaliberData.Data
    ''' <summary>
    ''' Per-account AutoRec cache filled by AddAutoRecItem while the XML transaction list is parsed.
    ''' It is created on first use and nothing in this class clears it, so it grows for as long as
    ''' the instance lives.
    ''' </summary>
    Private mARSmartStreetAutoRecs As ArrayList

    ''' <summary>
    ''' Selects the parser branch in ProcessAutoRecFile. The numeric values are written out, so an
    ''' integer a caller stores or passes keeps its meaning if members are reordered.
    ''' </summary>
    Public Enum AutoRecFileType
        CAB = 0
        AllianceBank = 1
        AssociationCapitalBank1 = 2
        DataVault = 3 'NOT USED
        SmartStreetUnionBank = 4
        BBandT = 5
        USBank1 = 6
        CityNationalBank = 7
        DalviTec = 8
        BAI2 = 9
        CenterStateBank = 10
        ' The bank file the main window's test run (005 frmMain) reads.
        Liberty = 11
    End Enum

    ''' <summary>
    ''' Every new instance overwrites the process-wide SharedObjects.Globals.gUsr. The user passed
    ''' last is therefore the one the integration imports read for Save's user ID. It is also the
    ''' one the CSV path hands to the extra instance it builds.
    ''' </summary>
    Public Sub New(usr As SharedObjects.Usr)
        SharedObjects.Globals.gUsr = usr
    End Sub

    ''' <summary>
    ''' Returns True on success and False with erMsg set on any failure, including exceptions thrown
    ''' by a parser. The single-account XML branch stamps clientID, AccountID and EndDate onto every
    ''' account in the file. The CSV branch uses clientID, AccountID and clntIDs to choose accounts.
    ''' Enum values with no Case, such as DataVault and Liberty, do no work and return True.
    ''' </summary>
    Public Function ProcessAutoRecFile(filepath As String, arft As AutoRecFileType, clientID As Integer, AccountID As Integer, EndDate As DateTime, cnString As String, wsURL As String, cnType As AlmeVo.enums.ConnectionTypes, UserID As Integer, clntIDs As List(Of Integer), ByRef erMsg As String) As Boolean
        Dim dt As CaliberData.Data = Nothing
        Try
            ' A fresh connection is made for each call and passed ByRef to the parser. It is
            ' separate from the mDT field used by the integration imports.
            dt = New CaliberData.Data(cnString, wsURL, cnType)
            Select Case arft
                Case AutoRecFileType.CAB
                    ' The XML parsers get only the file and the user. They resolve accounts
                    ' themselves from the account numbers written in the file.
                    If Not EvaluateCABAutoRecFile(dt, filepath, UserID, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.AllianceBank
                    ' This branch alone trusts the caller for account identity: every account
                    ' element in the file is saved with these clientID, AccountID and EndDate
                    ' values.
                    If Not EvaluateAllianceAutoRecFile(dt, filepath, clientID, AccountID, EndDate, UserID, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.AssociationCapitalBank1
                    ' The record-based parsers filter by clntIDs after looking up each account. A
                    ' non-Nothing list keeps only accounts whose ClientID it contains. An empty
                    ' list keeps none. Nothing keeps every matched account.
                    If Not EvaluateAssocCapitalBankAutoRecFile(dt, filepath, UserID, clntIDs, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.SmartStreetUnionBank
                    ' This parser also adds to the instance-level account cache, so a second call
                    ' on the same instance sees the accounts gathered by the first.
                    If Not EvaluateSmartSTreetAutoRecFile(dt, filepath, UserID, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.BBandT
                    If Not EvaluateBBAndTAutoRecFile(dt, filepath, UserID, clntIDs, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.USBank1
                    If Not EvaluateUSBankAutoRecFile(dt, filepath, UserID, clntIDs, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.CityNationalBank
                    ' Same client-list rule as above: the list filters only after the file is
                    ' fully parsed and every account number has been looked up.
                    If Not EvaluateCityNationalBankBAIAutoRecFile(dt, filepath, UserID, clntIDs, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.BAI2
                    If Not EvaluateStandardBAI2File(dt, filepath, UserID, clntIDs, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.DalviTec
                    If Not EvaluateDalviTecAutoRecFile(dt, filepath, UserID, erMsg) Then
                        Return False
                    End If
                Case AutoRecFileType.CenterStateBank
                    'a single clientId and/or a list of client Id can be passed to this function. Need to group all accounts tied to those client Ids.
                    Dim accounts As New List(Of Account)
                    ' A non-zero AccountID wins, and clientID and clntIDs are then ignored.
                    ' Otherwise the bank accounts of clientID, when it is positive, and of each ID
                    ' in clntIDs are gathered into one list.
                    If AccountID = 0 Then
                        If clientID > 0 Then
                            accounts.AddRange(CommonFunctions.GetClientBankAccounts(clientID, dt))
                        End If
                        If clntIDs IsNot Nothing AndAlso clntIDs.Count > 0 Then
                            For Each clientIdFromIDs As Integer In clntIDs
                                accounts.AddRange(CommonFunctions.GetClientBankAccounts(clientIdFromIDs, dt))
                            Next
                        End If
                    Else
                        accounts.Add(CommonFunctions.GetAccount(AccountID, dt))
                    End If
                    ' An empty account list counts as an error. The Catch below turns the thrown
                    ' message into erMsg and a False result.
                    If (accounts.Count = 0) Then
                        Throw New Exception("Unable to load any accounts for the specified client IDs.")
                    End If
                    ' The CSV helper signals failure by throwing rather than returning False, so
                    ' its errors also end in the Catch below.
                    ProcessAutoRecForCenterStateBank(dt, filepath, UserID, accounts.Select(Function(a) a.AccountID).ToArray())
            End Select
        Catch ex As Exception
            ' Every exception, from connection creation to any parser, is reported by its Message
            ' only; the stack trace and inner exceptions are dropped.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#Region "Get Auto Rec Files"
    ''' <summary>
    ''' Downloads transactions for one day or a date range from the web service and saves the reply
    ''' as XML at filePath. The reply is parsed before saving, so a reply that is not well-formed
    ''' XML fails here and leaves no file.
    ''' </summary>
    Public Function GetSmartStreetAutoRecFile(cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, filePath As String, username As String, pword As String, fromdate As Date, todate As Date, ByRef erMsg As String) As Boolean
        Try
            Dim service As New BelteLin.com.mysmartstreet.www.HOADTS
            ' Despite its name, nowdate is built from fromdate and lowdate from todate. Each is
            ' the year, then month and day passed through Ensure2Digits, joined by hyphens.
            Dim nowdate As String = fromdate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(fromdate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(fromdate.Day)
            Dim lowdate As String = todate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(todate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(todate.Day)

            Dim s As String = ""
            ' Equal strings use the single-day request. Any other pair is sent as a range as
            ' given, even when fromdate is after todate.
            If nowdate = lowdate Then
                s = service.TranRq(username, pword, nowdate)
            Else
                s = service.TranRqDateRange(username, pword, nowdate, lowdate)
            End If

            ' The service reports failure as plain text starting with error, in any case and after
            ' any leading spaces. That whole text becomes erMsg, and no file is written.
            If s.Trim.ToLower.StartsWith("error") Then
                erMsg = s
                Return False
            End If
            Dim doc As New XmlDocument
            doc.LoadXml(s)
            ' XmlDocument.Save overwrites any existing file at filePath.
            doc.Save(filePath)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Reads an XML file whose root holds transactions elements and turns each transaction element
    ''' into an AutoRecItem. Items are grouped by account number through AddAutoRecItem. Afterwards
    ''' it saves every cached account that resolved to both IDs and has items. Element names are
    ''' matched trimmed and lower-cased, so their casing in the file does not matter; values are
    ''' taken as written.
    ''' </summary>
    Private Function EvaluateSmartSTreetAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim doc As New XmlDocument
            doc.Load(filePath)

            Dim root As XmlNode = doc.DocumentElement

            For Each node As XmlNode In root.ChildNodes
                If node.Name.Trim.ToLower = "transactions" Then
                    For Each ch As XmlNode In node.ChildNodes
                        If ch.Name.Trim.ToLower = "transaction" Then
                            ' Fields missing from a transaction keep these empty strings, which
                            ' the xNullFunctions conversions below receive in place of file
                            ' values.
                            Dim acctnumber As String = ""
                            Dim refnumber As String = ""
                            Dim cleareddate As String = ""
                            Dim debitcreditindicator As String = ""
                            Dim transactiondescription As String = ""
                            Dim transactionamount As String = ""
                            Dim checknumber As String = ""

                            For Each child As XmlNode In ch.ChildNodes
                                Select Case child.Name.Trim.ToLower
                                    Case "transactionid"
                                        ' InnerXml rather than InnerText is read, so escaped
                                        ' characters stay escaped; an ampersand in a description
                                        ' arrives as &amp;.
                                        refnumber = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                    Case "transactionaccountnumber"
                                        acctnumber = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                    Case "transactiondate"
                                        cleareddate = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                    Case "transactiontype"
                                        debitcreditindicator = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                    Case "transactiondescription"
                                        transactiondescription = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                    Case "transactionamount"
                                        transactionamount = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                    Case "checknumber"
                                        checknumber = AlmeVo.xNullFunctions.sNull(child.InnerXml)
                                End Select
                            Next

                            Dim ri As New AutoRecItem
                            ri.CheckAmount = AlmeVo.xNullFunctions.decNull(transactionamount)
                            ri.CheckNumber = AlmeVo.xNullFunctions.iNull(checknumber)
                            ri.ClearedDate = AlmeVo.xNullFunctions.dNull(cleareddate)
                            ri.Description = transactiondescription

                            Select Case debitcreditindicator
                                Case "C"
                                    ri.ItemType = AutoRecItem.ItemTypes.Deposit_ACH
                                Case "D"
                                    If checknumber <> "" Then
                                        ri.ItemType = AutoRecItem.ItemTypes.Check
                                    Else
                                        ri.ItemType = AutoRecItem.ItemTypes.Payment_ACH
                                    End If
                                Case "I"
                                    ri.IsInterest = True
                                    ri.ItemType = AutoRecItem.ItemTypes.Deposit_ACH
                            End Select
                            ' The transactionid value becomes RefNumber for every type, including
                            ' checks that also carry a check number.
                            ri.RefNumber = refnumber

                            ' Transactions without an account number are dropped. The rest go to
                            ' the cache, which keeps an entry even when its account never resolves
                            ' to IDs.
                            If acctnumber <> "" Then
                                AddAutoRecItem(ri, acctnumber, ldt)
                            End If

                        End If
                    Next
                End If
            Next

            ' Because the cache is an instance field, this loop walks every account gathered on
            ' this instance so far, not only those read from filePath.
            If mARSmartStreetAutoRecs IsNot Nothing AndAlso mARSmartStreetAutoRecs.Count > 0 Then
                For Each ar As AutoRec In mARSmartStreetAutoRecs
                    ' Both IDs must be non-zero, which happens only when the lookup in
                    ' AddAutoRecItem found exactly one matching account. The first failed Save
                    ' returns False, and accounts saved before it in the loop stay saved.
                    If ar.AccountID <> 0 And ar.ClientID <> 0 Then
                        If ar.AutoRecItems.Count > 0 Then
                            If Not ar.Save(ldt, UserID, erMsg) Then
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Finds or creates the cached AutoRec for an account number and appends the item to it. A new
    ''' entry gets IDs from the database only when exactly one row matches a non-deleted account of
    ''' a client that is neither deleted nor inactive. With zero rows, several rows or a failed
    ''' query the IDs stay unset, yet the entry is still cached. Later items for that number reuse
    ''' it without a second lookup.
    ''' </summary>
    Private Sub AddAutoRecItem(ri As AutoRecItem, accountnumber As String, ldt As CaliberData.Data)
        If mARSmartStreetAutoRecs Is Nothing Then
            mARSmartStreetAutoRecs = New ArrayList
        End If
        Dim ar As AutoRec = Nothing
        For Each obj As Object In mARSmartStreetAutoRecs
            Dim cur As AutoRec = CType(obj, AutoRec)
            ' Account numbers are compared as exact strings, so a leading zero or a trailing space
            ' creates a separate cache entry.
            If cur.AccountNumber = accountnumber Then
                ar = cur
                Exit For
            End If
        Next

        Dim erMsg As String = ""
        If ar Is Nothing Then
            Dim newarobj As New AutoRec
            newarobj.AccountNumber = accountnumber
            ' The account number is passed through sNull and concatenated into the WHERE clause.
            ' Query errors go to the local erMsg and are never returned to the caller.
            Dim s As String = "SELECT AccountID, a.ClientID " &
                       " FROM Accounts a " &
                       " INNER JOIN Clients c ON c.ClientID = a.ClientID " &
                       " WHERE BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(newarobj.AccountNumber, 1, True) & "AND ISNULL(a.IsDeleted, 0) = 0 AND ISNULL(c.IsDeleted, 0) = 0 AND ISNULL(c.InActive, 0) = 0"
            Dim ds As New DataSet
            If ldt.SelectFill(s, "Acct", ds, erMsg) Then
                ' Exactly one row is required, so an account number shared by two active accounts
                ' is treated like an unknown one and saved by neither.
                If ds.Tables("Acct").Rows.Count = 1 Then
                    For Each row As DataRow In ds.Tables("Acct").Rows
                        newarobj.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"), 0, True)
                        newarobj.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"), 0, True)
                        Exit For
                    Next
                End If
            End If
            ' The entry is cached even when the lookup failed. Its items then pile up but are
            ' skipped by the ID check in the save loop.
            ar = newarobj

            mARSmartStreetAutoRecs.Add(ar)
        End If

        If ar IsNot Nothing Then ar.AutoRecItems.Add(ri)

    End Sub

    ''' <summary>
    ''' Reads an XML file whose root lists account elements, each with an accountid attribute and
    ''' deposit and check children. One AutoRec is saved per account element as soon as that element
    ''' is parsed. Elements are not merged, so an account number listed twice is saved twice.
    ''' Bounced items, bank charges or credits and ending balances create no items.
    ''' </summary>
    Private Function EvaluateCABAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim doc As New XmlDocument
            doc.Load(filePath)

            Dim accountIDFromFile As String = ""

            Dim root As XmlNode = doc.DocumentElement

            For Each node As XmlNode In root.ChildNodes
                ' Account elements without children are skipped, so an account with no activity
                ' never triggers a lookup or a Save.
                If node.HasChildNodes AndAlso node.Name.Trim.ToLower = "account" Then
                    'Get generic data
                    Dim ar As New AutoRec
                    For Each att As XmlAttribute In node.Attributes
                        If att.Name.Trim.ToLower = "accountid" Then
                            ar.AccountNumber = att.Value

                            ' Uses the same exactly-one-row rule and the same deleted and inactive
                            ' filters as AddAutoRecItem. A failed or ambiguous lookup does not
                            ' stop the parse; it only affects the ClientID test before saving.
                            If ar.AccountID = 0 Or ar.ClientID = 0 Then
                                Dim s As String = "SELECT AccountID, a.ClientID " &
                                                  " FROM Accounts a " &
                                                  " INNER JOIN Clients c ON c.ClientID = a.ClientID " &
                                                  " WHERE BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(ar.AccountNumber, 1, True) & "AND ISNULL(a.IsDeleted, 0) = 0 AND ISNULL(c.IsDeleted, 0) = 0 AND ISNULL(c.InActive, 0) = 0"
                                Dim ds As New DataSet
                                If ldt.SelectFill(s, "Acct", ds, erMsg) Then
                                    If ds.Tables("Acct").Rows.Count = 1 Then
                                        For Each row As DataRow In ds.Tables("Acct").Rows
                                            ar.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"), 0, True)
                                            ar.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"), 0, True)
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' Children are matched by trimmed, lower-cased name. Only deposit and check
                    ' children produce items.
                    For Each n As XmlNode In node.ChildNodes
                        If n.Name.Trim.ToLower <> "endingbalance" Then
                            If n.Name.Trim.ToLower = "deposit" Then
                                Dim arObj As New Common_Objects.AutoRecItem
                                arObj.ItemType = Common_Objects.AutoRecItem.ItemTypes.Deposit
                                For Each fnode As XmlNode In n.ChildNodes
                                    If fnode.Name.Trim.ToLower = "serialnumber" Then
                                        ' Deposits carry serialnumber as RefNumber and no check
                                        ' number. The check branch below carries checknumber and
                                        ' no RefNumber.
                                        arObj.RefNumber = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    ElseIf fnode.Name.Trim.ToLower = "amount" Then
                                        arObj.CheckAmount = AlmeVo.xNullFunctions.decNull(fnode.InnerText)
                                    ElseIf fnode.Name.Trim.ToLower = "datecleared" Then
                                        ' datecleared is read as eight digits: characters 0 to 3
                                        ' are the year, 4 and 5 the month, 6 and 7 the day. A
                                        ' shorter, non-numeric or impossible value, such as month
                                        ' 13, throws inside this Try. That error is ignored and
                                        ' ClearedDate is left unset.
                                        Dim s As String = AlmeVo.xNullFunctions.sNull(fnode.InnerText)
                                        Dim y As Int32 = 0
                                        Dim m As Int32 = 0
                                        Dim d As Int32 = 0
                                        Try
                                            y = CInt(s.Substring(0, 4))
                                            m = CInt(s.Substring(4, 2))
                                            d = CInt(s.Substring(6, 2))
                                            arObj.ClearedDate = New Date(y, m, d, 0, 0, 0)
                                        Catch ex As Exception

                                        End Try
                                    ElseIf fnode.Name.Trim.ToLower = "description" Then
                                        arObj.Description = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    End If
                                Next
                                ' The item is added even when its children were missing, so an
                                ' empty deposit element still yields an item holding only its
                                ' type.
                                ar.AutoRecItems.Add(arObj)
                            ElseIf n.Name.Trim.ToLower = "check" Then
                                Dim arObj As New Common_Objects.AutoRecItem
                                arObj.ItemType = Common_Objects.AutoRecItem.ItemTypes.Check
                                For Each fnode As XmlNode In n.ChildNodes
                                    If fnode.Name.Trim.ToLower = "checknumber" Then
                                        ' The check number is kept as trimmed text; the other
                                        ' parsers assign numbers here.
                                        arObj.CheckNumber = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    ElseIf fnode.Name.Trim.ToLower = "amount" Then
                                        arObj.CheckAmount = AlmeVo.xNullFunctions.decNull(fnode.InnerText)
                                    ElseIf fnode.Name.Trim.ToLower = "datecleared" Then
                                        Dim s As String = AlmeVo.xNullFunctions.sNull(fnode.InnerText)
                                        Dim y As Int32 = 0
                                        Dim m As Int32 = 0
                                        Dim d As Int32 = 0
                                        Try
                                            y = CInt(s.Substring(0, 4))
                                            m = CInt(s.Substring(4, 2))
                                            d = CInt(s.Substring(6, 2))
                                            arObj.ClearedDate = New Date(y, m, d, 0, 0, 0)
                                        Catch ex As Exception

                                        End Try
                                    ElseIf fnode.Name.Trim.ToLower = "description" Then
                                        arObj.Description = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    End If
                                Next
                                ' Checks are appended in file order after any deposits that came
                                ' before them in the same account element.
                                ar.AutoRecItems.Add(arObj)
                            ElseIf n.Name.Trim.ToLower = "bounceditem" Then

                            ElseIf n.Name.Trim.ToLower = "bankchargeorcredit" Then

                            End If
                        End If
                    Next

                    ' Only ClientID is tested, not AccountID. Each account is saved before the
                    ' next account element is read, so a failed Save returns False with the
                    ' earlier accounts already saved.
                    If ar.ClientID <> 0 Then
                        If Not ar.Save(ldt, UserID, erMsg) Then
                            Return False
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Deserializes the file with XmlSerializer into a LanbeDex.Models.DailyRecon report and groups
    ''' its transactions into one AutoRec per bank account number. Each account that resolved to a
    ''' ClientID is then saved. Type c becomes a deposit and d a check, compared without regard to
    ''' case; other types are dropped. Nothing is saved until every transaction has been grouped, so
    ''' a bad transaction prevents all saves.
    ''' </summary>
    Private Function EvaluateDalviTecAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, ByRef erMsg As String) As Boolean
        Try
            'Deserialize the file into a DailyRecon object
            Dim serializer As Xml.Serialization.XmlSerializer = New Xml.Serialization.XmlSerializer(GetType(LanbeDex.Models.DailyRecon))
            Dim report As LanbeDex.Models.DailyRecon = Nothing
            ' A file that does not match the DailyRecon XML shape makes Deserialize throw
            ' InvalidOperationException, which the outer Catch reports through erMsg.
            Using FileStream As System.IO.FileStream = System.IO.File.OpenRead(filePath)
                report = DirectCast(serializer.Deserialize(FileStream), LanbeDex.Models.DailyRecon)
            End Using

            'Exit if report is empty
            If report Is Nothing Then
                ' A Nothing report returns False without touching erMsg, so the caller gets a
                ' failure with whatever message text it passed in.
                Return False
            End If

            Dim ar As AutoRec = Nothing
            Dim ars As New List(Of AutoRec)
            For Each t As LanbeDex.Models.Transaction In report.Transactions
                ' Transactions for one account number share one AutoRec, found by exact string
                ' match in first-seen order.
                ar = ars.FirstOrDefault(Function(a) a.AccountNumber = t.BankAccountNumber)
                If ar Is Nothing Then
                    ar = New AutoRec
                    ars.Add(ar)
                End If
                ar.AccountNumber = t.BankAccountNumber

                ' The lookup repeats for every transaction of an account whose earlier lookup
                ' failed, because the IDs are still unset. It uses the same exactly-one-row rule
                ' as the XML parsers.
                If (ar.AccountID = 0 Or ar.ClientID = 0) Then
                    Dim s As String = "SELECT AccountID, a.ClientID " &
                                      " FROM Accounts a " &
                                      " INNER JOIN Clients c ON c.ClientID = a.ClientID " &
                                      " WHERE BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(ar.AccountNumber, 1, True) & "AND ISNULL(a.IsDeleted, 0) = 0 AND ISNULL(c.IsDeleted, 0) = 0 AND ISNULL(c.InActive, 0) = 0"
                    Dim ds As New DataSet
                    If ldt.SelectFill(s, "Acct", ds, erMsg) Then
                        If ds.Tables("Acct").Rows.Count = 1 Then
                            For Each row As DataRow In ds.Tables("Acct").Rows
                                ar.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"), 0, True)
                                ar.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"), 0, True)
                            Next
                        End If
                    End If
                End If

                Select Case t.TransactionType.ToLower
                    Case "c"
                        Dim arObj As New Common_Objects.AutoRecItem
                        arObj.ItemType = Common_Objects.AutoRecItem.ItemTypes.Deposit
                        ' The amount is read through .Value. If that property has no value, the
                        ' exception aborts the whole file before any account is saved.
                        arObj.CheckAmount = (t.TransactionAmount).Value
                        arObj.ClearedDate = t.TransactionDate
                        arObj.Description = t.TransactionDescription1

                        ar.AutoRecItems.Add(arObj)
                    Case "d"
                        Dim arObj As New Common_Objects.AutoRecItem
                        ' Every debit becomes a Check, whether or not CheckNumber is filled.
                        arObj.ItemType = Common_Objects.AutoRecItem.ItemTypes.Check
                        arObj.CheckNumber = t.CheckNumber
                        arObj.CheckAmount = (t.TransactionAmount).Value
                        arObj.ClearedDate = t.TransactionDate
                        arObj.Description = t.TransactionDescription1

                        ar.AutoRecItems.Add(arObj)
                End Select
            Next

            For Each ar In ars
                ' Only a non-zero ClientID is required. Accounts are saved in first-seen order,
                ' and the first failed Save stops the rest.
                If ar.ClientID <> 0 Then
                    If Not ar.Save(ldt, UserID, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends the same request as GetAllianceAutoRecFile below, but for a fixed account and manager
    ''' ID covering the last 30 days. It saves the reply to filePath.
    ''' </summary>
    Private Function GetAllianceAutoRecFileTest(ByRef ldt As CaliberData.Data, filePath As String, ByRef erMsg As String) As Boolean
        Try
            Dim service As New AllianceAutoRecService.DailyReconciliationService

            Dim accountnumber As String = "333333333"
            ' Despite the names, today is the start of the window, 30 days back, and yesterday is
            ' the current date.
            Dim today As Date = Date.Today.AddDays(-30)
            Dim yesterday As Date = Date.Today
            Dim startDate As String = today.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(today.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(today.Day)
            Dim endDate As String = yesterday.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(yesterday.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(yesterday.Day)
            Dim pmi As String = "PROPERTY_MANAGER_ID"

            Dim xmlstring As String = "<?xml version=""1.0"" encoding=""utf-8"" ?>" &
                "<Daily_Reconciliation_Request xmlns=""http://www.bankofnevada.com/DailyReconciliationRequest""" &
                                " xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""" &
                                " schemaLocation=""http://www.w3.org/2001/XMLSchema-instance"">" &
                                "<PropertyManagerID>" & pmi & "</PropertyManagerID>" &
                                "<FromDate>" & startDate & "</FromDate>" &
                                "<ToDate>" & endDate & "</ToDate>" &
                                "<Account_Id>" & accountnumber & "</Account_Id>" &
                                "</Daily_Reconciliation_Request>"

            Dim s As String = service.GetDailyReconciliation(xmlstring, "PASSWORD_PLACEHOLDER")
            Dim doc As New XmlDocument
            doc.LoadXml(s)
            doc.Save(filePath)


        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function GetAssociationCapitalBankAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, ByRef erMsg As String) As Boolean

        Return True
    End Function
    ''' <summary>
    ''' Builds a namespaced XML request holding the manager ID, the date window and the account
    ''' number, and posts it to the reconciliation web service with Password as a separate argument.
    ''' The XML reply is saved to filePath. Values are concatenated into the request as given, with
    ''' dates formatted year-month-day through Ensure2Digits.
    ''' </summary>
    Public Function GetAllianceAutoRecFile(filePath As String, AccountNumber As String, FromDate As Date, ToDate As Date, PropManagementID As String, Password As String, cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        Try
            Dim service As New AllianceAutoRecService.DailyReconciliationService

            Dim startDate As String = FromDate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(FromDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(FromDate.Day)
            Dim endDate As String = ToDate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(ToDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(ToDate.Day)

            Dim xmlstring As String = "<?xml version=""1.0"" encoding=""utf-8"" ?>" &
                "<Daily_Reconciliation_Request xmlns=""http://www.bankofnevada.com/DailyReconciliationRequest""" &
                                " xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""" &
                                " schemaLocation=""http://www.w3.org/2001/XMLSchema-instance"">" &
                                "<PropertyManagerID>" & PropManagementID & "</PropertyManagerID>" &
                                "<FromDate>" & startDate & "</FromDate>" &
                                "<ToDate>" & endDate & "</ToDate>" &
                                "<Account_Id>" & AccountNumber & "</Account_Id>" &
                                "</Daily_Reconciliation_Request>"
            ' erMsg starts as the request XML plus a line break. On success it is left holding
            ' that text. On failure the exception message is appended after it, so callers must go
            ' by the return value, not by an empty erMsg.
            erMsg = xmlstring & vbCrLf
            ' The endpoint is set here and overrides the one the service proxy was generated with.
            service.Url = "https://www.aafin.com/bankservices/DailyReconciliationService.asmx"

            ' A well-formed error document from the service is saved like any other reply; only a
            ' reply that is not XML fails here.
            Dim s As String = service.GetDailyReconciliation(xmlstring, Password)
            Dim doc As New XmlDocument
            doc.LoadXml(s)
            doc.Save(filePath)

        Catch ex As Exception
            erMsg &= ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Sends a daily reconciliation request through DailyReconciliationClient and saves the XML
    ''' reply to filePath. The request password is not Password itself. It is a seed built from the
    ''' trimmed manager ID, the trimmed Password and ToDate's year, month and day, encrypted by
    ''' EncryptCABPassword with key files found near filePath.
    ''' </summary>
    Public Function GetCABAutoRecFile(filePath As String, AccountNumber As String, FromDate As Date, ToDate As Date, PropManagementID As String, Password As String, cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        Try
            Dim service As New CabAutoRecService.DailyReconciliationClient
            Dim req As New CabAutoRecService.DRRequest
            ' The seed has no separators. For manager ID PM1, password abc and a ToDate in month 3
            ' on day 7, it is PM1, then abc, then the year digits, then 03 and 07 as Ensure2Digits
            ' returns them.
            req.Password = PropManagementID.Trim & Password.Trim & ToDate.Year & xNullFunctions.Ensure2Digits(ToDate.Month) & xNullFunctions.Ensure2Digits(ToDate.Day)
            req.Username = PropManagementID.Trim

            ' DirectoryInfo treats filePath itself as a folder, so Parent is the file's folder and
            ' Parent.Parent the folder above it. For C:\feeds\in\rec.xml, the key files are
            ' C:\feeds\DES.key and C:\feeds\DESIV.key.
            Dim di As New IO.DirectoryInfo(filePath)
            Dim desKeyLocation As String = di.Parent.Parent.FullName & "\DES.key"
            Dim desivKeyLocation As String = di.Parent.Parent.FullName & "\DESIV.key"
            Dim encryptedPassword As String = ""
            ' A missing key file or a bad key size makes EncryptCABPassword return False with
            ' erMsg set, and the request is never sent.
            If Not EncryptCABPassword(req.Password, desKeyLocation, desivKeyLocation, encryptedPassword, erMsg) Then
                Return False
            End If
            req.Password = encryptedPassword

            Dim startDate As String = FromDate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(FromDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(FromDate.Day)
            Dim endDate As String = ToDate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(ToDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(ToDate.Day)

            Dim xmlstring As String = "<?xml version=""1.0"" ?>" &
                                "<Daily_Reconciliation_Request>" &
                                "<PropertyManagerID>" & PropManagementID & "</PropertyManagerID>" &
                                "<FromDate>" & startDate & "</FromDate>" &
                                "<ToDate>" & endDate & "</ToDate>" &
                                "<Account_Id>" & AccountNumber & "</Account_Id>" &
                                "</Daily_Reconciliation_Request>"

            ' This namespaced form replaces the plain request built just above. Each element
            ' carries the d prefix and is followed by a CRLF.
            xmlstring = "<?xml version=""1.0"" ?>" & vbCrLf _
                & "<d:Daily_Reconciliation_Request xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""https://wsdl.cagsoftware.com/XML/FNBA_Daily_Reconciliation_Request.xsd"" xmlns:d=""http://www.fnbaonline.com/XML"">" & vbCrLf _
                & "<d:PropertyManagerID>" & PropManagementID & "</d:PropertyManagerID>" & vbCrLf _
                & "<d:FromDate>" & startDate & "</d:FromDate>" & vbCrLf _
                & "<d:ToDate>" & endDate & "</d:ToDate>" & vbCrLf _
                & "<d:Account_Id>" & AccountNumber & "</d:Account_Id>" & vbCrLf _
                & "</d:Daily_Reconciliation_Request>"

            req.Daily_Reconciliation_Request = xmlstring
            ' Username is reassigned untrimmed, so it ends as PropManagementID exactly as passed,
            ' while the password seed used the trimmed value.
            req.Username = PropManagementID

            ' acceptBD returns the reply as a string. Loading it first means a non-XML reply
            ' throws and no file is written.
            Dim s As String = service.acceptBD(req)
            Dim doc As New XmlDocument
            doc.LoadXml(s)
            doc.Save(filePath)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Repeats GetCABAutoRecFile step for step: the same client type, request layout, key file
    ''' location, password seed and final untrimmed Username. A change to the request format in one
    ''' method is not picked up by the other.
    ''' </summary>
    Public Function GetACBAutoRecFile(filePath As String, AccountNumber As String, FromDate As Date, ToDate As Date, PropManagementID As String, Password As String, cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        Try
            Dim service As New CabAutoRecService.DailyReconciliationClient
            Dim req As New CabAutoRecService.DRRequest
            req.Password = PropManagementID.Trim & Password.Trim & ToDate.Year & xNullFunctions.Ensure2Digits(ToDate.Month) & xNullFunctions.Ensure2Digits(ToDate.Day)
            req.Username = PropManagementID.Trim

            Dim di As New IO.DirectoryInfo(filePath)
            Dim desKeyLocation As String = di.Parent.Parent.FullName & "\DES.key"
            Dim desivKeyLocation As String = di.Parent.Parent.FullName & "\DESIV.key"
            Dim encryptedPassword As String = ""
            If Not EncryptCABPassword(req.Password, desKeyLocation, desivKeyLocation, encryptedPassword, erMsg) Then
                Return False
            End If
            ' The Base64 ciphertext replaces the seed, so the plain seed is never sent.
            req.Password = encryptedPassword

            Dim startDate As String = FromDate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(FromDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(FromDate.Day)
            Dim endDate As String = ToDate.Year & "-" & AlmeVo.xNullFunctions.Ensure2Digits(ToDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(ToDate.Day)

            Dim xmlstring As String = "<?xml version=""1.0"" ?>" &
                                "<Daily_Reconciliation_Request>" &
                                "<PropertyManagerID>" & PropManagementID & "</PropertyManagerID>" &
                                "<FromDate>" & startDate & "</FromDate>" &
                                "<ToDate>" & endDate & "</ToDate>" &
                                "<Account_Id>" & AccountNumber & "</Account_Id>" &
                                "</Daily_Reconciliation_Request>"

            xmlstring = "<?xml version=""1.0"" ?>" & vbCrLf _
                & "<d:Daily_Reconciliation_Request xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""https://wsdl.cagsoftware.com/XML/FNBA_Daily_Reconciliation_Request.xsd"" xmlns:d=""http://www.fnbaonline.com/XML"">" & vbCrLf _
                & "<d:PropertyManagerID>" & PropManagementID & "</d:PropertyManagerID>" & vbCrLf _
                & "<d:FromDate>" & startDate & "</d:FromDate>" & vbCrLf _
                & "<d:ToDate>" & endDate & "</d:ToDate>" & vbCrLf _
                & "<d:Account_Id>" & AccountNumber & "</d:Account_Id>" & vbCrLf _
                & "</d:Daily_Reconciliation_Request>"

            req.Daily_Reconciliation_Request = xmlstring
            req.Username = PropManagementID

            Dim s As String = service.acceptBD(req)
            Dim doc As New XmlDocument
            doc.LoadXml(s)
            ' The saved file is the parsed reply written back out, not the raw text, so its
            ' formatting may differ from what the service sent.
            doc.Save(filePath)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Encrypts stringToEncrypt with TripleDES, using a key and IV read byte for byte from two
    ''' files, and returns Base64 ciphertext in EncryptedString. The provider defaults apply: CBC
    ''' mode with PKCS7 padding. The ciphertext is therefore the UTF-8 length rounded up to the next
    ''' multiple of 8, with a whole extra block when it is already a multiple. A 20-byte or a
    ''' 16-byte seed both give 24 bytes, which Base64 writes as 32 characters.
    ''' </summary>
    Public Shared Function EncryptCABPassword(stringToEncrypt As String, KeyFilePath As String, IVFilePath As String, ByRef EncryptedString As String, ByRef erMsg As String) As Boolean
        Try
            ' FileMode.Open requires the file to exist. A missing file throws
            ' FileNotFoundException, which ends up in erMsg.
            Dim fs As IO.FileStream = New IO.FileStream(KeyFilePath, IO.FileMode.Open)
            ' The array is sized to the whole file, so the key length equals the file length.
            ' TripleDES accepts 16 or 24 bytes, and any other length makes CreateEncryptor throw.
            Dim desKey(CInt(fs.Length - 1)) As Byte

            For x As Integer = 0 To desKey.Length - 1
                desKey(x) = CByte(fs.ReadByte)
            Next
            fs.Flush()
            fs.Close()
            fs.Dispose()

            fs = New IO.FileStream(IVFilePath, IO.FileMode.Open)
            ' The IV file is read the same way. Its length must equal the 8-byte block size for
            ' CreateEncryptor to accept it.
            Dim desIV(CInt(fs.Length - 1)) As Byte

            For i As Integer = 0 To desIV.Length - 1
                desIV(i) = CByte(fs.ReadByte)
            Next
            fs.Flush()
            fs.Close()
            fs.Dispose()

            Dim des As New Security.Cryptography.TripleDESCryptoServiceProvider
            ' UTF-8 is used, so a non-ASCII character in the seed adds more than one byte and can
            ' change the padded length.
            Dim inputStringBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(stringToEncrypt)

            Dim ms As New IO.MemoryStream
            Dim encStream As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(desKey, desIV), System.Security.Cryptography.CryptoStreamMode.Write)

            encStream.Write(inputStringBytes, 0, inputStringBytes.Length)
            ' FlushFinalBlock writes the last padded block. Without it, ms would be missing the
            ' final block of ciphertext.
            encStream.FlushFinalBlock()

            ' ToArray copies the whole buffer regardless of stream position, so all ciphertext
            ' bytes are encoded.
            EncryptedString = Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Reads a reconciliation XML reply and saves one AutoRec per account element. Every one is
    ''' stamped with the ClientID, AccountID and EndDate passed in; nothing is looked up from the
    ''' file. An error root, or any accounterror element, ends the method with False and the error
    ''' text appended to erMsg. Checks become Check items, and bank charges or credits become items
    ''' typed by their code.
    ''' </summary>
    Private Function EvaluateAllianceAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, ClientID As Integer, AccountID As Integer, EndDate As DateTime, UserID As Integer, ByRef erMsg As String) As Boolean

        Try
            Dim doc As New XmlDocument
            doc.Load(filePath)

            Dim root As XmlNode = doc.DocumentElement
            ' Error attributes are appended to erMsg in file order. description goes in as is,
            ' statuscode as Statuscode, the value and a spaced hyphen, and a non-empty
            ' errormessage after a comma and two spaces. For statuscode 7, description Bad account
            ' and errormessage none, the text added is Statuscode: 7  -  Bad account,  none.
            If root.Name.Trim.ToLower = "error" Then
                For Each att As XmlAttribute In root.Attributes
                    If att.Name.Trim.ToLower = "description" Then erMsg &= att.Value
                    If att.Name.Trim.ToLower = "statuscode" Then erMsg &= "Statuscode: " & att.Value & "  -  "
                    If att.Name.Trim.ToLower = "errormessage" Then erMsg &= IIf(att.Value = "", "", ",  " & att.Value)
                Next
                Return False
            End If

            For Each node As XmlNode In root.ChildNodes
                ' An accounterror child stops the method even after earlier account elements were
                ' saved, and account elements after it are never read.
                If node.Name.Trim.ToLower = "accounterror" Then
                    For Each att As XmlAttribute In node.Attributes
                        If att.Name.Trim.ToLower = "description" Then erMsg &= att.Value
                        If att.Name.Trim.ToLower = "statuscode" Then erMsg &= "Statuscode: " & att.Value & "  -  "
                        If att.Name.Trim.ToLower = "errormessage" Then erMsg &= IIf(att.Value = "", "", ",  " & att.Value)
                    Next
                    Return False
                End If

                If node.HasChildNodes AndAlso node.Name.Trim.ToLower = "account" Then
                    'Get generic data
                    Dim ar As New AutoRec
                    For Each att As XmlAttribute In node.Attributes
                        If att.Name.Trim.ToLower = "accountid" Then
                            ' The account number is read but plays no part in which account is
                            ' saved; the parameters decide that.
                            ar.AccountNumber = att.Value
                        End If
                    Next

                    ' endingbalance and any child other than check and bankchargeorcredit produce
                    ' no item.
                    For Each n As XmlNode In node.ChildNodes
                        If n.Name.Trim.ToLower <> "endingbalance" Then
                            If n.Name.Trim.ToLower = "check" Then
                                Dim arObj As New Common_Objects.AutoRecItem
                                arObj.ItemType = Common_Objects.AutoRecItem.ItemTypes.Check
                                For Each fnode As XmlNode In n.ChildNodes
                                    If fnode.Name.Trim.ToLower = "checknumber" Then
                                        arObj.CheckNumber = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    ElseIf fnode.Name.Trim.ToLower = "transactionid" Then
                                        arObj.RefNumber = AlmeVo.xNullFunctions.sNull(fnode.InnerText)
                                    ElseIf fnode.Name.Trim.ToLower = "amount" Then
                                        arObj.CheckAmount = AlmeVo.xNullFunctions.decNull(fnode.InnerText)
                                    ElseIf fnode.Name.Trim.ToLower = "datecleared" Then
                                        ' Any exception while converting the date is swallowed,
                                        ' leaving ClearedDate unset for that item.
                                        Try
                                            arObj.ClearedDate = AlmeVo.xNullFunctions.dNull(fnode.InnerText)
                                        Catch ex As Exception

                                        End Try
                                    ElseIf fnode.Name.Trim.ToLower = "description" Then
                                        arObj.Description = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    End If
                                Next
                                ar.AutoRecItems.Add(arObj)
                            ElseIf n.Name.Trim.ToLower = "bankchargeorcredit" Then
                                Dim arObj As New Common_Objects.AutoRecItem
                                ' Deposit is only the starting type; a code child below replaces
                                ' it, with Deposit_ACH even for a code not in the table.
                                arObj.ItemType = Common_Objects.AutoRecItem.ItemTypes.Deposit

                                For Each fnode As XmlNode In n.ChildNodes
                                    If fnode.Name.Trim.ToLower = "transactionid" Then
                                        arObj.RefNumber = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    ElseIf fnode.Name.Trim.ToLower = "amount" Then
                                        arObj.CheckAmount = AlmeVo.xNullFunctions.decNull(fnode.InnerText)
                                    ElseIf fnode.Name.Trim.ToLower = "datecleared" Then
                                        Try
                                            arObj.ClearedDate = AlmeVo.xNullFunctions.dNull(fnode.InnerText)
                                        Catch ex As Exception

                                        End Try
                                    ElseIf fnode.Name.Trim.ToLower = "description" Then
                                        arObj.Description = AlmeVo.xNullFunctions.sNull(fnode.InnerText).Trim
                                    ElseIf fnode.Name.Trim.ToLower = "code" Then
                                        ' A code always sets the type but fills Description only
                                        ' while it is still empty. With code 33 and no description
                                        ' child, the text becomes Overdraft Charge. A description
                                        ' child after the code overwrites that text; one before it
                                        ' with text is kept.
                                        arObj.ItemType = GetItemTypeByAllianceBankCode(AlmeVo.xNullFunctions.iNull(fnode.InnerText))
                                        If arObj.Description = "" Then arObj.Description = GetItemTextByAllianceBankCode(AlmeVo.xNullFunctions.iNull(fnode.InnerText))
                                    End If
                                Next
                                ar.AutoRecItems.Add(arObj)
                            End If
                        End If
                    Next
                    ' These values come from the caller for every account element, so a file
                    ' listing several accounts saves them all against the same AccountID.
                    ar.ClientID = ClientID
                    ar.AccountID = AccountID
                    ar.EndDate = EndDate

                    ' Save runs as each account is parsed, so one failure returns False after
                    ' earlier accounts were already saved.
                    If Not ar.Save(ldt, UserID, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Parses a comma-delimited file of numbered records ending in slashes. Record 2 sets the
    ''' statement date, 3 opens or resumes an account, 16 adds an item, and 49 or 98 close the
    ''' account. Closed accounts are then matched to IDs by bank account number and optionally
    ''' filtered to clntIDs. Each one with both IDs and at least one item is saved under user ID
    ''' -99; UserID is not passed on.
    ''' </summary>
    Private Function EvaluateAssocCapitalBankAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, clntIDs As List(Of Integer), ByRef erMsg As String) As Boolean
        'This function uses a slightly different import method than the other imports due to the structure of the file
        Try
            'Open the file for reading and strip out any line breaks
            Dim s As String = IO.File.ReadAllText(filePath)
            'Remove all line breaks within a line
            s = s.Replace("/88", "")
            'Adjust the line break and comma for records that start with "16"
            s = s.Replace(vbCrLf & "16", vbCrLf & "/16")

            ' Only 16 records are sure to start a piece cleanly, thanks to the replace above.
            ' Other record codes may carry the preceding line break in their first field.
            Dim lines() As String = s.Split("/"c)

            Dim recs As New ArrayList

            Dim ar As Common_Objects.AutoRec = Nothing

            Dim endDate As Date

            For l As Int32 = 0 To lines.Length - 1
                ' Every piece is split on commas; the record code is always the first field, and
                ' the positions used below are counted from it.
                Dim atrs() As String = lines(l).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 1
                            'BOF indicator - open new document
                        Case 2
                            ' The fifth field is read as two-digit year, month and day, with 2000
                            ' added to the year, so a value starting 19 gives year 2019. A short
                            ' or non-numeric field throws and aborts the file.
                            endDate = New DateTime(CInt(atrs(4).Substring(0, 2)) + 2000, CInt(atrs(4).Substring(2, 2)), CInt(atrs(4).Substring(4, 2)))
                            ' An eighth field of 1 or 2 moves the date back one day. That date is
                            ' used for every account opened and every item read until the next
                            ' record 2.
                            Select Case CInt(AlmeVo.xNullFunctions.iNull(atrs(7)))
                                Case 1, 2
                                    endDate = endDate.AddDays(-1)
                            End Select
                            'Find out if a record exists for this account
                        Case 3
                            ' An account still open is moved to recs first. A 3 record whose
                            ' account number is already in recs resumes that AutoRec with its
                            ' first EndDate kept. If several entries match, the last one wins.
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                            For Each autorec As Object In recs
                                Dim cur As Common_Objects.AutoRec = CType(autorec, Common_Objects.AutoRec)
                                If cur.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1)) Then
                                    ar = cur
                                End If
                            Next
                            If ar Is Nothing Then
                                ar = New Common_Objects.AutoRec
                                ar.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1))
                                ar.EndDate = endDate
                            End If
                        Case 16
                            Dim rtNum As String = AlmeVo.xNullFunctions.sNull(atrs(1))
                            Dim amount As String = AlmeVo.xNullFunctions.sNull(atrs(2))
                            Dim includesCredit As String = AlmeVo.xNullFunctions.sNull(atrs(3))
                            Dim includesDebit As String = AlmeVo.xNullFunctions.sNull(atrs(4))
                            Dim sequence As String = AlmeVo.xNullFunctions.sNull(atrs(5))
                            Dim text As String = AlmeVo.xNullFunctions.sNull(atrs(6))
                            Dim newObj As New Common_Objects.AutoRecItem
                            ' Amounts are whole cents, so 12345 becomes 123.45. An empty or
                            ' non-numeric amount makes CDec throw and aborts the file.
                            newObj.CheckAmount = CDec(amount) / 100
                            ' The sequence field fills CheckNumber and the type code fills
                            ' RefNumber, for deposits as well as checks.
                            newObj.CheckNumber = AlmeVo.xNullFunctions.iNull(sequence)
                            newObj.ClearedDate = endDate
                            newObj.Description = text
                            ' Codes 399 and 115 become deposits and 451 a check; any other code
                            ' leaves ItemType unset here. The later parsers also map 301 and 475.
                            Select Case AlmeVo.xNullFunctions.iNull(rtNum)
                                Case 399
                                    newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                Case 451
                                    newObj.ItemType = AutoRecItem.ItemTypes.Check
                                Case 115
                                    newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                            End Select
                            newObj.RefNumber = rtNum
                            ' A 16 record before any 3 record, or after 49 or 98 closed the
                            ' account, finds ar Nothing, and the Add throws.
                            ar.AutoRecItems.Add(newObj)
                        Case 88
                        Case 49
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 98
                            If ar IsNot Nothing Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 99

                    End Select
                End If
            Next

            Dim q As String = ""

            Dim computedaccts As New ArrayList
            For Each obj As Object In recs
                Dim cur As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                ' One lookup is made per distinct account number. A second entry with the same
                ' number skips the lookup and keeps unset IDs, so it fails the save check.
                If computedaccts.Contains(cur.AccountNumber) = False Then
                    computedaccts.Add(cur.AccountNumber)
                    'At this point, we should look up and save the account and client IDs to the autorec
                    q = "SELECT AccountID, ClientID FROM Accounts WHERE Isdeleted = 0 AND BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(cur.AccountNumber, 1, True)
                    Dim ds As New DataSet
                    ' A failed query returns False at once, with nothing saved yet.
                    If Not ldt.SelectFill(q, "Account", ds, erMsg) Then
                        Return False
                    Else
                        For Each row As DataRow In ds.Tables("Account").Rows
                            cur.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"))
                            cur.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"))
                            Exit For
                        Next
                    End If
                End If
            Next

            ' Nothing means no filter, and an empty list removes every account. The test runs
            ' after the lookups, so an account outside the list still costs a query.
            If clntIDs IsNot Nothing Then
                Dim tempArList As New ArrayList
                For Each cur As Common_Objects.AutoRec In recs
                    If clntIDs.Contains(cur.ClientID) = True Then
                        tempArList.Add(cur)
                    End If
                Next
                recs = tempArList
            End If

            'Save each auto-rec
            For Each obj As Object In recs
                Dim a As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                ' All three conditions must hold; an account that resolved but collected no items
                ' is skipped without error.
                If (a.ClientID > 0 And a.AccountID > 0 AndAlso a.AutoRecItems.Count > 0) Then
                    If Not a.Save(ldt, -99, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = filePath & ex.Message
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Parses a BAI2-style file in two passes. First, slashes become line breaks and the lines are
    ''' rebuilt so each 88 continuation is appended to the record before it. Then the records are
    ''' handled as in the slash-delimited parser above: per-account AutoRecs are built, looked up,
    ''' filtered and saved under user ID -99. This version also maps type codes 301 and 475 and
    ''' wraps any detail-record failure in an exception quoting the record.
    ''' </summary>
    Private Function EvaluateBBAndTAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, clntIDs As List(Of Integer), ByRef erMsg As String) As Boolean
        'This function uses a slightly different import method than the other imports due to the structure of the file
        Try
            'Open the file for reading
            Dim s As String = IO.File.ReadAllText(filePath)
            ' Every slash becomes a line break, including one inside a text field, which moves the
            ' rest of that text onto a line of its own.
            s = s.Replace("/", vbCrLf)

            ' Splitting on CR and LF separately turns each CRLF into an empty entry between
            ' records. Those blank entries are expected to land in the 0 case below.
            Dim lines() As String = s.Split(New Char() {ControlChars.Cr, ControlChars.Lf})

            Dim recs As New ArrayList

            Dim ar As Common_Objects.AutoRec = Nothing

            Dim endDate As Date


            Dim newlines As New ArrayList
            Dim x As String = ""
            ' x holds the record being assembled. A line whose code is neither 0 nor 88 flushes x
            ' to newlines and starts a new one, while 88 lines extend it. A 0 line changes
            ' neither, so a continuation after a blank still joins the earlier record.
            For l As Int32 = 0 To lines.Length - 1
                Dim atrs() As String = lines(l).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 0
                            'do nothing skip
                        Case 88
                            ' TrimStart removes the leading 8 characters, so 88,REF-123 becomes
                            ' ,REF-123. Appended to 16,451,5000,,,,CHECK, it gives
                            ' 16,451,5000,,,,CHECK,REF-123.
                            x &= lines(l).TrimStart("8").Trim
                        Case Else
                            If x.Trim <> "" Then
                                newlines.Add(x.Trim)
                            End If
                            If lines(l).Trim <> "" Then
                                x = lines(l).Trim
                            End If
                    End Select
                End If
            Next
            ' The last assembled record has no following line to flush it, so it is added here.
            If x <> "" Then newlines.Add(x)

            For l As Int32 = 0 To newlines.Count - 1
                Dim atrs() As String = CStr(newlines(l)).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 1
                            'BOF indicator - open new document
                        Case 2
                            ' The date is read from the fifth field as two-digit year, month and
                            ' day, plus 2000 years. An eighth field of 1 or 2 then moves it back a
                            ' day.
                            endDate = New DateTime(CInt(atrs(4).Substring(0, 2)) + 2000, CInt(atrs(4).Substring(2, 2)), CInt(atrs(4).Substring(4, 2)))
                            Select Case CInt(AlmeVo.xNullFunctions.iNull(atrs(7)))
                                Case 1, 2
                                    endDate = endDate.AddDays(-1)
                            End Select
                            'Find out if a record exists for this account
                        Case 3
                            ' Switching accounts moves the open AutoRec into recs unless it is
                            ' already there. A repeated account number resumes its earlier
                            ' AutoRec.
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                            For Each autorec As Object In recs
                                Dim cur As Common_Objects.AutoRec = CType(autorec, Common_Objects.AutoRec)
                                If cur.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1)) Then
                                    ar = cur
                                End If
                            Next
                            If ar Is Nothing Then
                                ar = New Common_Objects.AutoRec
                                ar.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1))
                                ar.EndDate = endDate
                            End If
                        Case 16
                            Try
                                Dim rtNum As String = AlmeVo.xNullFunctions.sNull(atrs(1))
                                Dim amount As String = AlmeVo.xNullFunctions.sNull(atrs(2))
                                Dim includesCredit As String = AlmeVo.xNullFunctions.sNull(atrs(3))
                                Dim includesDebit As String = AlmeVo.xNullFunctions.sNull(atrs(4))
                                Dim sequence As String = AlmeVo.xNullFunctions.sNull(atrs(5))
                                Dim text As String = AlmeVo.xNullFunctions.sNull(atrs(6))
                                Dim newObj As New Common_Objects.AutoRecItem
                                ' The amount field is in cents: 5000 gives 50.00, and 75 gives
                                ' 0.75.
                                newObj.CheckAmount = CDec(amount) / 100
                                newObj.CheckNumber = AlmeVo.xNullFunctions.iNull(sequence)
                                newObj.ClearedDate = endDate
                                newObj.Description = text
                                ' Codes 399, 115 and 301 become deposits and 451 and 475 checks.
                                ' Other codes leave ItemType unset, and RefNumber still records
                                ' the code.
                                Select Case AlmeVo.xNullFunctions.iNull(rtNum)
                                    Case 399
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 451
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                    Case 115
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 301
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 475
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                End Select
                                newObj.RefNumber = rtNum
                                ar.AutoRecItems.Add(newObj)
                            Catch ex As Exception
                                ' The wrapper keeps the original as InnerException, but the caller
                                ' sees only the wrapper's Message, which quotes the assembled
                                ' record.
                                Throw New Exception("Unable to read detail record: " & CStr(newlines(l)), ex)
                            End Try

                        Case 88
                        Case 49
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 98
                            ' A 98 record closes the open account and sets ar to Nothing, so a 16
                            ' record must be preceded by a new 3 record.
                            If ar IsNot Nothing Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 99

                    End Select
                End If
            Next

            Dim q As String = ""

            Dim computedaccts As New ArrayList
            For Each obj As Object In recs
                Dim cur As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If computedaccts.Contains(cur.AccountNumber) = False Then
                    computedaccts.Add(cur.AccountNumber)
                    'At this point, we should look up and save the account and client IDs to the autorec
                    q = "SELECT AccountID, ClientID FROM Accounts WHERE Isdeleted = 0 AND BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(cur.AccountNumber, 1, True)
                    Dim ds As New DataSet
                    If Not ldt.SelectFill(q, "Account", ds, erMsg) Then
                        Return False
                    Else
                        For Each row As DataRow In ds.Tables("Account").Rows
                            cur.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"))
                            cur.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"))
                            Exit For
                        Next
                    End If
                End If
            Next

            ' When clntIDs is not Nothing, only accounts whose looked-up ClientID it contains stay
            ' in recs; an empty list leaves nothing to save.
            If clntIDs IsNot Nothing Then
                Dim tempArList As New ArrayList
                For Each cur As Common_Objects.AutoRec In recs
                    If clntIDs.Contains(cur.ClientID) = True Then
                        tempArList.Add(cur)
                    End If
                Next
                recs = tempArList
            End If

            'Save each auto-rec
            For Each obj As Object In recs
                Dim a As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If (a.ClientID > 0 And a.AccountID > 0 AndAlso a.AutoRecItems.Count > 0) Then
                    ' Saves use user ID -99 whatever UserID was passed. The first failure returns
                    ' False after earlier accounts were saved.
                    If Not a.Save(ldt, -99, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = filePath & ex.Message
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Matches the parser above step for step: slashes become line breaks, 88 lines are merged, the
    ''' record codes and type map are the same, including 301 and 475, and the lookup, client filter
    ''' and saves under user ID -99 follow. The two must be changed together to stay alike.
    ''' </summary>
    Private Function EvaluateUSBankAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, clntIDs As List(Of Integer), ByRef erMsg As String) As Boolean
        'This function uses a slightly different import method than the other imports due to the structure of the file
        Try
            'Open the file for reading
            Dim s As String = IO.File.ReadAllText(filePath)
            s = s.Replace("/", vbCrLf)

            ' Each CRLF yields an empty entry, and lone CR or LF characters also split records.
            Dim lines() As String = s.Split(New Char() {ControlChars.Cr, ControlChars.Lf})

            Dim recs As New ArrayList

            Dim ar As Common_Objects.AutoRec = Nothing

            Dim endDate As Date


            Dim newlines As New ArrayList
            Dim x As String = ""
            For l As Int32 = 0 To lines.Length - 1
                Dim atrs() As String = lines(l).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 0
                            'do nothing skip
                        Case 88
                            ' Continuation text, with its leading 8s removed, is appended to the
                            ' pending record. The first field of each continuation therefore
                            ' becomes a new comma-separated field of that record.
                            x &= lines(l).TrimStart("8").Trim
                        Case Else
                            If x.Trim <> "" Then
                                newlines.Add(x.Trim)
                            End If
                            If lines(l).Trim <> "" Then
                                x = lines(l).Trim
                            End If
                    End Select
                End If
            Next
            ' Flushes the final assembled record, which has no later line to trigger it.
            If x <> "" Then newlines.Add(x)

            For l As Int32 = 0 To newlines.Count - 1
                Dim atrs() As String = CStr(newlines(l)).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 1
                            'BOF indicator - open new document
                        Case 2
                            ' A record 2 sets the date given to new accounts and to every item
                            ' until the next record 2. It is read as two-digit year, month and
                            ' day, with a one-day step back for an eighth field of 1 or 2.
                            endDate = New DateTime(CInt(atrs(4).Substring(0, 2)) + 2000, CInt(atrs(4).Substring(2, 2)), CInt(atrs(4).Substring(4, 2)))
                            Select Case CInt(AlmeVo.xNullFunctions.iNull(atrs(7)))
                                Case 1, 2
                                    endDate = endDate.AddDays(-1)
                            End Select
                            'Find out if a record exists for this account
                        Case 3
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                            For Each autorec As Object In recs
                                Dim cur As Common_Objects.AutoRec = CType(autorec, Common_Objects.AutoRec)
                                ' The last entry in recs with a matching number is resumed. A new
                                ' AutoRec takes the current statement date as its EndDate.
                                If cur.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1)) Then
                                    ar = cur
                                End If
                            Next
                            If ar Is Nothing Then
                                ar = New Common_Objects.AutoRec
                                ar.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1))
                                ar.EndDate = endDate
                            End If
                        Case 16
                            Try
                                Dim rtNum As String = AlmeVo.xNullFunctions.sNull(atrs(1))
                                Dim amount As String = AlmeVo.xNullFunctions.sNull(atrs(2))
                                Dim includesCredit As String = AlmeVo.xNullFunctions.sNull(atrs(3))
                                Dim includesDebit As String = AlmeVo.xNullFunctions.sNull(atrs(4))
                                Dim sequence As String = AlmeVo.xNullFunctions.sNull(atrs(5))
                                Dim text As String = AlmeVo.xNullFunctions.sNull(atrs(6))
                                Dim newObj As New Common_Objects.AutoRecItem
                                ' Cents to currency: 12345 becomes 123.45. A blank amount throws
                                ' and is rethrown quoting the record.
                                newObj.CheckAmount = CDec(amount) / 100
                                newObj.CheckNumber = AlmeVo.xNullFunctions.iNull(sequence)
                                newObj.ClearedDate = endDate
                                newObj.Description = text
                                Select Case AlmeVo.xNullFunctions.iNull(rtNum)
                                    Case 399
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 451
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                    Case 115
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 301
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 475
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                End Select
                                newObj.RefNumber = rtNum
                                ' ar is Nothing when no 3 record opened an account, or after 49 or
                                ' 98 closed it; the Add then throws.
                                ar.AutoRecItems.Add(newObj)
                            Catch ex As Exception
                                Throw New Exception("Unable to read detail record: " & CStr(newlines(l)), ex)
                            End Try

                        Case 88
                        Case 49
                            ' A 49 record moves the open account into recs, with the duplicate
                            ' check, and leaves no account open.
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 98
                            If ar IsNot Nothing Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 99

                    End Select
                End If
            Next

            Dim q As String = ""

            Dim computedaccts As New ArrayList
            For Each obj As Object In recs
                Dim cur As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If computedaccts.Contains(cur.AccountNumber) = False Then
                    computedaccts.Add(cur.AccountNumber)
                    'At this point, we should look up and save the account and client IDs to the autorec
                    q = "SELECT AccountID, ClientID FROM Accounts WHERE Isdeleted = 0 AND BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(cur.AccountNumber, 1, True)
                    Dim ds As New DataSet
                    If Not ldt.SelectFill(q, "Account", ds, erMsg) Then
                        Return False
                    Else
                        For Each row As DataRow In ds.Tables("Account").Rows
                            cur.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"))
                            cur.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"))
                            Exit For
                        Next
                    End If
                End If
            Next

            If clntIDs IsNot Nothing Then
                Dim tempArList As New ArrayList
                For Each cur As Common_Objects.AutoRec In recs
                    ' ClientID is compared after lookup, so an account that did not resolve has no
                    ' ClientID in the list and is dropped.
                    If clntIDs.Contains(cur.ClientID) = True Then
                        tempArList.Add(cur)
                    End If
                Next
                recs = tempArList
            End If

            'Save each auto-rec
            For Each obj As Object In recs
                Dim a As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If (a.ClientID > 0 And a.AccountID > 0 AndAlso a.AutoRecItems.Count > 0) Then
                    ' Saved with user ID -99; the UserID argument is not used for these saves.
                    If Not a.Save(ldt, -99, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = filePath & ex.Message
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Maps a numeric bank transaction code to an item type. Codes 3 to 23, 801 and 804 give
    ''' Deposit_ACH, and the other listed codes give Payment_ACH. Any unlisted code, such as 54, 62
    ''' or 0, falls through to Deposit_ACH. It covers the same codes as
    ''' GetItemTextByAllianceBankCode, so a code added here needs adding there too.
    ''' </summary>
    Private Function GetItemTypeByAllianceBankCode(code As Int32) As Common_Objects.AutoRecItem.ItemTypes
        Select Case code
            Case 3 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Remote Deposit
            Case 4 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Lockbox Deposit
            Case 5 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'GFX Book Transfer - CR
            Case 6 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Courier Deposit
            Case 7 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Telephone Transfer Request
            Case 8 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Deposit - Reopen
            Case 9 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Deposit
            Case 10 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Wire Transfer
            Case 11 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'PreAuthorized Credit
            Case 12 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Credit Memo
            Case 13 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Manual Direct Deposit
            Case 14 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Redeposited Item
            Case 15 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Miscellaneous Credit
            Case 16 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Phone Transfer Credit
            Case 17 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Courier Deposit
            Case 18 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Refunded Bank Charges
            Case 19 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Refunded Check Printing Charges
            Case 20 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Deposit Correction
            Case 21 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Deposit from DDA Loan (Advance)
            Case 22 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Interest Paid-Manual
            Case 23 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Interest Accrual Increase
            Case 24 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Interest Accrual Decrease
            Case 25 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Finance Charge Decrease
            Case 26 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Principal Only Payment
            Case 27 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Interest Only Payment
            Case 28 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Loan Advance
            Case 29 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Loan Advance
            Case 30 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Finance Charge
            Case 31 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Regular Payment
            Case 32 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Payoff
            Case 33 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Overdraft Charge
            Case 34 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Check Handling Charge
            Case 35 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Federal Withholding
            Case 36 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'State Withholding
            Case 37 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Miscellaneous Debit
            Case 38 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Deposited Items Returned
            Case 39 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'MC/Visa Charge Back
            Case 40 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Wire Transfer
            Case 41 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Imma Withdrawl
            Case 42 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'DDA Miscellaneous Debit
            Case 43 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Check - Officer Approved
            Case 44 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Manual Loan Payment
            Case 45 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Pay First Check
            Case 46 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'A C H
            Case 47 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Phone Transfer Debit
            Case 48 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'ATM
            Case 49 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Deposit Correction
            Case 50 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'P.O.S.
            Case 51 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Check - Transit
            Case 52 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Check - Pay Last
            Case 53 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Manual Service Charge
            Case 55 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Manual Service Charge
            Case 56 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Client Defined - ATM S/C
            Case 57 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Client Defined - EIM S/C
            Case 58 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Client Defined - Other
            Case 59 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Client Defined - Non Taxable
            Case 60 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Telephone Transfer Request
            Case 61 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Closing Withdrawal
            Case 69 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Check Advance
            Case 80 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Purchase Cashiers Check Fee
            Case 81 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Domestic Wire xfer fee
            Case 82 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Foreign Wire xfer fee
            Case 83 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Collections Fee
            Case 84 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Levies Fee
            Case 85 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Garnishment Fee
            Case 86 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Executions Fee
            Case 87 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Clark County Recording Fee
            Case 88 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'GFX Book Transfer - DR
            Case 89 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Premature act. Closed Fee
            Case 91 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Depository Zipper Bag Fee
            Case 92 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Research Fee
            Case 93 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Photo Copy Fee
            Case 94 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Check Printing Fees
            Case 95 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Stop Payment Fee
            Case 96 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Safe Deposit Box Payment
            Case 97 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Dormant Account Service Charge
            Case 98 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Deposited Item Return Fee
            Case 99 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Overdraft Charge
            Case 543 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'ACH Return Fee
            Case 801 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Auto Transfer from Checking
            Case 802 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Transfer to Checking
            Case 804 : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH 'Interest
            Case 805 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Federal Withholding
            Case 806 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Recurring Charge
            Case 807 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Service Charge
            Case 810 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Finance Charge
            Case 812 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Advance
            Case 813 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Loan Payment
            Case 814 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Payment - Automatic
            Case 817 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Transfer to Checking
            Case 818 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Transfer to Savings
            Case 819 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Service Charge
            Case 820 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH ' Auto Sales Tax
            Case 822 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Federal Withholding
            Case 823 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'State Withholding
            Case 824 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto OD Interest
            Case 825 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto FDIC Charge
            Case 827 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Loan Payment
            Case 828 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Transfer to Ext Account
            Case 829 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Transfer Charge
            Case 830 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto Sales Tax
            Case 861 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Auto State Withholding
            Case 863 : Return Common_Objects.AutoRecItem.ItemTypes.Payment_ACH 'Overdraft Charge
            Case Else : Return Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH
        End Select
    End Function

    ''' <summary>
    ''' Returns the display text for a code. Unlisted codes give an empty string, so an item whose
    ''' file had no description keeps an empty Description. The 820 entry begins with a space.
    ''' </summary>
    Private Function GetItemTextByAllianceBankCode(code As Int32) As String
        Select Case code
            Case 3 : Return "Remote Deposit"
            Case 4 : Return "Lockbox Deposit"
            Case 5 : Return "GFX Book Transfer - CR"
            Case 6 : Return "Courier Deposit"
            Case 7 : Return "Telephone Transfer Request"
            Case 8 : Return "Deposit - Reopen"
            Case 9 : Return "Deposit"
            Case 10 : Return "Wire Transfer"
            Case 11 : Return "PreAuthorized Credit"
            Case 12 : Return "Credit Memo"
            Case 13 : Return "Manual Direct Deposit"
            Case 14 : Return "Redeposited Item"
            Case 15 : Return "Miscellaneous Credit"
            Case 16 : Return "Phone Transfer Credit"
            Case 17 : Return "Courier Deposit"
            Case 18 : Return "Refunded Bank Charges"
            Case 19 : Return "Refunded Check Printing Charges"
            Case 20 : Return "Deposit Correction"
            Case 21 : Return "Deposit from DDA Loan (Advance)"
            Case 22 : Return "Interest Paid-Manual"
            Case 23 : Return "Interest Accrual Increase"
            Case 24 : Return "Interest Accrual Decrease"
            Case 25 : Return "Finance Charge Decrease"
            Case 26 : Return "Principal Only Payment"
            Case 27 : Return "Interest Only Payment"
            Case 28 : Return "Loan Advance"
            Case 29 : Return "Loan Advance"
            Case 30 : Return "Finance Charge"
            Case 31 : Return "Regular Payment"
            Case 32 : Return "Payoff"
            Case 33 : Return "Overdraft Charge"
            Case 34 : Return "Check Handling Charge"
            Case 35 : Return "Federal Withholding"
            Case 36 : Return "State Withholding"
            Case 37 : Return "Miscellaneous Debit"
            Case 38 : Return "Deposited Items Returned"
            Case 39 : Return "MC/Visa Charge Back"
            Case 40 : Return "Wire Transfer"
            Case 41 : Return "Imma Withdrawl"
            Case 42 : Return "DDA Miscellaneous Debit"
            Case 43 : Return "Check - Officer Approved"
            Case 44 : Return "Manual Loan Payment"
            Case 45 : Return "Pay First Check"
            Case 46 : Return "A C H"
            Case 47 : Return "Phone Transfer Debit"
            Case 48 : Return "ATM"
            Case 49 : Return "Deposit Correction"
            Case 50 : Return "P.O.S."
            Case 51 : Return "Check - Transit"
            Case 52 : Return "Check - Pay Last"
            Case 53 : Return "Manual Service Charge"
            Case 55 : Return "Manual Service Charge"
            Case 56 : Return "Client Defined - ATM S/C"
            Case 57 : Return "Client Defined - EIM S/C"
            Case 58 : Return "Client Defined - Other"
            Case 59 : Return "Client Defined - Non Taxable"
            Case 60 : Return "Telephone Transfer Request"
            Case 61 : Return "Closing Withdrawal"
            Case 69 : Return "Check Advance"
            Case 80 : Return "Purchase Cashiers Check Fee"
            Case 81 : Return "Domestic Wire xfer fee"
            Case 82 : Return "Foreign Wire xfer fee"
            Case 83 : Return "Collections Fee"
            Case 84 : Return "Levies Fee"
            Case 85 : Return "Garnishment Fee"
            Case 86 : Return "Executions Fee"
            Case 87 : Return "Clark County Recording Fee"
            Case 88 : Return "GFX Book Transfer - DR"
            Case 89 : Return "Premature act. Closed Fee"
            Case 91 : Return "Depository Zipper Bag Fee"
            Case 92 : Return "Research Fee"
            Case 93 : Return "Photo Copy Fee"
            Case 94 : Return "Check Printing Fees"
            Case 95 : Return "Stop Payment Fee"
            Case 96 : Return "Safe Deposit Box Payment"
            Case 97 : Return "Dormant Account Service Charge"
            Case 98 : Return "Deposited Item Return Fee"
            Case 99 : Return "Overdraft Charge"
            Case 543 : Return "ACH Return Fee"
            Case 801 : Return "Auto Transfer from Checking"
            Case 802 : Return "Auto Transfer to Checking"
            Case 804 : Return "Interest"
            Case 805 : Return "Federal Withholding"
            Case 806 : Return "Recurring Charge"
            Case 807 : Return "Auto Service Charge"
            Case 810 : Return "Finance Charge"
            Case 812 : Return "Advance"
            Case 813 : Return "Auto Loan Payment"
            Case 814 : Return "Payment - Automatic"
            Case 817 : Return "Auto Transfer to Checking"
            Case 818 : Return "Auto Transfer to Savings"
            Case 819 : Return "Auto Service Charge"
            Case 820 : Return " Auto Sales Tax"
            Case 822 : Return "Federal Withholding"
            Case 823 : Return "State Withholding"
            Case 824 : Return "Auto OD Interest"
            Case 825 : Return "Auto FDIC Charge"
            Case 827 : Return "Auto Loan Payment"
            Case 828 : Return "Transfer to Ext Account"
            Case 829 : Return "Auto Transfer Charge"
            Case 830 : Return "Auto Sales Tax"
            Case 861 : Return "Auto State Withholding"
            Case 863 : Return "Overdraft Charge"
            Case Else : Return ""
        End Select
    End Function
    Private Function EvaluateGENERICAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, ByRef erMsg As String) As Boolean

        Return True
    End Function
    ''' <summary>
    ''' Imports transactions for every bank flagged for advanced integration. Each bank's API code
    ''' and password are read, its transactions for the window are fetched through
    ''' QUAVENO.Integration, and all are merged into one AutoRec list per account by
    ''' ProcessQUAVENOTransactions. Accounts that received items are then saved. The list is shared
    ''' across banks, so an account number seen under two banks collects its items in one record.
    ''' Only clients in listClientIDs are kept, unless that list is empty.
    ''' </summary>
    Public Function GetDataVaultAutoRecData(cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, listClientIDs As List(Of Int32), FromDate As Date, ToDate As Date, ByRef eMsg As String) As Boolean
        ' eMsg doubles as a progress marker. Each step overwrites it with its number, so a failure
        ' report starts with the last step reached. It is cleared once the bank list is built.
        eMsg = "1"
        Dim BankSettings As New List(Of Common_Objects.PPBIAPISetting)
        Dim dtb As New DataSet
        eMsg = "2"
        ' The connection is created once per instance and then reused, so on later calls the
        ' connection arguments are ignored.
        If mDT Is Nothing Then mDT = New CaliberData.Data(cnString, wsURL, cnType)
        eMsg = "3"
        Dim q As String = ""
        q = "SELECT BankID, PPBIAPICode, PPBIPWD FROM Banks WHERE UseAdvancedIntegration = 1"
        eMsg = "4"
        ' On a failed query eMsg ends as 5, replacing any text SelectFill left in it.
        If mDT.SelectFill(q, "B", dtb, eMsg) Then
            eMsg = "6"
            For Each row As DataRow In dtb.Tables("B").Rows
                eMsg = "7"
                Dim cur As New Common_Objects.PPBIAPISetting(row)
                eMsg = "8"
                ' Banks missing either value are skipped without notice; And evaluates both tests.
                If cur.PPBIAPICode <> "" And cur.QUAVENOPassword <> "" Then
                    eMsg = "9"
                    BankSettings.Add(cur)
                End If
            Next
        Else
            eMsg = "5"
            Return False
        End If
        eMsg = ""

        Try
            eMsg = "10"
            Dim listArs As New List(Of Common_Objects.AutoRec)
            eMsg = "11"
            For Each bs As Common_Objects.PPBIAPISetting In BankSettings
                eMsg = "12"
                ' Each bank gets its own client, with an empty group and the bank's API code as
                ' the user.
                Dim API As QUAVENO.Integration = New QUAVENO.Integration("", bs.PPBIAPICode, bs.QUAVENOPassword)
                eMsg = "13"
                eMsg = "14"
                ' An empty account number is passed. A Nothing result returns False, with eMsg as
                ' GetTransactions left it, and banks not yet reached are not queried.
                Dim listTrans As List(Of Common_Objects.QUAVENOTransaction) = API.GetTransactions("", FromDate, ToDate, eMsg)
                If listTrans Is Nothing Then Return False
                eMsg = "15"
                ' listArs accumulates across banks, and the duplicate check in
                ' ProcessQUAVENOTransactions reads mDT, which is set above.
                ProcessQUAVENOTransactions(listClientIDs, listArs, listTrans, mDT)
                eMsg = "16"
            Next
            eMsg = "17"
            For Each ar As Common_Objects.AutoRec In listArs
                eMsg = "18"
                ' Accounts that collected no items, for example because every transaction was
                ' already stored, are not saved.
                If ar.AutoRecItems.Count > 0 Then
                    eMsg = "19"
                    ' ToShortDateString gives text that is converted back to a Date. This keeps
                    ' the date, drops the time of day and relies on the current culture's short
                    ' date format both ways.
                    ar.EndDate = ToDate.ToShortDateString
                    eMsg = "20"
                    ' Without a global user the save is attributed to user ID -1.
                    Dim userId As Integer = -1
                    If SharedObjects.Globals.gUsr IsNot Nothing Then
                        userId = SharedObjects.Globals.gUsr.RefID
                    End If
                    If Not ar.Save(mDT, userId, eMsg) Then Return False
                End If
            Next
            Return True
        Catch ex As Exception
            ' The handler appends the message, the stack trace and the full exception text after
            ' the progress marker, separated by line breaks.
            If eMsg <> "" Then eMsg &= vbNewLine
            eMsg &= ex.Message
            eMsg &= vbCrLf & ex.StackTrace
            eMsg &= vbCrLf & ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Imports transactions for one bank account. GetPPBIAPIInfo supplies the API group, user and
    ''' password for AccountID. The account's transactions for the window are fetched, and each
    ''' resulting AutoRec is saved, with its item count added to count. The passed connection
    ''' replaces mDT, so later instance calls use it as well. Missing API settings return False with
    ''' a message, and any exception resets count to 0.
    ''' </summary>
    Public Function GetDataVaultAutoRecDataForAccountID(ByRef ldt As CaliberData.Data, AccountID As Integer, AccountNumber As String, FromDate As Date, ToDate As Date, ByRef count As Integer, ByRef eMsg As String) As Boolean
        Dim q As String = ""
        Dim quavenoAPIGroup As String = ""
        Dim quavenoAPIUser As String = ""
        Dim quavenoAPIPassword As String = ""
        ' An empty client list tells GetAutoRecObject to accept whichever client owns the account.
        Dim listClntIDs As New List(Of Integer)
        Dim listArs As New List(Of Common_Objects.AutoRec)

        mDT = ldt
        count = 0
        Try
            Common_Objects.CommonFunctions.GetPPBIAPIInfo(1, AccountID, quavenoAPIGroup, quavenoAPIUser, quavenoAPIPassword)
            ' Both user and password must be non-empty; the group may be empty.
            If quavenoAPIUser <> "" And quavenoAPIPassword <> "" Then
                Dim integrationService As New QUAVENO.Integration(quavenoAPIGroup, quavenoAPIUser, quavenoAPIPassword)
                ' If GetTransactions returns Nothing, the For Each in ProcessQUAVENOTransactions
                ' throws, and the Catch reports it with count reset to 0.
                Dim listTrans As List(Of Common_Objects.QUAVENOTransaction) = integrationService.GetTransactions(AccountNumber, FromDate, ToDate, eMsg)
                ProcessQUAVENOTransactions(listClntIDs, listArs, listTrans, ldt)
                For Each ar As Common_Objects.AutoRec In listArs
                    If ar.AutoRecItems.Count > 0 Then
                        ' count grows before the Save, so when a Save fails, False is returned
                        ' with count already including that account's items.
                        count += ar.AutoRecItems.Count
                        ar.EndDate = New Date(630822816000000000L)
                        ' SharedObjects.Globals.gUsr must be set here. If it is Nothing, the
                        ' NullReferenceException is caught and reported with count reset.
                        If Not ar.Save(mDT, SharedObjects.Globals.gUsr.RefID, eMsg) Then Return False
                    End If
                Next

                Return True
            Else
                eMsg = "DataVault API settings could not be found."
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            count = 0
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Turns each integration transaction into an AutoRecItem on the AutoRec for its account
    ''' number, taken from GetAutoRecObject. Transactions whose account is unknown or filtered out
    ''' are skipped, as are those AutoRecItemAlreadyExists reports as stored. Upper-cased tran codes
    ''' are matched exactly against the lists below to set interest and fee flags, raise an NSF
    ''' alert or force a negative amount. Items are added to entries of lAutoRec in place, so the
    ''' caller's list is the result.
    ''' </summary>
    Private Sub ProcessQUAVENOTransactions(lClientIDs As List(Of Integer), ByRef lAutoRec As List(Of Common_Objects.AutoRec), ByRef lTrans As List(Of Common_Objects.QUAVENOTransaction), ldt As CaliberData.Data)
        'Adding singular interest codes that should have a positve CheckAmount and "IsInterest" set to true
        Dim InterestClass1() As String = {"DD39", "DD15", "DD69", "DD41", "DD49", "DD2500", "SV15", "SV39", "SV49", "SV2500", "CD1", "CD92", "CD201"}
        ' No code appears in more than one of these four lists, so each transaction triggers at
        ' most one of the flag, alert and sign rules.
        Dim FeeClass1() As String = {"DD5101", "DD5310", "DD61", "DD5102", "DD5118", "DD5307", "DD5309", "DD7302", "DD7310", "SV61", "SV5301", "SV7302"}
        Dim FlipAmountClass1() As String = {"DD310", "DD101", "DD102", "DD0010"}
        Dim NSFClass1() As String = {"DD52", "DD7100"}

        For Each pt As Common_Objects.QUAVENOTransaction In lTrans
            Dim ar As Common_Objects.AutoRec = GetAutoRecObject(lClientIDs, lAutoRec, pt)

            Dim isFee As Boolean = FeeClass1.Contains(pt.TranCodeID.ToUpper())
            Dim isInterest As Boolean = pt.TranCodeID.Contains("0010")

            If ar IsNot Nothing Then
                ' The duplicate check asks the database by client, account and transaction ID.
                ' Transactions repeated within this batch are not compared with each other.
                If Not AutoRecItemAlreadyExists(ar, pt) Then
                    Dim ri As New Common_Objects.AutoRecItem
                    With ri
                        .CheckAmount = pt.TransactionAmount
                        Try
                            ' A failed CheckNumber assignment is swallowed and the item keeps no
                            ' check number; the type choice below still reads pt.CheckNumber
                            ' directly.
                            .CheckNumber = pt.CheckNumber
                        Catch ex As Exception
                        End Try
                        .ClearedDate = pt.TransactionDate
                        .Description = pt.TransactionDescription
                        ' Type c, in any case, gives Deposit_ACH. Otherwise a CheckNumber above 0
                        ' gives Check and anything else Payment_ACH. IIf evaluates both branches,
                        ' so both comparisons always run.
                        .ItemType = IIf(pt.TransactionType.ToLower = "c", Common_Objects.AutoRecItem.ItemTypes.Deposit_ACH, IIf(pt.CheckNumber > 0, Common_Objects.AutoRecItem.ItemTypes.Check, Common_Objects.AutoRecItem.ItemTypes.Payment_ACH))
                        .RefNumber = pt.TransactionID
                        .TranCode = xNullFunctions.sNull(pt.TranCodeID, 0, True)

                        ' Matching is exact after ToUpper, so dd39 matches DD39 but DD039 does
                        ' not.
                        If InterestClass1.Contains(pt.TranCodeID.ToUpper()) Then
                            .IsInterest = True
                        End If

                        If FeeClass1.Contains(pt.TranCodeID.ToUpper()) Then
                            .IsFee = True
                        End If

                        If NSFClass1.Contains(pt.TranCodeID.ToUpper()) Then
                            ' The alert is raised while the item is built, before it is added or
                            ' saved, and its result is ignored, so a failed alert does not skip
                            ' the item.
                            InitiateNSFAlert(pt, ldt)
                        End If

                        If FlipAmountClass1.Contains(pt.TranCodeID.ToUpper()) Then
                            ' Forces the amount negative whatever its sign: 25.00 and -25.00 both
                            ' become -25.00.
                            .CheckAmount = System.Math.Abs(.CheckAmount) * -1
                        End If
                    End With
                    ar.AutoRecItems.Add(ri)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates and saves an NSF check alert for the transaction, then hands it to an AlertEngine
    ''' built from ldt's connection details. The alert has ClientID 0 and the transaction amount.
    ''' Its SourceID is the transaction's lockbox check ID when AttributeData supplies one. Any
    ''' failure, including an exception, returns False, and the caller ignores the result, so alert
    ''' problems never stop an import.
    ''' </summary>
    Private Function InitiateNSFAlert(pt As Common_Objects.QUAVENOTransaction, ldt As CaliberData.Data) As Boolean
        Try
            Dim a As New Alerts.Alert
            Dim err As String = ""

            a.AlertEventType = AlmeVo.Enums.AlertEventTypes.NSFCheck
            a.AlertDate = Now
            a.AlertText = "An NSF check was reported by DataVault"
            a.Amount = pt.TransactionAmount
            a.ClientID = 0
            a.DisplayOn = Now
            a.SourceType = AlmeVo.Enums.AlertSourceTypes.CheckImage
            Try
                ' If AttributeData is Nothing, the exception here is swallowed and SourceID keeps
                ' whatever a new Alert holds.
                a.SourceID = pt.AttributeData.LockboxCheckID
            Catch ex As Exception

            End Try

            ' The alert is saved through Common_Objects.Globals.DT, not through ldt, while the
            ' engine that processes it is built from ldt's connection string, URL and type.
            If a.SaveAlert(Common_Objects.Globals.DT, err) Then
                Dim NewAlert As New Alerts.AlertEngine(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
                Return NewAlert.ProcessAlert(a, False)
            Else
                Return False
            End If
        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Asks the AutoRecItemExists stored procedure whether a row exists for this client, account
    ''' and transaction ID, reading the scalar into a Boolean through mDT. If the call fails, its
    ''' error text is discarded and the result stays False, so the item is imported.
    ''' </summary>
    Private Function AutoRecItemAlreadyExists(rec As Common_Objects.AutoRec, pt As Common_Objects.QUAVENOTransaction) As Boolean
        Dim AutoRecItemExists As Boolean = False
        Dim erMsg As String = ""
        Dim getExistingQuery As String = ""
        getExistingQuery = "EXEC AutoRecItemExists " & xNullFunctions.iNull(rec.ClientID, 1, True) & ", " & xNullFunctions.iNull(rec.AccountID, 1, True) & ", " & xNullFunctions.iNull(pt.TransactionID, 1, True)
        mDT.SelectScalarObject(getExistingQuery, AutoRecItemExists, "b", erMsg)
        Return AutoRecItemExists
    End Function

    ''' <summary>
    ''' Returns the AutoRec already in lautorec for the transaction's account number. Otherwise it
    ''' looks the account up and, when both IDs are positive and the client passes the filter,
    ''' creates and adds a new AutoRec. Unknown or rejected accounts return Nothing and are not
    ''' remembered, so each of their transactions repeats the database lookup.
    ''' </summary>
    Private Function GetAutoRecObject(lClientIDs As List(Of Integer), ByRef lautorec As List(Of Common_Objects.AutoRec), pt As Common_Objects.QUAVENOTransaction) As Common_Objects.AutoRec
        For Each ar As Common_Objects.AutoRec In lautorec 'getting Auto Rec object if already in list
            ' Account numbers are compared as exact strings, first match wins.
            If ar.AccountNumber = pt.AccountNumber Then
                Return ar
            End If
        Next

        Dim AccountID As Integer
        Dim ClientID As Integer
        GetClientAndAccount(pt.AccountNumber, AccountID, ClientID) 'creating new Auto Rec object

        ' The filter passes when lClientIDs contains the ClientID or is empty. And and Or evaluate
        ' every operand, so lClientIDs must not be Nothing even when the IDs are zero.
        If AccountID > 0 And ClientID > 0 And (lClientIDs.Contains(ClientID) Or lClientIDs.Count = 0) Then
            Dim newAutorec As New Common_Objects.AutoRec
            newAutorec.AccountNumber = pt.AccountNumber
            newAutorec.ClientID = ClientID
            newAutorec.AccountID = AccountID

            lautorec.Add(newAutorec)

            Return newAutorec
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Looks up the first non-deleted account with this bank account number through mDT and returns
    ''' its IDs. No row, a failed query or an exception leaves both at 0, which the caller treats as
    ''' not found.
    ''' </summary>
    Private Sub GetClientAndAccount(acctNumber As String, ByRef acctID As Integer, ByRef cltID As Integer)
        Dim ds As New DataSet
        Dim erMsg As String = ""
        acctID = 0
        cltID = 0

        Dim q As String = ""
        Try
            q = "SELECT AccountID, ClientID FROM Accounts WHERE IsDeleted = 0 AND BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(acctNumber, 1, True)
            If mDT.SelectFill(q, "Acct", ds, erMsg) Then
                For Each row As DataRow In ds.Tables("Acct").Rows
                    acctID = xNullFunctions.iNull(row.Item("AccountID"), 0, True)
                    cltID = xNullFunctions.iNull(row.Item("ClientID"), 0, True)
                    Exit For
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "Versions of files we haven't evaluated yet"

    ''' <summary>
    ''' Follows the same two-pass BAI2-style handling as the parsers above. Slashes become line
    ''' breaks and 88 continuations are merged into the preceding record. Records 2, 3, 16, 49 and
    ''' 98 then build per-account AutoRecs, which are looked up by number, filtered by clntIDs and
    ''' saved under user ID -99. Its type map is the five-code version that includes 301 and 475.
    ''' </summary>
    Private Function EvaluateCityNationalBankBAIAutoRecFile(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, clntIDs As List(Of Integer), ByRef erMsg As String) As Boolean
        'This function uses a slightly different import method than the other imports due to the structure of the file
        Try
            'Open the file for reading
            Dim s As String = IO.File.ReadAllText(filePath)
            ' A slash anywhere, including inside description text, becomes a record break.
            s = s.Replace("/", vbCrLf)

            Dim lines() As String = s.Split(New Char() {ControlChars.Cr, ControlChars.Lf})

            Dim recs As New ArrayList

            Dim ar As Common_Objects.AutoRec = Nothing

            Dim endDate As Date


            Dim newlines As New ArrayList
            Dim x As String = ""
            For l As Int32 = 0 To lines.Length - 1
                Dim atrs() As String = lines(l).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 0
                            'do nothing skip
                        Case 88
                            ' Leading 8 characters are trimmed from the continuation and the rest
                            ' is appended, so 88,MORE adds ,MORE to the pending record.
                            x &= lines(l).TrimStart("8").Trim
                        Case Else
                            If x.Trim <> "" Then
                                newlines.Add(x.Trim)
                            End If
                            If lines(l).Trim <> "" Then
                                x = lines(l).Trim
                            End If
                    End Select
                End If
            Next
            ' The final pending record is flushed here, since no later line triggers it.
            If x <> "" Then newlines.Add(x)

            For l As Int32 = 0 To newlines.Count - 1
                Dim atrs() As String = CStr(newlines(l)).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 1
                            'BOF indicator - open new document
                        Case 2
                            ' The date is read as two-digit year, month and day with 2000 added;
                            ' an eighth field of 1 or 2 steps it back one day.
                            endDate = New DateTime(CInt(atrs(4).Substring(0, 2)) + 2000, CInt(atrs(4).Substring(2, 2)), CInt(atrs(4).Substring(4, 2)))
                            Select Case CInt(AlmeVo.xNullFunctions.iNull(atrs(7)))
                                Case 1, 2
                                    endDate = endDate.AddDays(-1)
                            End Select
                            'Find out if a record exists for this account
                        Case 3
                            ' Switching accounts moves the open one into recs, and a number
                            ' already there resumes that entry with its original EndDate.
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                            For Each autorec As Object In recs
                                Dim cur As Common_Objects.AutoRec = CType(autorec, Common_Objects.AutoRec)
                                If cur.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1)) Then
                                    ar = cur
                                End If
                            Next
                            If ar Is Nothing Then
                                ar = New Common_Objects.AutoRec
                                ar.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1))
                                ar.EndDate = endDate
                            End If
                        Case 16
                            Try
                                Dim rtNum As String = AlmeVo.xNullFunctions.sNull(atrs(1))
                                Dim amount As String = AlmeVo.xNullFunctions.sNull(atrs(2))
                                Dim includesCredit As String = AlmeVo.xNullFunctions.sNull(atrs(3))
                                Dim includesDebit As String = AlmeVo.xNullFunctions.sNull(atrs(4))
                                Dim sequence As String = AlmeVo.xNullFunctions.sNull(atrs(5))
                                Dim text As String = AlmeVo.xNullFunctions.sNull(atrs(6))
                                Dim newObj As New Common_Objects.AutoRecItem
                                ' Cents to currency, so 5000 becomes 50.00.
                                newObj.CheckAmount = CDec(amount) / 100
                                newObj.CheckNumber = AlmeVo.xNullFunctions.iNull(sequence)
                                newObj.ClearedDate = endDate
                                newObj.Description = text
                                Select Case AlmeVo.xNullFunctions.iNull(rtNum)
                                    Case 399
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 451
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                    Case 115
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 301
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 475
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                End Select
                                newObj.RefNumber = rtNum
                                ar.AutoRecItems.Add(newObj)
                            Catch ex As Exception
                                ' The rethrown message quotes the assembled record, which includes
                                ' any merged continuation text.
                                Throw New Exception("Unable to read detail record: " & CStr(newlines(l)), ex)
                            End Try

                        Case 88
                        Case 49
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 98
                            If ar IsNot Nothing Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 99

                    End Select
                End If
            Next

            Dim q As String = ""

            Dim computedaccts As New ArrayList
            For Each obj As Object In recs
                Dim cur As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If computedaccts.Contains(cur.AccountNumber) = False Then
                    computedaccts.Add(cur.AccountNumber)
                    'At this point, we should look up and save the account and client IDs to the autorec
                    q = "SELECT AccountID, ClientID FROM Accounts WHERE Isdeleted = 0 AND BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(cur.AccountNumber, 1, True)
                    Dim ds As New DataSet
                    If Not ldt.SelectFill(q, "Account", ds, erMsg) Then
                        Return False
                    Else
                        For Each row As DataRow In ds.Tables("Account").Rows
                            cur.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"))
                            cur.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"))
                            Exit For
                        Next
                    End If
                End If
            Next

            ' An empty list removes every account; Nothing leaves them all.
            If clntIDs IsNot Nothing Then
                Dim tempArList As New ArrayList
                For Each cur As Common_Objects.AutoRec In recs
                    If clntIDs.Contains(cur.ClientID) = True Then
                        tempArList.Add(cur)
                    End If
                Next
                recs = tempArList
            End If

            'Save each auto-rec
            For Each obj As Object In recs
                Dim a As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If (a.ClientID > 0 And a.AccountID > 0 AndAlso a.AutoRecItems.Count > 0) Then
                    ' Saves with user ID -99, and the first failure stops the loop with earlier
                    ' accounts already saved.
                    If Not a.Save(ldt, -99, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = filePath & ex.Message
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Same steps as the parser above: slash-to-line-break conversion, 88 merging, the record codes
    ''' 2, 3, 16, 49 and 98, the five-code type map, lookup by account number, the clntIDs filter
    ''' and saves under user ID -99.
    ''' </summary>
    Private Function EvaluateStandardBAI2File(ByRef ldt As CaliberData.Data, filePath As String, UserID As Integer, clntIDs As List(Of Integer), ByRef erMsg As String) As Boolean
        'This function uses a slightly different import method than the other imports due to the structure of the file
        Try
            'Open the file for reading
            Dim s As String = IO.File.ReadAllText(filePath)
            s = s.Replace("/", vbCrLf)

            ' Splitting on CR and LF separately produces empty entries between records, which are
            ' expected to fall into the 0 case.
            Dim lines() As String = s.Split(New Char() {ControlChars.Cr, ControlChars.Lf})

            Dim recs As New ArrayList

            Dim ar As Common_Objects.AutoRec = Nothing

            Dim endDate As Date


            Dim newlines As New ArrayList
            Dim x As String = ""
            For l As Int32 = 0 To lines.Length - 1
                Dim atrs() As String = lines(l).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 0
                            'do nothing skip
                        Case 88
                            ' The continuation's text is appended after its leading 8s are
                            ' trimmed, so its first field becomes a new field of the pending
                            ' record.
                            x &= lines(l).TrimStart("8").Trim
                        Case Else
                            If x.Trim <> "" Then
                                newlines.Add(x.Trim)
                            End If
                            If lines(l).Trim <> "" Then
                                x = lines(l).Trim
                            End If
                    End Select
                End If
            Next
            If x <> "" Then newlines.Add(x)

            For l As Int32 = 0 To newlines.Count - 1
                Dim atrs() As String = CStr(newlines(l)).Split(",")
                If atrs.Length > 0 Then
                    Select Case AlmeVo.xNullFunctions.iNull(atrs(0))
                        Case 1
                            'BOF indicator - open new document
                        Case 2
                            ' Five fields in, the date is read as two-digit year, month and day
                            ' plus 2000 years; an eighth field of 1 or 2 moves it back a day.
                            endDate = New DateTime(CInt(atrs(4).Substring(0, 2)) + 2000, CInt(atrs(4).Substring(2, 2)), CInt(atrs(4).Substring(4, 2)))
                            Select Case CInt(AlmeVo.xNullFunctions.iNull(atrs(7)))
                                Case 1, 2
                                    endDate = endDate.AddDays(-1)
                            End Select
                            'Find out if a record exists for this account
                        Case 3
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                            For Each autorec As Object In recs
                                Dim cur As Common_Objects.AutoRec = CType(autorec, Common_Objects.AutoRec)
                                If cur.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1)) Then
                                    ar = cur
                                End If
                            Next
                            ' A new AutoRec takes the statement date current at this point; a
                            ' resumed one keeps the date it was created with.
                            If ar Is Nothing Then
                                ar = New Common_Objects.AutoRec
                                ar.AccountNumber = AlmeVo.xNullFunctions.sNull(atrs(1))
                                ar.EndDate = endDate
                            End If
                        Case 16
                            Try
                                Dim rtNum As String = AlmeVo.xNullFunctions.sNull(atrs(1))
                                Dim amount As String = AlmeVo.xNullFunctions.sNull(atrs(2))
                                Dim includesCredit As String = AlmeVo.xNullFunctions.sNull(atrs(3))
                                Dim includesDebit As String = AlmeVo.xNullFunctions.sNull(atrs(4))
                                Dim sequence As String = AlmeVo.xNullFunctions.sNull(atrs(5))
                                Dim text As String = AlmeVo.xNullFunctions.sNull(atrs(6))
                                Dim newObj As New Common_Objects.AutoRecItem
                                ' The amount is in cents: 12345 becomes 123.45.
                                newObj.CheckAmount = CDec(amount) / 100
                                newObj.CheckNumber = AlmeVo.xNullFunctions.iNull(sequence)
                                newObj.ClearedDate = endDate
                                newObj.Description = text
                                Select Case AlmeVo.xNullFunctions.iNull(rtNum)
                                    Case 399
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 451
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                    Case 115
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 301
                                        newObj.ItemType = AutoRecItem.ItemTypes.Deposit
                                    Case 475
                                        newObj.ItemType = AutoRecItem.ItemTypes.Check
                                End Select
                                newObj.RefNumber = rtNum
                                ' This throws when no account is open, and the Catch rethrows the
                                ' error with the record quoted.
                                ar.AutoRecItems.Add(newObj)
                            Catch ex As Exception
                                Throw New Exception("Unable to read detail record: " & CStr(newlines(l)), ex)
                            End Try

                        Case 88
                        Case 49
                            If ar IsNot Nothing AndAlso recs.Contains(ar) = False Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 98
                            If ar IsNot Nothing Then
                                recs.Add(ar)
                            End If
                            ar = Nothing
                        Case 99

                    End Select
                End If
            Next

            Dim q As String = ""

            Dim computedaccts As New ArrayList
            For Each obj As Object In recs
                Dim cur As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If computedaccts.Contains(cur.AccountNumber) = False Then
                    computedaccts.Add(cur.AccountNumber)
                    'At this point, we should look up and save the account and client IDs to the autorec
                    q = "SELECT AccountID, ClientID FROM Accounts WHERE Isdeleted = 0 AND BankAccountNumber = " & AlmeVo.xNullFunctions.sNull(cur.AccountNumber, 1, True)
                    Dim ds As New DataSet
                    If Not ldt.SelectFill(q, "Account", ds, erMsg) Then
                        Return False
                    Else
                        For Each row As DataRow In ds.Tables("Account").Rows
                            cur.AccountID = AlmeVo.xNullFunctions.iNull(row.Item("AccountID"))
                            cur.ClientID = AlmeVo.xNullFunctions.iNull(row.Item("ClientID"))
                            Exit For
                        Next
                    End If
                End If
            Next

            If clntIDs IsNot Nothing Then
                Dim tempArList As New ArrayList
                For Each cur As Common_Objects.AutoRec In recs
                    If clntIDs.Contains(cur.ClientID) = True Then
                        tempArList.Add(cur)
                    End If
                Next
                recs = tempArList
            End If

            'Save each auto-rec
            For Each obj As Object In recs
                Dim a As Common_Objects.AutoRec = CType(obj, Common_Objects.AutoRec)
                If (a.ClientID > 0 And a.AccountID > 0 AndAlso a.AutoRecItems.Count > 0) Then
                    ' Saves under user ID -99; accounts without both IDs or without items are
                    ' skipped silently.
                    If Not a.Save(ldt, -99, erMsg) Then
                        Return False
                    End If
                End If
            Next
        Catch ex As Exception
            erMsg = filePath & ex.Message
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region


#Region "Center State Bank"
    ''' <summary>
    ''' Reads the whole CSV file into AutoRecs keyed by account number. For each requested AccountID
    ''' it then picks the AutoRecs whose number equals that account's bank account number, stamps
    ''' the AccountID and saves them. Rows for account numbers not among accountIds are read but
    ''' never saved. A failed Save is rethrown with the AccountID in the message and the Save text
    ''' as inner exception.
    ''' </summary>
    Private Sub ProcessAutoRecForCenterStateBank(ldt As CaliberData.Data, filepath As String, userId As Integer, ParamArray accountIds() As Integer)
        Dim ar As New AutoReconciliation(SharedObjects.Globals.gUsr)

        ' Maps each property name to its zero-based CSV column. GetAutoRecItemsFromCsvFile
        ' requires every key here except AccountType, which it never reads.
        Dim columnMap As New Dictionary(Of String, Integer)
        Dim itemTypeMap As New Dictionary(Of String, AutoRecItem.ItemTypes)

        'Required properties to map a column number for:
        ' Transaction Date
        ' Bank Account Number
        ' Extra Data
        ' Tran Code
        ' Amount
        ' Check Number
        ' Account Type
        columnMap.Add("ClearedDate", 0)
        columnMap.Add("BankAccountNumber", 1)
        columnMap.Add("BankExtraData", 2)
        columnMap.Add("TranCode", 3)
        columnMap.Add("CheckAmount", 4)
        columnMap.Add("CheckNumber", 5)
        columnMap.Add("AccountType", 6)
        columnMap.Add("ItemType", 7)
        columnMap.Add("RefNumber", 8)

        'Mapping every possible "Account Type" present in the file to "ItemTypes" 
        itemTypeMap.Add("Debit", AutoRecItem.ItemTypes.Payment_ACH)
        ' These keys are matched against the value in the ItemType column, column 7, not the
        ' AccountType column. The lookup is case-sensitive, and any other value throws
        ' KeyNotFoundException.
        itemTypeMap.Add("Credit", AutoRecItem.ItemTypes.Deposit_ACH)

        'reading from csv file
        Dim results As New List(Of AutoRec)
        ' The header row is skipped, and the empty list created above is replaced by the returned
        ' one.
        results = GetAutoRecItemsFromCsvFile(filepath, True, columnMap, itemTypeMap)

        For Each accountId As Integer In accountIds
            ' Matching below is exact string equality with the CSV column, so a formatting
            ' difference, such as leading zeros in only one of them, prevents a match.
            Dim accountNumber = CommonFunctions.GetBankAccountNumberFromAccountID(accountId, ldt)

            'get auto rec items by account
            Dim x = From t As AutoRec In results
                    Where t.AccountNumber = accountNumber

            For Each bAutoRec As Common_Objects.AutoRec In x
                'save auto rec object
                Dim err As String = ""
                ' Only AccountID is stamped; ClientID stays as the CSV reader left it.
                bAutoRec.AccountID = accountId

                Try
                    If Not bAutoRec.Save(ldt, userId, err) Then
                        Throw New Exception(err)
                    End If
                Catch ex As Exception
                    Throw New Exception(String.Format("Error writing auto-rec transactions for account ID {0} to the database.", bAutoRec.AccountID), ex)
                End Try
            Next
        Next
    End Sub

    ''' <summary>
    ''' Validates its arguments, then reads the file line by line, splitting each line on commas.
    ''' The items are grouped into one AutoRec per bank account number, in first-seen order. Column
    ''' positions come from columnMap, and the item type comes from itemTypeMap applied to the
    ''' ItemType column. Any parse failure throws and nothing is returned.
    ''' </summary>
    Private Function GetAutoRecItemsFromCsvFile(filepath As String, firstRowIsHeader As Boolean, columnMap As Dictionary(Of String, Integer), itemTypeMap As Dictionary(Of String, AutoRecItem.ItemTypes)) As List(Of AutoRec)
        Dim listOfAutoRecItems As New List(Of AutoRec)

        If String.IsNullOrEmpty(filepath) Then
            Throw New ArgumentNullException("filepath")
        End If

        If Not IO.File.Exists(filepath) Then
            Throw New IO.FileNotFoundException("Auto-Rec file does not exist.", filepath)
        End If

        If columnMap Is Nothing Then
            Throw New ArgumentNullException("columnMap")
        Else
            ' Only the keys are checked. A column index beyond a line's field count surfaces later
            ' as IndexOutOfRangeException when that line is read.
            If (Not columnMap.ContainsKey("ClearedDate") Or Not columnMap.ContainsKey("BankExtraData") Or Not columnMap.ContainsKey("TranCode") Or Not columnMap.ContainsKey("CheckAmount") Or Not columnMap.ContainsKey("ItemType") Or Not columnMap.ContainsKey("BankAccountNumber") Or Not columnMap.ContainsKey("CheckNumber") Or Not columnMap.ContainsKey("RefNumber")) Then
                Throw New Exception("Column map doesn't contain all of the required property names.")
            End If
        End If

        If itemTypeMap Is Nothing Then
            Throw New ArgumentNullException("itemTypeMap")
        ElseIf itemTypeMap.Count = 0 Then
            Throw New ArgumentException("At least one item type must be mapped.", "itemTypeMap")
        End If

        'to read autorec items from csv file
        Using reader As New IO.StreamReader(filepath)
            ' Exactly one header line is skipped when firstRowIsHeader is True.
            If firstRowIsHeader Then reader.ReadLine()

            While Not reader.EndOfStream
                'current line item getting split by comma
                Dim line() As String = reader.ReadLine().Split(",")

                ' For fields <date>,00123,ACH CREDIT,TC1,150.25,,Checking,Credit,R9 the item goes
                ' under account 00123. It gets amount 150.25, no check number, type Deposit_ACH
                ' and RefNumber R9.
                Dim ri As New AutoRecItem
                'get account number per line item
                Dim accountNumber As String = line(columnMap.Item("BankAccountNumber"))

                'get auto rec items by account
                Dim x = (From a As AutoRec In listOfAutoRecItems
                            Where a.AccountNumber = accountNumber).FirstOrDefault
                If x Is Nothing Then
                    x = New AutoRec With {.AccountNumber = accountNumber}
                    listOfAutoRecItems.Add(x)
                End If

                With ri
                    ' Date.Parse and Decimal.Parse use the current culture, so the accepted date
                    ' format depends on machine settings. A bad value throws FormatException.
                    .ClearedDate = Date.Parse(line(columnMap.Item("ClearedDate")))
                    .Description = line(columnMap.Item("BankExtraData"))
                    .TranCode = line(columnMap.Item("TranCode"))
                    .CheckAmount = Decimal.Parse(line(columnMap.Item("CheckAmount")))
                    .ItemType = itemTypeMap.Item(line(columnMap.Item("ItemType")))
                    ' A blank check number leaves CheckNumber unset; any other text must parse as
                    ' Int64.
                    If line(columnMap.Item("CheckNumber")).Trim <> "" Then .CheckNumber = Int64.Parse(line(columnMap.Item("CheckNumber")))
                    .RefNumber = line(columnMap.Item("RefNumber"))
                End With


                x.AutoRecItems.Add(ri)
            End While
            ' Returning inside Using still disposes the reader.
            Return listOfAutoRecItems
        End Using

    End Function
#End Region

End Class
