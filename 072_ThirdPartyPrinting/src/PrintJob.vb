' Builds print orders for outside printing providers from PDF files, posts them and records each
' submission as a saved PrintOrder. The two PrintThis overloads first group the caller's
' ClientFile list into one ClientFileCollection per client ID, kept in ClientFileCollections. They
' then walk those collections in order and, according to the assignment's provider, fill an order
' with recipient lines, return-address lines, page counts and option flags, post it and save the
' PrintOrder. A failed post or save ends the walk with False and a message in eMsg, while
' collections handled before it stay submitted. The TransmitFile methods skip grouping and send
' one prepared file for a job type, three of them saving a PrintOrder that carries the provider's
' order number. The private helpers at the end supply return addresses and the employee record
' from database queries, page counts read with EO.Pdf, and case-insensitive option lookups.
Imports Caliber.Logger
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' Both PrintThis overloads clear and refill the same ClientFileCollections list, so two such calls
''' running at the same time on one instance would mix their groups; use an instance from one thread
''' at a time.
''' </summary>
Public Class PrintJob
    ''' <summary>
    ''' This list lives as long as the PrintJob. Every PrintThis call clears it first, so the
    ''' posting loop walks only the collections built from that call's files.
    ''' </summary>
    Private ClientFileCollections As List(Of ClientFileCollection) = New List(Of ClientFileCollection)

    <LogMethod(LogMethodAttribute.LoggingLevel.All)>
    Public Sub New()
        ' Registers the EO.Pdf license whenever an instance is created; GetPDFFilePageCount is an
        ' instance method, so the license is added before any PdfDocument is opened for a page
        ' count.
        EO.Pdf.Runtime.AddLicense("YOUR-EO-PDF-LICENSE-KEY")
    End Sub

    ''' <summary>
    ''' Linear search by client ID that returns the first collection whose ClientID matches, or
    ''' Nothing. Grouping n files over k distinct clients costs at most n×k comparisons, so 200
    ''' files for 10 clients take at most 2,000.
    ''' </summary>
    Private Function FindCFC(ClientID As Integer) As ClientFileCollection
        For Each cfc In ClientFileCollections
            ' Debug.Print is conditional on DEBUG, so this trace of each compared pair exists only
            ' in debug builds and has no effect on the result.
            Debug.Print(cfc.ClientID &  vbTab &  ClientID)
            ' PrintThis creates a collection only when this search misses, so each client ID
            ' appears once in the list and the first match is the only one.
            If cfc.ClientID =  ClientID Then 
                Return cfc
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Raised only by the first PrintThis overload: once per file while grouping and once per
    ''' collection after its order is handled, each phase climbing to 100. RaiseEvent calls handlers
    ''' synchronously, so a slow handler delays the print loop.
    ''' </summary>
    Public Event PrintDocuments_StatusChanged(percent As Decimal, status As String)

    ''' <summary>
    ''' Looks up the assignment for the job type, groups the files by client, then posts and saves
    ''' one PrintOrder per client collection. Returns False with eMsg when there is no assignment or
    ''' a post or its save fails. Progress is reported in two phases, each running from 0 to 100.
    ''' </summary>
    Public Function PrintThis(PrintJobType As Assignment.PrintJobTypes, files As List(Of ClientFile), bStampAndMerge As Boolean, options As List(Of ProviderOption), user As Usr, ByRef MergedPDFPath As String, ByRef eMsg As String) As Boolean
        ' The assignment supplies the provider and the ProviderOptions used below; a Nothing
        ' result skips all work and returns the "Unable to find" message.
        Dim A As Assignment = New Functions().GetAssignmentFromJobType(PrintJobType)
        ' Looked up for the global user's RefID before the assignment test. Only the PagePerPage
        ' case reads it, for the phone and email of a user-specific order, and it is Nothing when
        ' no Employees row matches.
        Dim Responsible As Common_Objects.Employee  = GetEmployeeAdditionalInfo(SharedObjects.Globals.gUsr.RefID)
        ' Cleared at entry so a message from an earlier call does not come back with this one.
        eMsg = ""
        ' Done before the assignment test, so even a call that fails for a missing assignment
        ' leaves the list empty rather than holding the previous call's groups.
        ClientFileCollections.Clear()

        If A IsNot Nothing Then

            'For each ClientFile, get or create that CFC
            Dim i As Integer = 0
            ' Groups files by client in order of first appearance, and files inside a group keep
            ' their input order. For files whose client IDs are 7, 3, 7, two collections result:
            ' client 7 with the first and third file and client 3 with the second, posted later in
            ' that order.
            For Each cf As ClientFile In files
                Dim cfc As ClientFileCollection= FindCFC(cf.ClientID)
                If cfc Is Nothing Then
                    ' A fresh DataSet per new client keeps the "C" table limited to this client's
                    ' rows.
                    Dim ds As DataSet = New DataSet()
                    cfc = New ClientFileCollection(cf.ClientID)

                    'Load Client Name, Client Code, Manager information from the database
                    Dim PList As ArrayList = New ArrayList
                    PList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, cf.ClientID, "@ClientID", ParameterDirection.Input))
                    ' Runs only the first time a client ID is seen. When several rows come back,
                    ' the last row's values stay; when the If is False, this code sets no name,
                    ' code or manager, and the collection is still added below.
                    If DT.ExecuteSPFill("[GetClientInfoForClientFileCollection]", PList.ToArray(GetType(OleDb.OleDbParameter)), "C", ds, eMsg) Then
                        For Each r As DataRow  In ds.Tables("C").Rows
                            cfc.ClientName = xNullFunctions.sNull(r("ClientName"))
                            cfc.ClientCode = xNullFunctions.sNull(r("ClientCode"))
                            cfc.Manager = xNullFunctions.sNull(r("Manager"))
                        Next
                    End If
                    ' Added whether or not the client lookup succeeded, so no file is dropped for
                    ' a missing client row; the LetterStream file name then uses whatever
                    ' ClientCode the collection holds.
                    ClientFileCollections.Add(cfc)
                End If

                ' Runs for both new and found collections, so every input file lands in exactly
                ' one collection.
                cfc.Files.Add(cf)
                i += 1
                ' VB's / is floating-point division, so the percent is fractional: with 3 files it
                ' reports about 33.33, 66.67 and 100. An empty list never enters the loop, so this
                ' division never sees a zero count.
                RaiseEvent PrintDocuments_StatusChanged(i * 100 /  files.Count, $"Fetching client information for file {CStr(i)} of {files.Count}")
            Next

            ' A non-empty options list replaces the assignment's ProviderOptions for this run,
            ' while an empty list keeps the assignment's own options. Every GetOption call below
            ' reads A.ProviderOptions, so this must happen before the provider loop.
            If options.Count > 0 Then A.ProviderOptions = options
            ' Reused as the collection counter for the second progress phase.
            i = 0
            For Each cfc As ClientFileCollection In ClientFileCollections
                ' Called before the order is built because the OptimalOutsource and SouthData
                ' cases read cfc.MergedPDFPath as each record's PDF name whenever bStampAndMerge
                ' is True.
                If bStampAndMerge Then cfc.StampAndMergeFiles()

                ' A new PrintOrder per collection, so PageCount sums only this client's pages and
                ' each client gets its own saved order.
                Dim po As PrintOrder = New PrintOrder
                po.ClientID = cfc.ClientID
                po.PrinterID = A.Provider.PrinterID
                po.PrinterName =  A.Provider.Name
                ' OrderedBy comes from the global user's RefID, the same ID used to look up
                ' Responsible.
                po.OrderedBy = SharedObjects.Globals.gUsr.RefID
                po.Mailings = cfc.Mailings
                po.PrintJobType = PrintJobType
                po.Status = "Order Submitted"

                ' This overload has no Case Else: a provider matching none of the cases builds po
                ' but neither posts nor saves it, and the loop moves on to the next collection.
                Select Case A.Provider.PrinterProvider
                    Case AlmeVo.Enums.PrintingProviders.LetterStream
                        Dim LS As LetterStream = New LetterStream
                        ' Account information must be loaded before AccountInfo is read on the
                        ' next line; both the return-address choice and the post depend on it.
                        LS.LoadAccountInformation()
                        Dim AccountInfo As LetterStream.AccountInformation = LS.AccountInfo
                        ' "HH" is the 24-hour clock and the name runs to the second, so two
                        ' orders for the same client code share a file name only when made in
                        ' the same second.
                        Dim postFix As String = Format(Now, "yyyyMMdd_HHmmss")
                        ' Names the order file from the client code and the time stamp: with
                        ' client code ABC the name is ABC_ followed by the 15-character stamp and
                        ' .csv. An empty ClientCode gives a name that starts with the underscore.
                        po.Order = New LetterStream.Order(cfc.ClientCode & "_" & postFix & ".csv")
                        Dim Order As LetterStream.Order = po.Order

                        ' These seven values are set once per collection and copied into every
                        ' record, so all letters of one client share the same sender lines.
                        Dim raName1 As String = ""
                        Dim raName2 As String = ""
                        Dim raAddr1 As String = ""
                        Dim raAddr2 As String = ""
                        Dim raCity As String = ""
                        Dim raState As String = ""
                        Dim raZip As String = ""

                        ' OtherAddress takes the sender lines from the LetterStream account
                        ' itself; any other option asks the database for lines tied to that option
                        ' and this client.
                        If AccountInfo.ReturnAddressOption = LetterStream.AccountInformation.ReturnAddressOptions.OtherAddress Then
                            raName1 = AccountInfo.SenderName1
                            raName2 = AccountInfo.SenderName2
                            raAddr1 = AccountInfo.SenderAddr1
                            raAddr2 = AccountInfo.SenderAddr2
                            raCity = AccountInfo.SenderCity
                            raState = AccountInfo.SenderState
                            raZip = AccountInfo.SenderZip
                        Else
                            ' The seven values are passed ByRef, and when the query returns no
                            ' rows they stay empty strings.
                            GetReturnAddressLinesForLetterStream(AccountInfo.ReturnAddressOption, cfc.ClientID, raName1, raName2, raAddr1, raAddr2, raCity, raState, raZip)
                        End If

                        Dim pos As Integer = 1
                        For Each cf As ClientFile In cfc.Files
                            ' Counted per file; an unreadable PDF counts as one page, as
                            ' GetPDFFilePageCount falls back to 1.
                            Dim pages As Integer = GetPDFFilePageCount(cf.File)
                            Dim pdf = New LetterStream.Data
                            With pdf
                                ' Each record gets its own time-based ID; records made in the same
                                ' second differ only by the random suffix.
                                .UniqueDocID = CreateUniqueDocID()
                                .PDFFilename = cf.File
                                .RecipientName1 = cf.RecipientAddress.Name
                                .RecipientName2 = cf.RecipientAddress.InCareOf
                                .RecipientAddr1 = cf.RecipientAddress.Address1
                                .RecipientAddr2 = cf.RecipientAddress.Address2
                                .RecipientCity = cf.RecipientAddress.City
                                .RecipientState = cf.RecipientAddress.State
                                .RecipientZip = cf.RecipientAddress.Zip
                                ' A non-empty country is appended to the zip after a pipe, so zip
                                ' 12345 with country CA is sent as 12345|CA; an empty country
                                ' leaves the zip as it is.
                                If xNullFunctions.sNull(cf.RecipientAddress.Country) <> ""
                                    .RecipientZip &= "|" & cf.RecipientAddress.Country
                                End If
                                .SenderName1 = raName1
                                .SenderName2 = raName2
                                .SenderAddr1 = raAddr1
                                .SenderAddr2 = raAddr2
                                .SenderCity = raCity
                                .SenderState = raState
                                .SenderZip = raZip
                                .PageCount = pages
                                ' A missing option yields an empty string from GetOption, so
                                ' MailType is then empty.
                                .MailType = xNullFunctions.sNull(GetOption(A.ProviderOptions, "mail type"))
                                ' IIf evaluates both branches and returns Object; the flag is Y
                                ' when the option reads as True, otherwise N.
                                .CoverSheet = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "cover sheet")), "Y", "N")
                                ' Duplex needs both the option and more than one page, so a
                                ' one-page letter is sent as N even with duplex switched on.
                                .Duplex = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "duplex")) And pages > 1, "Y", "N")
                                ' Colored ink maps to C, anything else to B.
                                .Ink = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "colored ink")), "C", "B")
                                ' Sends only the upper-cased first letter, so a paper option of
                                ' white becomes W. The option must be non-empty, since
                                ' Substring(0, 1) throws on an empty string.
                                .Paper =  xNullFunctions.sNull(GetOption(A.ProviderOptions, "paper")).Substring(0, 1).ToUpper
                                .ReturnEnvelope = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "return envelope")), "Y", "N")
                                ' Affidavit is marked A when requested, otherwise N.
                                .Affidavit = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "affidavit")), "A", "N")
                            End With
                            Order.DataRecords.Add(pdf)
                            pos += pages
                            ' po.PageCount sums the pages of every file in this collection; files
                            ' of 2, 3 and 1 pages give 6.
                            po.PageCount += pages
                        Next
                        ' In this overload only the LetterStream case catches exceptions from its
                        ' post; the other cases let them reach the caller.
                        Try
                            ' The PrintOrder is saved only after a successful post. Returning
                            ' False here leaves earlier collections posted and saved; nothing is
                            ' undone.
                            If Order.PostOrder(AccountInfo, po) Then
                                If Not po.Save(eMsg) Then Return False
                            Else
                                ' The order's ErrorMessage carries the provider's reason into
                                ' eMsg.
                                eMsg = "This print order failed for the following reason:  " & Order.ErrorMessage
                                Return False
                            End If
                        Catch ex As Exception
                            eMsg = "This print order failed for the following reason:  " & ex.Message
                            Return False
                        End Try

                    Case AlmeVo.Enums.PrintingProviders.OptimalOutsource
                        Dim OO As OptimalOutsource = New OptimalOutsource
                        OO.LoadAccountInformation()
                        Dim AccountInfo As OptimalOutsource.AccountInformation = OO.AccountInfo
                        po.Order = New OptimalOutsource.Order
                        po.PrintJobType = PrintJobType
                        Dim Order As OptimalOutsource.Order = po.Order

                        Dim raAddr1 As String = ""
                        Dim raAddr2 As String = ""
                        Dim raAddr3 As String = ""
                        Dim raAddr4 As String = ""

                        Order.PrintJobType  = PrintJobType
                        Order.ColorPrinting = xNullFunctions.bNull(GetOption(A.ProviderOptions, "color printing"))
                        Order.MailType = xNullFunctions.sNull(GetOption(A.ProviderOptions, "mail type"))

                        ' There is no OtherAddress branch here: the four return lines always come
                        ' from the database lookup and stay empty when it returns no row.
                        GetReturnAddressLinesForSouthData(AccountInfo.ReturnAddressOption, cfc.ClientID, raAddr1, raAddr2, raAddr3, raAddr4)

                        ' pos is the 1-based starting page of each record. With files of 2, 3 and
                        ' 1 pages the starting pages are 1, 3 and 6, which locate each letter
                        ' inside the merged PDF when bStampAndMerge points every record at one
                        ' file.
                        Dim pos As Integer = 1
                        For Each cf As ClientFile In cfc.Files
                            Dim pages As Integer = GetPDFFilePageCount(cf.File)
                            Dim pdf = New OptimalOutsource.Data

                            With pdf
                                .AccountNumber = cf.AccountNumber
                                ' Passing properties ByRef in VB copies each value in and writes
                                ' it back after the call, which is how Get5Lines fills the
                                ' record's five address lines.
                                cf.RecipientAddress.Get5Lines(.Address1, .Address2, .Address3, .Address4, .Address5)
                                ' With bStampAndMerge every record names the same merged PDF and
                                ' is told apart only by its starting page and page count.
                                .PDFFilename = IIf(bStampAndMerge, cfc.MergedPDFPath, cf.File)
                                .PDFStartingPageNum = pos
                                .PDFNumPages = pages
                                ' Coupons and Statements records carry no return lines, and for
                                ' those two job types the order below is not posted either.
                                If Not Po.PrintJobType = Assignment.PrintJobTypes.Coupons And Not Po.PrintJobType = Assignment.PrintJobTypes.Statements Then
                                    .Return1 = raAddr1
                                    .Return2 = raAddr2
                                    .Return3 = raAddr3
                                    .Return4 = raAddr4
                                End If
                                ' The client ID goes along with each record as tracking data.
                                .TrackingData = cfc.ClientID
                            End With
                            Order.DataRecords.Add(pdf)
                            pos += pages
                            po.PageCount += pages
                        Next
                        ' For Coupons and Statements this case builds the records but neither
                        ' posts nor saves, and the loop moves on to the next collection with no
                        ' message.
                        If Not Po.PrintJobType = Assignment.PrintJobTypes.Coupons And Not Po.PrintJobType = Assignment.PrintJobTypes.Statements Then
                            If Order.PostOrder(AccountInfo, po) Then
                                'send the job to Optimal Outsourcing
                                If Not po.Save(eMsg) Then Return False
                            Else
                                eMsg = "This print order failed for the following reason:  " & Order.ErrorMessage
                                Return False
                            End If

                        End If

                    ' The PagePerPage order sends one document request per file, each built with
                    ' the collection's client code and name.
                    Case AlmeVo.Enums.PrintingProviders.PPP
                        Dim PPP As PagePerPage = New PagePerPage
                        Dim Request As PagePerPage.OrderRequest = New PagePerPage.OrderRequest
                        po.Order = New PagePerPage.Order
                        'get data from the accountInformation object to write order file
                        'Originally coming in from data file
                        Dim MC As Common_Objects.MgmtCo = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                        Dim Order As PagePerPage.Order = po.Order
                        ' Quantity is the collection's mailing count, not a page count.
                        Order.quantity = cfc.Mailings

                        'look to see if order should be company specific or user specific
                        'company
                        Order.company = PPP.AccountInfo.Company
                        'user
                        If PPP.AccountInfo.UseUserSettings Then
                            ' User-specific orders take the name from the global user and the
                            ' phone and email from Responsible.
                            Order.user = New PagePerPage.User
                            Order.user.fname = SharedObjects.Globals.gUsr.FirstName
                            Order.user.lname = SharedObjects.Globals.gUsr.LastName
                            Order.user.phone = Responsible.Phone
                            Order.user.email = Responsible.Email
                        Else
                            Order.user = PPP.AccountInfo.User
                        End If

                        'Compile OrderOption nodes using po.ProviderOptions
                        Order.instructions = xNullFunctions.sNull(GetOption(A.ProviderOptions, "instructions"))
                        Order.isRush = xNullFunctions.bNull(GetOption(A.ProviderOptions, "rush order"))
                        Order.postage =  xNullFunctions.sNull(GetOption(A.ProviderOptions, "postage"))

                        Dim RA1 As String = ""         ' address lines for the return address.
                        Dim RA2 As String = ""
                        Dim RA3 As String = ""
                        Dim RA4 As String = ""

                        Dim docIndex As Integer = 1
                        For Each cf As ClientFile In cfc.Files
                            ' Looked up per file with the file's own client ID, which equals the
                            ' collection's, using the return-address option of the assignment's
                            ' provider account.
                            GetReturnAddressLinesForSouthData(A.Provider.AccountInfo.ReturnAddressOption, cf.ClientID, RA1, RA2, RA3, RA4)

                            ' po.PageCount adds every file's pages; the same count is read again
                            ' for the document request.
                            po.PageCount += GetPDFFilePageCount(cf.File)
                            ' Only the name after the last backslash is sent as the file name,
                            ' with the full path as the last argument. docs\a.pdf gives a.pdf, and
                            ' a path with no backslash gives LastIndexOf -1 plus 1, so the whole
                            ' string is kept.
                            Order.AddFile(cf.File.Substring(cf.File.LastIndexOf("\") + 1), xNullFunctions.sNull(GetOption(A.ProviderOptions, "paper color")), xNullFunctions.bNull(GetOption(A.ProviderOptions, "colored ink")), xNullFunctions.bNull(GetOption(A.ProviderOptions, "double-sided")), "", cf.File)
                            ' docIndex numbers the documents 1, 2, 3 in file order within the
                            ' collection.
                            Request.documents.Add(PagePerPage.GenerateFileRequest(docIndex, GetPDFFilePageCount(cf.File), cf.File.Substring(cf.File.LastIndexOf("\") + 1), GetOption(A.ProviderOptions, "certified"), GetOption(A.ProviderOptions, "first class"), A.Provider.AccountInfo, cf.Contact, cfc.ClientCode, cfc.ClientName, RA1, RA2, RA3, RA4))
                            docIndex += 1
                        Next

                        Dim response As PagePerPage.OrderResponse = New PagePerPage.OrderResponse
                        Dim msg As String = ""
                        ' The request and the order are posted together, and the PrintOrder is
                        ' saved only after a successful post.
                        If Order.Post(Request, po, A.Provider) Then
                            If Not po.Save(eMsg) Then Return False
                        Else
                            eMsg = "This print order failed for the following reason:  " & msg
                            Return False
                        End If


                    Case AlmeVo.Enums.PrintingProviders.SouthData

                        Dim SO As SouthData = New SouthData
                        SO.LoadAccountInformation()
                        Dim AccountInfo As SouthData.AccountInformation = SO.AccountInfo
                        po.Order = New SouthData.OrderMailing
                        Dim Order As SouthData.OrderMailing = po.Order
                        Order.PrintInColor = xNullFunctions.bNull(GetOption(A.ProviderOptions, "colored ink"))
                        Order.PrintDuplex = xNullFunctions.bNull(GetOption(A.ProviderOptions, "double-sided"))

                        ' OtherAddress first fills the order's return lines from the account; any
                        ' other option blanks them.
                        Select Case AccountInfo.ReturnAddressOption
                            Case SouthData.AccountInformation.ReturnAddressOptions.OtherAddress
                                Order.ReturnAddress1 = AccountInfo.ReturnAddressLine1
                                Order.ReturnAddress2 = AccountInfo.ReturnAddressLine2
                                Order.ReturnAddress3 = AccountInfo.ReturnAddressLine3
                                Order.ReturnAddress4 = AccountInfo.ReturnAddressLine4
                            Case Else
                                Order.ReturnAddress1 = ""
                                Order.ReturnAddress2 = ""
                                Order.ReturnAddress3 = ""
                                Order.ReturnAddress4 = ""
                        End Select
                        ' The database lookup runs for every option and writes through the order's
                        ' properties ByRef. If it returns a row, those lines replace the ones set
                        ' above; only when it returns no row do the account or blank lines
                        ' survive.
                        GetReturnAddressLinesForSouthData(AccountInfo.ReturnAddressOption, cfc.ClientID, Order.ReturnAddress1, Order.ReturnAddress2, Order.ReturnAddress3, Order.ReturnAddress4)

                        Dim pos As Integer = 1
                        For Each cf As ClientFile In cfc.Files
                            Dim pages As Integer = GetPDFFilePageCount(cf.File)
                            Dim pdf = New SouthData.Data
                            With pdf
                                ' RecordID is the 1-based position in the collection; IndexOf
                                ' returns the first equal entry, so a file listed twice gets the
                                ' earlier position's ID on both records.
                                .RecordID = cfc.Files.IndexOf(cf) + 1
                                cf.RecipientAddress.Get5Lines(.MailingAddress1, .MailingAddress2, .MailingAddress3, .MailingAddress4, .MailingAddress5)
                                .PDFFilename = IIf(bStampAndMerge, cfc.MergedPDFPath, cf.File)
                                .PDFStartingPageNum = pos
                                .PDFNumPages = pages
                                ' Each record repeats the order's return lines, so all records of
                                ' one collection share them.
                                .ReturnAddress1 = Order.ReturnAddress1
                                .ReturnAddress2 = Order.ReturnAddress2
                                .ReturnAddress3 = Order.ReturnAddress3
                                .ReturnAddress4 = Order.ReturnAddress4
                            End With
                            Order.DataRecords.Add(pdf)
                            pos += pages
                            po.PageCount += pages
                        Next

                        If Order.PostOrder(AccountInfo, po) Then
                            If Not po.Save(eMsg) Then Return False
                        Else
                            ' The failure text for this case comes from ReturnMessage rather than
                            ' ErrorMessage.
                            eMsg = "This print order failed for the following reason:  " & Order.ReturnMessage
                            Return False
                        End If

                    Case AlmeVo.Enums.PrintingProviders.HOAMailers

                        Dim HM As HoaMailers = New HoaMailers
                        HM.LoadAccountInformation()
                        ' Records are gathered in a local list and assigned to the order in one
                        ' step after the loop.
                        Dim ltDataRecords As List(Of HoaMailers.Data) = New List(Of HoaMailers.Data)
                        Dim AccountInfo As HoaMailers.AccountInformation = HM.AccountInfo
                        po.Order = New HoaMailers.Order
                        po.PrintJobType = PrintJobType

                        Dim MC As Common_Objects.MgmtCo = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                        Dim DataCampaign As HoaMailers.Data
                        Dim Order As HoaMailers.Order = po.Order
                        Order.PrintJobType = PrintJobType
                        ' A new GUID per order gives each submission its own external ID.
                        Order.externalId = Guid.NewGuid().ToString()

                        Dim RA1 As String = ""         ' address lines for the return address.
                        Dim RA2 As String = ""
                        Dim RA3 As String = ""
                        Dim RA4 As String = ""
                        Dim RA5 As String = ""
                        Dim pageCount As Integer = 0
                        ' currentAssocID remembers the client whose return lines are loaded, so
                        ' the lookup runs only when the client changes, which within one
                        ' collection means once. A client ID of 0 matches the starting value, so
                        ' no lookup runs and the lines stay empty.
                        Dim currentAssocID As Integer = 0
                        Dim AccountID As String

                        'Add all records with ClientFileCollection
                        For Each cf As ClientFile In cfc.Files
                            If currentAssocID <> cf.ClientID Then
                                GetReturnAddressLinesForSouthData(A.Provider.AccountInfo.ReturnAddressOption, cf.ClientID, RA1, RA2, RA3, RA4)
                                currentAssocID = cf.ClientID
                            End If

                            ' Fetches the account number linked to the recipient contact through
                            ' LinkContactToUnitAccount and writes it into AccountID for the record
                            ' below.
                            DT.SelectScalarString("SELECT ua.AccountNumber FROM	UnitAccounts ua JOIN LinkContactToUnitAccount lnk on lnk.UnitAccountID = ua.UnitAccountID WHERE	lnk.ContactID = " & cf.Contact.ContactID, AccountID, eMsg)

                            pageCount = GetPDFFilePageCount(cf.File)
                            ' Pages are still added to po.PageCount, though each record below
                            ' starts at page 1 of its own file.
                            po.PageCount += pageCount

                            ' Appends the unit to the street line, so 12 Main St with unit 4
                            ' becomes "12 Main St, Unit # 4". In VB a Nothing string equals
                            ' String.Empty, so a missing unit number also leaves the line
                            ' unchanged.
                            Dim mailingAddress1 As String = if(cf.RecipientAddress.UnitNumber = String.Empty, cf.Contact.Address1, $"{cf.Contact.Address1}, Unit # {cf.RecipientAddress.UnitNumber}")

                            DataCampaign = New HoaMailers.Data
                            With DataCampaign
                                .AccountID = AccountID
                                .AssociationID = CStr(cf.ClientID)
                                .AssociationName = cfc.ClientName
                                .ManagementID = CStr(MC.CustomerID)
                                .CorrespondenceID = Guid.NewGuid().ToString()
                                ' Each record carries its own file, so it always starts at page 1
                                ' and spans that file's pages.
                                .PDFStartingPageNum = 1
                                .PDFNumPages = pageCount
                                .PDFFilename = cf.File
                                ' The whole PDF is read into memory and base64-encoded; the text
                                ' is about a third larger than the file, so a 300 KB PDF becomes
                                ' roughly 400 KB in each record.
                                .fileContent = Convert.ToBase64String(IO.File.ReadAllBytes(cf.File))
                                .RecipientName = cf.Contact.DisplayName
                                ' The first mailing line is the contact's display name, the second
                                ' the street with any unit, the third city, state and zip, and the
                                ' fourth the second street line.
                                .MailingAddress1 = cf.Contact.DisplayName
                                .MailingAddress2 = mailingAddress1
                                .MailingAddress3 = $"{cf.Contact.City}, {cf.Contact.State}, {cf.Contact.ZipCode}"
                                .MailingAddress4 = cf.Contact.Address2
                                .MailingAddress5 = ""
                                .MailingAddressCountry = cf.Contact.Country
                                .ReturnAddress1 = RA1
                                .ReturnAddress2 = RA2
                                .ReturnAddress3 = RA3
                                .ReturnAddress4 = RA4
                                .ReturnAddress5 = ""
                                .ReturnAddressCountry = ""
                                .RemitAddress1 = ""
                                .RemitAddress2 = ""
                                .RemitAddress3 = ""
                                .RemitAddress4 = ""
                                .RemitAddress5 = ""
                                .RemitAddressCountry = ""
                                ' The -hm option names are separate from the ones other providers
                                ' read; each flag becomes Y or N per record and is set again as a
                                ' Boolean on the order after the loop.
                                .includeReturnEnvelope = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "include return envelopes-hm")) = True, "Y", "N")
                                .isCertified = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "certified-hm")) = True, "Y", "N")
                                .isColor = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "color-hm")) = True, "Y", "N")
                                .isDuplex = IIf(xNullFunctions.bNull(GetOption(A.ProviderOptions, "duplex-hm")) = True, "Y", "N")
                            End With
                            ltDataRecords.Add(DataCampaign)

                        Next
                        Order.DataRecords = ltDataRecords
                        Order.IncludeReturnEnvelope = xNullFunctions.bNull(GetOption(A.ProviderOptions, "include return envelopes-hm"))
                        Order.IsCertified = xNullFunctions.bNull(GetOption(A.ProviderOptions, "certified-hm"))
                        Order.IsColor = xNullFunctions.bNull(GetOption(A.ProviderOptions, "color-hm"))
                        Order.IsDuplex = xNullFunctions.bNull(GetOption(A.ProviderOptions, "duplex-hm"))

                        ' On failure the reason reported is whatever eMsg holds after PostOrder,
                        ' with the standard prefix added.
                        If Order.PostOrder(HM, po, eMsg) Then
                            If Not po.Save(eMsg) Then Return False
                        Else
                            eMsg = "This print order failed for the following reason:  " & eMsg
                            Return False
                        End If

                End Select

                ' Counts handled collections; with 4 collections the percent steps through 25, 50,
                ' 75 and 100.
                i += 1
                RaiseEvent PrintDocuments_StatusChanged(i * 100 /  ClientFileCollections.Count, $"Printing document {CStr(i)} of {ClientFileCollections.Count}")
            Next
            ' Reached only when no collection returned False.
            Return True
        Else
            eMsg = "Unable to find a 3rd-Party printer for this print job type."
            Return False
        End If
    End Function

    ''' <summary>
    ''' Takes the assignment from the caller instead of looking it up by job type, raises no
    ''' progress events and stamps po.OrderDate. HOAMailers has no case here, so it ends in the Case
    ''' Else with False. The PagePerPage case can send one merged document per collection, and the
    ''' OptimalOutsource case posts for every job type.
    ''' </summary>
    Public Function PrintThis(pa As Assignment, PrintJobType As Assignment.PrintJobTypes, files As List(Of ClientFile), bStampAndMerge As Boolean, options As List(Of ProviderOption), user As Usr, ByRef MergedPDFPath As String, ByRef eMsg As String) As Boolean
        Dim Responsible As Common_Objects.Employee  = GetEmployeeAdditionalInfo(SharedObjects.Globals.gUsr.RefID)
        eMsg = ""
        ClientFileCollections.Clear()

        If pa IsNot Nothing Then

            'For each ClientFile, get or create that CFC
            For Each cf As ClientFile In files
                Dim cfc As ClientFileCollection= FindCFC(cf.ClientID)
                If cfc Is Nothing Then
                    Dim ds As DataSet = New DataSet()
                    cfc = New ClientFileCollection(cf.ClientID)

                    'Load Client Name, Client Code, Manager information from the database
                    Dim PList As ArrayList = New ArrayList
                    PList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, cf.ClientID, "@ClientID", ParameterDirection.Input))
                    If DT.ExecuteSPFill("[GetClientInfoForClientFileCollection]", PList.ToArray(GetType(OleDb.OleDbParameter)), "C", ds, eMsg) Then
                        For Each r As DataRow  In ds.Tables("C").Rows
                            cfc.ClientName = xNullFunctions.sNull(r("ClientName"))
                            cfc.ClientCode = xNullFunctions.sNull(r("ClientCode"))
                            cfc.Manager = xNullFunctions.sNull(r("Manager"))
                        Next
                    End If
                    ClientFileCollections.Add(cfc)
                End If

                cfc.Files.Add(cf)
            Next

            ' Assignment is a reference type, since it is tested with IsNot Nothing, so replacing
            ' pa.ProviderOptions changes the caller's own object and the new options remain on it
            ' after the call.
            If options.Count > 0 Then pa.ProviderOptions = options
            For Each cfc As ClientFileCollection In ClientFileCollections
                If bStampAndMerge Then cfc.StampAndMergeFiles()

                Dim po As PrintOrder = New PrintOrder
                po.ClientID = cfc.ClientID
                po.PrinterID = pa.Provider.PrinterID
                po.PrinterName = pa.Provider.Name
                po.OrderedBy = SharedObjects.Globals.gUsr.RefID
                po.Mailings = cfc.Mailings
                po.PrintJobType = PrintJobType
                po.Status = "Order Submitted"
                ' Only the date part is stored, so the time of day is midnight.
                po.OrderDate = DateTime.Now.Date

                Select Case pa.Provider.PrinterProvider
                    Case AlmeVo.Enums.PrintingProviders.LetterStream
                        Dim LS As LetterStream = New LetterStream
                        LS.LoadAccountInformation()
                        Dim AccountInfo As LetterStream.AccountInformation = LS.AccountInfo
                        ' "HH" is the 24-hour clock and the name runs to the second, so two
                        ' orders for the same client code share a file name only when made in
                        ' the same second.
                        Dim postFix As String = Format(Now, "yyyyMMdd_HHmmss")
                        po.Order = New LetterStream.Order(cfc.ClientCode & "_" & postFix & ".csv")
                        Dim Order As LetterStream.Order = po.Order

                        Dim raName1 As String = ""
                        Dim raName2 As String = ""
                        Dim raAddr1 As String = ""
                        Dim raAddr2 As String = ""
                        Dim raCity As String = ""
                        Dim raState As String = ""
                        Dim raZip As String = ""

                        If AccountInfo.ReturnAddressOption = LetterStream.AccountInformation.ReturnAddressOptions.OtherAddress Then
                            raName1 = AccountInfo.SenderName1
                            raName2 = AccountInfo.SenderName2
                            raAddr1 = AccountInfo.SenderAddr1
                            raAddr2 = AccountInfo.SenderAddr2
                            raCity = AccountInfo.SenderCity
                            raState = AccountInfo.SenderState
                            raZip = AccountInfo.SenderZip
                        Else
                            GetReturnAddressLinesForLetterStream(AccountInfo.ReturnAddressOption, cfc.ClientID, raName1, raName2, raAddr1, raAddr2, raCity, raState, raZip)
                        End If

                        Dim pos As Integer = 1
                        ' These records send the zip exactly as given, with no country appended.
                        For Each cf As ClientFile In cfc.Files
                            Dim pages As Integer = GetPDFFilePageCount(cf.File)
                            Dim pdf = New LetterStream.Data
                            pdf.UniqueDocID = CreateUniqueDocID()
                            pdf.PDFFilename = cf.File
                            pdf.RecipientName1 = cf.RecipientAddress.Name
                            pdf.RecipientName2 = cf.RecipientAddress.InCareOf
                            pdf.RecipientAddr1 = cf.RecipientAddress.Address1
                            pdf.RecipientAddr2 = cf.RecipientAddress.Address2
                            pdf.RecipientCity = cf.RecipientAddress.City
                            pdf.RecipientState = cf.RecipientAddress.State
                            pdf.RecipientZip = cf.RecipientAddress.Zip
                            pdf.SenderName1 = raName1
                            pdf.SenderName2 = raName2
                            pdf.SenderAddr1 = raAddr1
                            pdf.SenderAddr2 = raAddr2
                            pdf.SenderCity = raCity
                            pdf.SenderState = raState
                            pdf.SenderZip = raZip
                            pdf.PageCount = pages
                            pdf.MailType = xNullFunctions.sNull(GetOption(pa.ProviderOptions, "mail type"))
                            pdf.CoverSheet = IIf(xNullFunctions.bNull(GetOption(pa.ProviderOptions, "cover sheet")), "Y", "N")
                            pdf.Duplex = IIf(xNullFunctions.bNull(GetOption(pa.ProviderOptions, "duplex")) And pages > 1, "Y", "N")
                            pdf.Ink = IIf(xNullFunctions.bNull(GetOption(pa.ProviderOptions, "colored ink")), "C", "B")
                            pdf.Paper =  xNullFunctions.sNull(GetOption(pa.ProviderOptions, "paper")).Substring(0, 1).ToUpper
                            pdf.ReturnEnvelope = IIf(xNullFunctions.bNull(GetOption(pa.ProviderOptions, "return envelope")), "Y", "N")
                            pdf.Affidavit = IIf(xNullFunctions.bNull(GetOption(pa.ProviderOptions, "affidavit")), "A", "N")
                            Order.DataRecords.Add(pdf)
                            pos += pages
                            po.PageCount += pages
                        Next
                        ' Exceptions from this post become False with the exception message; the
                        ' other cases in this overload let exceptions propagate.
                        Try
                            If Order.PostOrder(AccountInfo, po) Then
                                'send the job to letterstream
                                If Not po.Save(eMsg) Then Return False
                            Else
                                eMsg = "This print order failed for the following reason:  " & Order.ErrorMessage
                                Return False
                            End If
                        Catch ex As Exception
                            eMsg = "This print order failed for the following reason:  " & ex.Message
                            Return False
                        End Try

                    Case AlmeVo.Enums.PrintingProviders.OptimalOutsource
                        Dim OO As OptimalOutsource = New OptimalOutsource
                        OO.LoadAccountInformation()
                        Dim AccountInfo As OptimalOutsource.AccountInformation = OO.AccountInfo
                        po.Order = New OptimalOutsource.Order
                        Dim Order As OptimalOutsource.Order = po.Order

                        Dim raAddr1 As String = ""
                        Dim raAddr2 As String = ""
                        Dim raAddr3 As String = ""
                        Dim raAddr4 As String = ""

                        Order.ColorPrinting = xNullFunctions.bNull(GetOption(pa.ProviderOptions, "color printing"))
                        Order.MailType = xNullFunctions.sNull(GetOption(pa.ProviderOptions, "mail type"))

                        ' Return lines come only from the lookup, and they are added to every
                        ' record whatever the job type.
                        GetReturnAddressLinesForSouthData(AccountInfo.ReturnAddressOption, cfc.ClientID, raAddr1, raAddr2, raAddr3, raAddr4)

                        Dim pos As Integer = 1
                        For Each cf As ClientFile In cfc.Files
                            Dim pages As Integer = GetPDFFilePageCount(cf.File)
                            Dim pdf = New OptimalOutsource.Data
                            pdf.AccountNumber = cf.AccountNumber
                            cf.RecipientAddress.Get5Lines(pdf.Address1, pdf.Address2, pdf.Address3, pdf.Address4, pdf.Address5)
                            ' With bStampAndMerge each record names the merged PDF, and pos gives
                            ' its starting page inside it.
                            pdf.PDFFilename = IIf(bStampAndMerge, cfc.MergedPDFPath, cf.File)
                            pdf.PDFStartingPageNum = pos
                            pdf.PDFNumPages = pages
                            pdf.Return1 = raAddr1
                            pdf.Return2 = raAddr2
                            pdf.Return3 = raAddr3
                            pdf.Return4 = raAddr4
                            pdf.TrackingData = cfc.ClientID
                            Order.DataRecords.Add(pdf)
                            pos += pages
                            po.PageCount += pages
                        Next
                        If Order.PostOrder(AccountInfo, po) Then
                            'send the job to Optimal Outsourcing
                            If Not po.Save(eMsg) Then Return False
                        Else
                            eMsg = "This print order failed for the following reason:  " & Order.ErrorMessage
                            Return False
                        End If

                    Case AlmeVo.Enums.PrintingProviders.PPP
                        Dim PPP As PagePerPage = New PagePerPage
                        Dim Request As PagePerPage.OrderRequest = New PagePerPage.OrderRequest
                        po.Order = New PagePerPage.Order
                        'get data from the accountInformation object to write order file
                        'Originally coming in from data file
                        Dim MC As Common_Objects.MgmtCo = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                        Dim Order As PagePerPage.Order = po.Order
                        Order.quantity = cfc.Mailings

                        'look to see if order should be company specific or user specific
                        'company
                        Order.company = PPP.AccountInfo.Company
                        'user
                        If PPP.AccountInfo.UseUserSettings Then
                            Order.user = New PagePerPage.User
                            Order.user.fname = SharedObjects.Globals.gUsr.FirstName
                            Order.user.lname = SharedObjects.Globals.gUsr.LastName
                            Order.user.phone = Responsible.Phone
                            Order.user.email = Responsible.Email
                        Else
                            Order.user = PPP.AccountInfo.User
                        End If

                        'Compile OrderOption nodes using po.ProviderOptions
                        Order.instructions = xNullFunctions.sNull(GetOption(pa.ProviderOptions, "instructions"))
                        Order.isRush = xNullFunctions.bNull(GetOption(pa.ProviderOptions, "rush order"))
                        Order.postage =  xNullFunctions.sNull(GetOption(pa.ProviderOptions, "postage"))

                        Dim RA1 As String = ""         ' address lines for the return address.
                        Dim RA2 As String = ""
                        Dim RA3 As String = ""
                        Dim RA4 As String = ""

                        ' With bStampAndMerge the collection goes as a single document, the merged
                        ' PDF, with index 1; otherwise one document goes per file.
                        If bStampAndMerge Then 'Files come in from CFC which are merged
                            ' The request below reuses po.PageCount as its page count, so the
                            ' merged pages must be added first.
                            po.PageCount += GetPDFFilePageCount(cfc.MergedPDFPath)
                            Order.AddFile(cfc.MergedPDFPath.Substring(cfc.MergedPDFPath.LastIndexOf("\") + 1), xNullFunctions.sNull(GetOption(pa.ProviderOptions, "paper color")), xNullFunctions.bNull(GetOption(pa.ProviderOptions, "colored ink")), xNullFunctions.bNull(GetOption(pa.ProviderOptions, "double-sided")), "", cfc.MergedPDFPath)
                            GetReturnAddressLinesForSouthData(pa.Provider.AccountInfo.ReturnAddressOption, cfc.ClientID, RA1, RA2, RA3, RA4)
                            ' The contact comes from the collection's first file; a collection
                            ' always holds at least one file because it is created only when a
                            ' file is added. The name is read back from the last entry of
                            ' Order.files, so AddFile must run first.
                            Request.documents.Add(PagePerPage.GenerateFileRequest(1, po.PageCount, Order.files(Order.files.Count - 1).name, GetOption(pa.ProviderOptions, "certified"), GetOption(pa.ProviderOptions, "first class"), pa.Provider.AccountInfo, cfc.Files(0).Contact, cfc.ClientCode, cfc.ClientName, RA1, RA2, RA3, RA4))
                        Else 'Files come in from UI
                            ' i is local to this branch and numbers the documents from 1.
                            Dim i As Integer = 1
                            For Each cf As ClientFile In cfc.Files
                                GetReturnAddressLinesForSouthData(pa.Provider.AccountInfo.ReturnAddressOption, cf.ClientID, RA1, RA2, RA3, RA4)
                                po.PageCount += GetPDFFilePageCount(cf.File)
                                Order.AddFile(cf.File.Substring(cf.File.LastIndexOf("\") + 1), xNullFunctions.sNull(GetOption(pa.ProviderOptions, "paper color")), xNullFunctions.bNull(GetOption(pa.ProviderOptions, "colored ink")), xNullFunctions.bNull(GetOption(pa.ProviderOptions, "double-sided")), "", cf.File)
                                Request.documents.Add(PagePerPage.GenerateFileRequest(i, GetPDFFilePageCount(cf.File), Order.files(Order.files.Count - 1).name, GetOption(pa.ProviderOptions, "certified"), GetOption(pa.ProviderOptions, "first class"), pa.Provider.AccountInfo, cf.Contact, cfc.ClientCode, cfc.ClientName, RA1, RA2, RA3, RA4))
                                i += 1
                            Next
                        End If

                        Dim response As PagePerPage.OrderResponse = New PagePerPage.OrderResponse
                        Dim msg As String = ""
                        If Order.Post(Request, po, pa.Provider) Then
                            If Not po.Save(eMsg) Then Return False
                        Else
                            eMsg = "This print order failed for the following reason:  " & msg
                            Return False
                        End If


                    Case AlmeVo.Enums.PrintingProviders.SouthData
                        Dim SO As SouthData = New SouthData
                        SO.LoadAccountInformation()
                        Dim AccountInfo As SouthData.AccountInformation = SO.AccountInfo
                        po.Order = New SouthData.OrderMailing
                        Dim Order As SouthData.OrderMailing = po.Order
                        Order.PrintInColor = xNullFunctions.bNull(GetOption(pa.ProviderOptions, "colored ink"))
                        Order.PrintDuplex = xNullFunctions.bNull(GetOption(pa.ProviderOptions, "double-sided"))

                        Select Case AccountInfo.ReturnAddressOption
                            Case SouthData.AccountInformation.ReturnAddressOptions.OtherAddress
                                Order.ReturnAddress1 = AccountInfo.ReturnAddressLine1
                                Order.ReturnAddress2 = AccountInfo.ReturnAddressLine2
                                Order.ReturnAddress3 = AccountInfo.ReturnAddressLine3
                                Order.ReturnAddress4 = AccountInfo.ReturnAddressLine4
                            Case Else
                                Order.ReturnAddress1 = ""
                                Order.ReturnAddress2 = ""
                                Order.ReturnAddress3 = ""
                                Order.ReturnAddress4 = ""
                        End Select
                        ' As in the first overload, the lookup overwrites the account lines
                        ' whenever it returns a row.
                        GetReturnAddressLinesForSouthData(AccountInfo.ReturnAddressOption, cfc.ClientID, Order.ReturnAddress1, Order.ReturnAddress2, Order.ReturnAddress3, Order.ReturnAddress4)

                        Dim pos As Integer = 1
                        For Each cf As ClientFile In cfc.Files
                            Dim pages As Integer = GetPDFFilePageCount(cf.File)
                            Dim pdf = New SouthData.Data
                            pdf.RecordID = cfc.Files.IndexOf(cf) + 1
                            cf.RecipientAddress.Get5Lines(pdf.MailingAddress1, pdf.MailingAddress2, pdf.MailingAddress3, pdf.MailingAddress4, pdf.MailingAddress5)
                            pdf.PDFFilename = IIf(bStampAndMerge, cfc.MergedPDFPath, cf.File)
                            pdf.PDFStartingPageNum = pos
                            pdf.PDFNumPages = pages
                            pdf.ReturnAddress1 = Order.ReturnAddress1
                            pdf.ReturnAddress2 = Order.ReturnAddress2
                            pdf.ReturnAddress3 = Order.ReturnAddress3
                            pdf.ReturnAddress4 = Order.ReturnAddress4
                            Order.DataRecords.Add(pdf)
                            pos += pages
                            po.PageCount += pages
                        Next

                        If Order.PostOrder(AccountInfo, po) Then
                            If Not po.Save(eMsg) Then Return False
                        Else
                            eMsg = "This print order failed for the following reason:  " & Order.ReturnMessage
                            Return False
                        End If

                    ' Providers with no case here fail before anything is sent for this
                    ' collection, while collections already handled stay posted and saved.
                    Case Else
                        eMsg = pa.Provider.Name & " is not supported by this print path; nothing was sent."
                        Return False
                End Select
            Next
            Return True
        Else
            eMsg = "Unable to find a 3rd-Party printer for this print job type."
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sends one prepared file through the OptimalOutsource statements-and-coupons post. This
    ''' method calls no PrintOrder save; po only carries the order into the post.
    ''' </summary>
    Public Function TransmitFileOptimalOutsourcing(eJobType As Assignment.PrintJobTypes, sFilePath As String, options As List(Of ProviderOption), user As Usr, ByRef erMsg As String) As Boolean
        Dim pa As Assignment = New Functions().GetAssignmentFromJobType(eJobType)
        ' Only an empty, non-Nothing path is rejected here; a Nothing path goes on to the post.
        If sFilePath IsNot Nothing AndAlso sFilePath = "" Then
            erMsg = "Missing file."
            Return False
        End If

        ' setup the order
        Dim OO As OptimalOutsource = New OptimalOutsource
        ' Account loading runs before the Try, so an exception here reaches the caller instead of
        ' becoming False.
        OO.LoadAccountInformation()
        Dim ccAIOO As OptimalOutsource.AccountInformation = OO.AccountInfo

        Dim po As PrintOrder = New PrintOrder
        po.Order = New OptimalOutsource.Order
        Dim ooOrder As OptimalOutsource.Order = po.Order

        ooOrder.PrintJobType = eJobType

        Try

            If pa IsNot Nothing Then
                'add options to the assignment
                If options.Count > 0 Then pa.ProviderOptions = options

                ' The job type passed is the one just stored on the order.
                If ooOrder.PostStatementsCouponsWithCSVFile(ooOrder.PrintJobType, sFilePath, ccAIOO, po) Then
                    'send the job to Optimal Outsourcing
                Else
                    erMsg = "This print order failed for the following reason:  " & ooOrder.ErrorMessage
                    Return False
                End If
            Else
                erMsg = "Unable to find a 3rd-Party printer for this print job type."
                Return False
            End If
        Catch ex As Exception
            ' ToString includes the exception type and stack trace, not only the message.
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Uploads a prepared file and saves a PrintOrder carrying the returned order number. Every
    ''' failure after the path and assignment checks comes back as False with its text in erMsg.
    ''' </summary>
    Public Function TransmitFileHOAMailers(eJobType As Assignment.PrintJobTypes,
                                           sFilePath As String,
                                           options As List(Of ProviderOption),
                                           clientID As Integer,
                                           ByRef erMsg As String) As Boolean
        Dim pa = New Functions().GetAssignmentFromJobType(eJobType)

        ' VB's = treats Nothing as equal to an empty string, so a Nothing path is rejected here
        ' too.
        If sFilePath = ""
            erMsg = "Missing file."
            Return False
        End If

        If pa Is Nothing Then
            erMsg = "Unable to find a 3rd-Party printer for this print job type."
            Return False
        End If

        Dim hm = New HoaMailers()
        hm.LoadAccountInformation()
        Dim ccAIHM = CType(hm.AccountInfo, HoaMailers.AccountInformation)

        Dim po = New PrintOrder()
        ' setup the order
        po.Order = New HoaMailers.Order()
        po.ClientID = clientID
        po.PrinterID = pa.Provider.PrinterID
        po.PrinterName = pa.Provider.Name
        po.OrderedBy = SharedObjects.Globals.gUsr.RefID
        ' Mailings is 0 because this path builds no client collection.
        po.Mailings = 0
        po.PrintJobType = eJobType
        po.Status = "Order Submitted"
        po.OrderDate = DateTime.Now.Date

        Dim ooOrder = CType(po.Order, HoaMailers.Order)
        ooOrder.PrintJobType = eJobType
        ooOrder.externalId = Guid.NewGuid().ToString()
        ' The order keeps the full path as its file name.
        ooOrder.fileName = sFilePath

        Try
            ' add options to the assignment
            If options.Count > 0 Then pa.ProviderOptions = options

            ' erMsg is handed to the upload, and any message the upload leaves there is checked
            ' after the save.
            Dim transmitFileResponse = ooOrder.UploadFileToHOAMailers(hm, sFilePath, erMsg)

            ' The upload's return value becomes the order number saved with the PrintOrder.
            po.OrderNumber = transmitFileResponse
            po.Order = ooOrder

            ' Success is judged by erMsg alone, and Save runs even when the upload has already
            ' written a message.
            po.Save(erMsg)

            ' A non-empty message becomes an exception that the Catch turns into False, so erMsg
            ' ends up holding that exception's full ToString text around the original message.
            If Not erMsg.Length = 0 Then
                Throw New Caliber.Exceptions.ThirdPartyPrinterException(erMsg)
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Unlike the HOAMailers upload, exceptions here reach the caller instead of becoming False.
    ''' Only a null or empty path, or a job type with no assignment, returns False.
    ''' </summary>
    Public Function TransmitFilePagePerPage(eJobType As Assignment.PrintJobTypes,
                                            sFilePath As String,
                                            options As List(Of ProviderOption),
                                            clientID As Integer,
                                            lines As Integer,
                                            ByRef erMsg As String) As Boolean
        If sFilePath = ""
            erMsg = "Missing file."
            Return False
        End If

        Dim pa = New Functions().GetAssignmentFromJobType(eJobType)

        ' setup the order
        If pa Is Nothing Then
            erMsg = "Unable to find a 3rd-Party printer for this print job type."
            Return False
        End If

        Dim ppp = New PagePerPage()

        Dim po = New PrintOrder()
        po.Order = New PagePerPage.Order()
        po.ClientID = clientID
        po.PrinterID = pa.Provider.PrinterID
        po.PrinterName = pa.Provider.Name
        po.OrderedBy = SharedObjects.Globals.gUsr.RefID
        po.Mailings = 0
        po.PrintJobType = eJobType
        po.Status = "Order Submitted"
        po.OrderDate = DateTime.Now.Date

        Dim pppOrder = CType(po.Order, PagePerPage.Order)

        Try
            ' verify we have an assignment
            If options.Count > 0 Then pa.ProviderOptions = options

            ' lines goes to the upload along with the file, provider, job type and po, and the
            ' upload's return value becomes the order number.
            Dim uploadfileResponse = pppOrder.UploadFile(sFilePath, lines, pa.Provider, eJobType, po)

            po.OrderNumber = uploadfileResponse
            po.Order = pppOrder

            ' Save runs before erMsg is checked; a non-empty message becomes a
            ' ThirdPartyPrinterException that the Catch re-throws to the caller.
            po.Save(erMsg)

            If Not String.IsNullOrEmpty(erMsg)
                Throw New Caliber.Exceptions.ThirdPartyPrinterException(erMsg)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return true
    End Function

    ''' <summary>
    ''' Submits one prepared data file as a new order and saves a PrintOrder with the returned order
    ''' number and total. Exceptions, including the one raised for a non-empty erMsg, reach the
    ''' caller; only an empty or Nothing path or a missing assignment returns False.
    ''' </summary>
    Public Function TransmitFileBankACount(eJobType As Assignment.PrintJobTypes,
                                           sFilePath As String,
                                           options As List(Of ProviderOption),
                                           clientID As Integer,
                                           lines As Integer,
                                           user as Usr,
                                           ByRef erMsg As String) As Boolean
        If sFilePath = ""
            erMsg = "Missing file."
            Return False
        End If

        Dim pa = New Functions().GetAssignmentFromJobType(eJobType)

        ' setup the order
        If pa Is Nothing Then
            erMsg = "Unable to find a 3rd-Party printer for this print job type."
            Return False
        End If

        Dim bac = New BankACount()

        Dim po = New PrintOrder()
        po.Order = New BankACount.Order()
        po.ClientID = clientID
        po.PrinterID = pa.Provider.PrinterID
        po.PrinterName = pa.Provider.Name
        po.OrderedBy = SharedObjects.Globals.gUsr.RefID
        po.Mailings = 0
        po.PrintJobType = eJobType
        po.Status = "Order Submitted"
        po.OrderDate = DateTime.Now.Date

        Dim bacOrder = CType(po.Order, BankACount.Order)

        Try
            ' verify we have an assignment
            If options.Count > 0 Then pa.ProviderOptions = options

            bacOrder.DataFile = sFilePath
            ' The assignment's provider must be a BankACount object, or CType throws and the
            ' exception goes to the caller. Its account user name and password travel with the
            ' order.
            bacOrder.UserName= CStr(CType(pa.Provider,BankACount).AccountInfo.UserName)
            bacOrder.Password= CStr(CType(pa.Provider,BankACount).AccountInfo.Password)
            ' Statements map to STATEMENT, Coupons to COUPON and every other job type to
            ' PDFLETTER.
            Select Case eJobType
                Case Assignment.PrintJobTypes.Statements
                    bacOrder.Product="STATEMENT"
                Case Assignment.PrintJobTypes.Coupons
                    bacOrder.Product="COUPON"
                Case Else
                    bacOrder.Product="PDFLETTER"
            End Select
            ' OrderedBy on the provider order is the passed user's name, while po.OrderedBy uses
            ' the global user's RefID; user must not be Nothing here.
            bacOrder.OrderedBy = user.Username
            bacOrder.ProofOrder = "No"

            ' po reads its order number and total from bacOrder.Response after this call.
            bacOrder.NewOrder(CType(pa.Provider,BankACount))

            po.OrderNumber = bacOrder.Response.OrderNumber
            ' A missing total is stored as 0. IIf evaluates both branches, and passing an empty
            ' Nullable Total as Object yields Nothing without throwing.
            po.Cost = IIf(Not bacOrder.Response.Total.HasValue, 0, bacOrder.Response.Total)
            po.Order = bacOrder

            po.Save(erMsg)

            If Not String.IsNullOrEmpty(erMsg)
                Throw New Caliber.Exceptions.ThirdPartyPrinterException(erMsg)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return true
    End Function

    ''' <summary>
    ''' Builds "cs" plus a 14-digit time stamp plus a random number from 0 to 10000, then cuts the
    ''' result to 20 characters.
    ''' </summary>
    Private Function CreateUniqueDocID() As String
        Dim currentTime As Date = Now()
        ' Month, day, hour, minute and second are padded to two digits, so the stamp is 14 digits
        ' for four-digit years. Rnd with a positive argument returns the next number of its
        ' sequence, and scaling by 10000 then rounding with CInt gives 0 to 10000.
        Dim postFix As String = "cs" & currentTime.Year & currentTime.Month.ToString.PadLeft(2, "0") & currentTime.Day.ToString.PadLeft(2, "0") & _
            currentTime.Hour.ToString.PadLeft(2, "0") & currentTime.Minute.ToString.PadLeft(2, "0") & currentTime.Second.ToString.PadLeft(2, "0") & _
            CInt(Rnd(Now.Ticks) * 10000).ToString

        ' The fixed part is 16 characters, so at most 4 random digits survive: 10000 becomes 1000
        ' after the cut, and values under 1000 leave a shorter ID, so 7 gives 17 characters.
        If postFix.Length > 20 Then postFix = postFix.Substring(0, 20)

        Return postFix
    End Function

    ''' <summary>
    ''' Runs TPP_GetReturnAddress_SouthData with the option's integer value and the client ID. The
    ''' four ByRef lines are written only when rows come back, with the last row winning; otherwise
    ''' the caller's values stay as they were, which the SouthData case relies on to keep the
    ''' account lines. A failed query reports nothing to the caller.
    ''' </summary>
    Private Sub GetReturnAddressLinesForSouthData(raOption As SouthData.AccountInformation.ReturnAddressOptions, ClientID As Integer, ByRef raLine1 As String, ByRef raLine2 As String, ByRef raLine3 As String, ByRef raLine4 As String)
        Dim DS As DataSet = New DataSet
        Dim Err As String = ""
        Dim Str As String = ""

        Str = "EXEC TPP_GetReturnAddress_SouthData " & xNullFunctions.iNull(raOption) & ", " & xNullFunctions.iNull(ClientID)
        If DT.SelectFill(Str, "RA", DS, Err) Then
            For Each ra As DataRow In DS.Tables("RA").Rows
                raLine1 = xNullFunctions.sNull(ra("RALine1"))
                raLine2 = xNullFunctions.sNull(ra("RALine2"))
                raLine3 = xNullFunctions.sNull(ra("RALine3"))
                raLine4 = xNullFunctions.sNull(ra("RALine4"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the seven LetterStream sender fields: the last row wins, and no rows leave
    ''' the caller's empty strings untouched.
    ''' </summary>
    Private Sub GetReturnAddressLinesForLetterStream(raOption As LetterStream.AccountInformation.ReturnAddressOptions, ClientID As Integer, ByRef Name1 As String, ByRef Name2 As String, ByRef Addr1 As String, ByRef Addr2 As String, ByRef City As String, ByRef State As String, ByRef Zip As String)
        Dim DS As DataSet = New DataSet
        Dim Err As String = ""
        Dim Str As String = ""

        Str = "EXEC TPP_GetReturnAddress_LetterStream " & xNullFunctions.iNull(raOption) & ", " & xNullFunctions.iNull(ClientID)
        If DT.SelectFill(Str, "RA", DS, Err) Then
            For Each ra As DataRow In DS.Tables("RA").Rows
                Name1 = xNullFunctions.sNull(ra("Name1"))
                Name2 = xNullFunctions.sNull(ra("Name2"))
                Addr1 = xNullFunctions.sNull(ra("Addr1"))
                Addr2 = xNullFunctions.sNull(ra("Addr2"))
                City = xNullFunctions.sNull(ra("City"))
                State = xNullFunctions.sNull(ra("State"))
                Zip = xNullFunctions.sNull(ra("Zip"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns an employee built from the last matching Employees row, or Nothing when no row
    ''' matches or the query fails.
    ''' </summary>
    Private Function GetEmployeeAdditionalInfo(EmployeeID As Integer) As Common_Objects.Employee
        Dim Responsible As Common_Objects.Employee  = Nothing

        Dim DS As DataSet = New DataSet()
        Dim Err As String = ""
        Dim Str As String = ""

        Str = "SELECT * FROM Employees WHERE EmployeeID = " & xNullFunctions.iNull(EmployeeID)
        If DT.SelectFill(Str, "E", DS, Err) Then
            For Each r As DataRow In DS.Tables("E").Rows
                Responsible = new Common_Objects.Employee (r, Nothing)
            Next
        End If
        Return Responsible
    End Function

    ''' <summary>
    ''' Any exception while opening the PDF, such as for a missing or damaged file, counts the file
    ''' as one page, so page totals and starting pages still advance instead of failing the order.
    ''' </summary>
    Private Function GetPDFFilePageCount(file As String) As Integer
        Dim PageCount As Integer
        Try
            PageCount = (New EO.Pdf.PdfDocument(file)).Pages.Count
        Catch ex As Exception
            PageCount = 1
        End Try
        Return PageCount
    End Function

    ''' <summary>
    ''' Matches option names case-insensitively and returns the first match, so Duplex finds duplex.
    ''' A missing name returns an empty string as Object, which callers pass through sNull or bNull.
    ''' </summary>
    Private Function GetOption(options As List(Of ProviderOption), item As String) As Object
        For Each p As ProviderOption In options
            If p.Name.ToLower = item.ToLower Then Return p.Value
        Next
        Return ""
    End Function
End Class
