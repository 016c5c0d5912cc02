' Submits print jobs to a remote mail-printing service. The provider object loads its API key and
' return-address choice from the database and looks up its service and status URLs on first use.
' An Order then runs two steps in sequence: GenerateImportUrlAsync sends the job's options with a
' bearer token and gets back an ImportResult holding ids and an upload URL, and PutFileAsync PUTs
' a zip to that URL. The zip holds either one given file or a set of PDFs plus a generated CSV
' manifest. Order is binary-serializable; its stream is excluded, and ReconstructOrder rebuilds it
' from the Base64 Data text.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Text
Imports System.Net.Http
Imports ThirdPartyPrinting.HoaMailers.AccountInformation
Imports System.Net
Imports AlmeVo
Imports StaticObjects.Classes.UnifiedUserSettingsPath

Public Class HoaMailers
    Inherits Provider

    ''' <summary>
    ''' Fixed provider identity returned by PrinterProvider; nothing in this class assigns it again.
    ''' </summary>
    Private _PrinterProvider As AlmeVo.Enums.PrintingProviders = AlmeVo.Enums.PrintingProviders.HOAMailers
    Public Overrides ReadOnly Property PrinterProvider As AlmeVo.Enums.PrintingProviders
        Get
            Return _PrinterProvider
        End Get
    End Property
#Region "Constructors"
    'Constructor with mandatory parameters
    Public Sub New(ByVal dr As DataRow)
        MyBase.New(dr)
        ' Runs after the base constructor has processed the row, so the account lookup sees
        ' whatever PrinterID state the base set from it.
        LoadAccountInformation()
    End Sub

    Public Sub New()
        ' Does not load account settings; callers must call LoadAccountInformation before API_Key
        ' or the return-address fields are read.
        MyBase.New()
    End Sub
#End Region
#Region "Support Classes"
    ''' <summary>
    ''' Holds the settings read by LoadAccountInformation: the bearer token for the API, which
    ''' return address to print, and four free-text lines for the OtherAddress choice.
    ''' </summary>
    Public Class AccountInformation
#Region "Data dictionary"
        Private mAPI_Key As String
#Region "ReturnAddress"
        ''' <summary>
        ''' Numeric values follow declaration order, 0 through 4, as the trailing comments show.
        ''' </summary>
        Public Enum ReturnAddressOptions
            ManagementCompanyAddress    '0
            ClientNameCareOfManagementCompanyNameAndAddress    '1
            ClientOfficialAddress   '2
            ClientBillingAddress    '3
            OtherAddress    '4
        End Enum
        ''' <summary>
        ''' Stays ManagementCompanyAddress unless a settings row marks another option as true.
        ''' </summary>
        Private mReturnAddressOption As ReturnAddressOptions = ReturnAddressOptions.ManagementCompanyAddress
        Private mReturnAddressLine1 As String
        Private mReturnAddressLine2 As String
        Private mReturnAddressLine3 As String
        Private mReturnAddressLine4 As String

#End Region

#End Region
#Region "Properties"
        Public Property API_Key() As String
            Get
                Return mAPI_Key
            End Get
            Set(ByVal value As String)
                mAPI_Key = value
            End Set
        End Property
#Region "Return Address"
        Public Property ReturnAddressOption() As ReturnAddressOptions
            Get
                Return mReturnAddressOption
            End Get
            Set(ByVal value As ReturnAddressOptions)
                mReturnAddressOption = value
            End Set
        End Property

        Public Property ReturnAddressLine1() As String
            Get
                Return mReturnAddressLine1
            End Get
            Set(value As String)
                mReturnAddressLine1 = value
            End Set
        End Property

        Public Property ReturnAddressLine2() As String
            Get
                Return mReturnAddressLine2
            End Get
            Set(value As String)
                mReturnAddressLine2 = value
            End Set
        End Property

        Public Property ReturnAddressLine3() As String
            Get
                Return mReturnAddressLine3
            End Get
            Set(value As String)
                mReturnAddressLine3 = value
            End Set
        End Property

        Public Property ReturnAddressLine4() As String
            Get
                Return mReturnAddressLine4
            End Get
            Set(value As String)
                mReturnAddressLine4 = value
            End Set
        End Property
#End Region
#End Region
#Region "Constructors"
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets only the key; the return-address option keeps its default and the four lines stay
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByVal apiKey As String)
            mAPI_Key = apiKey
        End Sub
#End Region
    End Class
#End Region

    ''' <summary>
    ''' Replaces AccountInfo with a new object on every call, so values from an earlier load are
    ''' discarded rather than merged. Each row from the stored procedure is a name/value pair: Name
    ''' picks the property and Value supplies its content. Rows whose name matches no case are
    ''' skipped.
    ''' </summary>
    Public Overrides Sub LoadAccountInformation()
        Dim erMsg As String = ""
        Dim ds As New DataSet
        Dim sql As String = ""
        Me.AccountInfo = New AccountInformation
        ' Typed local view of the same object, used for API_Key; the other cases write through
        ' Me.AccountInfo.
        Dim accountInfo As AccountInformation = CType(Me.AccountInfo, AccountInformation)

        ' Reading PrinterID here can trigger its lookup by name when the base value is still 0.
        sql = "EXEC TPP_LoadProviderAccountInfo " & xNullFunctions.iNull(Me.PrinterID, 1, True)
        ' If the query fails, the loop is skipped and the new object keeps its defaults; erMsg is
        ' not passed on to the caller.
        If DT.SelectFill(sql, "AI", ds, erMsg) Then
            'Now load all account information to the targeted object based on the name of the value
            For Each row As DataRow In ds.Tables("AI").Rows
                Select Case xNullFunctions.sNull(row.Item("Name"), 0, True)
                    Case "HMAPI_Key"
                        accountInfo.API_Key = xNullFunctions.sNull(row.Item("Value"), 0, True)
                    Case "HMManagementCoAddress"
                        ' Each of the five option flags sets the option only when its value is
                        ' true, and a false row changes nothing. If several are true, the one read
                        ' last wins: a true HMClientOfficialAddress followed by a true
                        ' HMOtherAddress leaves OtherAddress.
                        If xNullFunctions.bNull(row.Item("Value"), 0, True) Then Me.AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                    Case "HMClientNameMgmtCoAddress"
                        If xNullFunctions.bNull(row.Item("Value"), 0, True) Then Me.AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                    Case "HMClientOfficialAddress"
                        If xNullFunctions.bNull(row.Item("Value"), 0, True) Then Me.AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                    Case "HMClientBillingAddress"
                        If xNullFunctions.bNull(row.Item("Value"), 0, True) Then Me.AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientBillingAddress
                    Case "HMOtherAddress"
                        If xNullFunctions.bNull(row.Item("Value"), 0, True) Then Me.AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.OtherAddress
                    Case "HMOtherAddressLine1"
                        Me.AccountInfo.ReturnAddressLine1 = xNullFunctions.sNull(row.Item("Value"), 0, True)
                    Case "HMOtherAddressLine2"
                        Me.AccountInfo.ReturnAddressLine2 = xNullFunctions.sNull(row.Item("Value"), 0, True)
                    Case "HMOtherAddressLine3"
                        Me.AccountInfo.ReturnAddressLine3 = xNullFunctions.sNull(row.Item("Value"), 0, True)
                    Case "HMOtherAddressLine4"
                        Me.AccountInfo.ReturnAddressLine4 = xNullFunctions.sNull(row.Item("Value"), 0, True)
                End Select
            Next
        End If

    End Sub

    Public Overloads Overrides Property PrinterID() As Integer
        Get
            ' When the base holds 0, the id is queried from ThirdPartyPrinters by the provider's
            ' fixed name. MyBase.PrinterID is passed as the target argument, and the base value is
            ' then returned.
            If MyBase.PrinterID = 0 Then
                Dim erMsg As String = ""
                Dim sql As String = ""
                sql = "SELECT PrinterID FROM ThirdPartyPrinters WHERE Name = 'HOAMailers'"
                DT.SelectScalarInteger(sql, MyBase.PrinterID, erMsg)
            End If
            Return MyBase.PrinterID
        End Get
        Set(ByVal value As Integer)
            MyBase.PrinterID = value
        End Set
    End Property

    Private mApiUrl As String
    Public ReadOnly Property ApiUrl() As String
        Get

            ' VB's = treats an uninitialized Nothing as equal to "", so the first read always runs
            ' the query. Later reads reuse the cached value.
            If mApiUrl = "" Then
                Dim erMsg As String = ""
                Dim sql As String = ""
                sql = "SELECT URL FROM ThirdPartyPrinters WHERE Name  = 'HOAMailers'"
                DT.SelectScalarString(sql, mApiUrl, erMsg)
                ' An empty URL throws here with the query's error text, so callers get an
                ' exception rather than building request URLs on an empty base.
                If mApiUrl = "" Then Throw New ThirdPartyPrinterException("Unable to load the printer service URL. " & erMsg)
            End If
            Return mApiUrl
        End Get
    End Property

    Private mStatusUrl As String
    Public ReadOnly Property StatusURL() As String
        Get
            ' Loaded lazily from the OrderLink column like ApiUrl, but an empty result is returned
            ' without an exception, and the query runs again on the next read.
            If mStatusUrl = "" Then
                Dim erMsg As String = ""
                Dim sql As String = ""
                sql = "SELECT OrderLink FROM ThirdPartyPrinters WHERE Name = 'HOAMailers'"
                DT.SelectScalarString(sql, mStatusUrl, erMsg)
            End If
            Return mStatusUrl
        End Get
    End Property

#Region "Methods"
    ''' <summary>
    ''' Rebuilds an Order from bytes produced by BinaryFormatter. Files is not serialized, so it is
    ''' recreated from the Base64 Data text. When Data is Nothing, Files is an empty stream.
    ''' </summary>
    Public Function ReconstructOrder(ByVal bin As Byte()) As Order
        Dim stream As New MemoryStream()
        Dim formatter As New BinaryFormatter()
        stream.Write(bin, 0, bin.Length)
        ' Rewinds the copy so Deserialize reads from its first byte.
        stream.Position = 0
        Dim reconstructed As Order = CType(formatter.Deserialize(stream), Order)
        reconstructed.Files = New MemoryStream()
        If Not IsNothing(reconstructed.Data) Then
            Dim fileByteArray As Byte() = System.Convert.FromBase64String(reconstructed.Data)
            reconstructed.Files.Write(fileByteArray, 0, fileByteArray.Length)
            ' Rewound so later readers of Files start at the first decoded byte.
            reconstructed.Files.Position = 0
        End If
        stream.Close()
        Return reconstructed
    End Function

#End Region

    Public Overrides Function ContainOptions(printJobType As Assignment.PrintJobTypes) As Boolean
        ' True only for Statements, Maintenance, Miscellaneous and Delinquency; every other job
        ' type returns false.
        Return printJobType = Assignment.PrintJobTypes.Statements OrElse printJobType = Assignment.PrintJobTypes.Maintenance OrElse printJobType = Assignment.PrintJobTypes.Miscellaneous OrElse printJobType = Assignment.PrintJobTypes.Delinquency
    End Function

    ''' <summary>
    ''' Carries one job's print options and payload for both the import request and the upload. It
    ''' is Serializable, together with its Data rows, so a whole order can be stored as bytes and
    ''' read back through ReconstructOrder.
    ''' </summary>
    <Serializable>
    Public Class Order
#Region "Constructors"
        Public Sub New()
        End Sub

        Public Sub New(mExternalId As String, mFileName As String)
            ' The parameter names shadow the fields, so Me. is what makes these assignments reach
            ' the fields.
            Me.mExternalId = mExternalId
            Me.mFileName = mFileName
        End Sub
#End Region


#Region "Order properties and variables"
        Private mExternalId As String
        Public Property externalId() As String
            Get
                Return mExternalId
            End Get
            Set(ByVal value As String)
                mExternalId = value
            End Set
        End Property
        ''' <summary>
        ''' Fixed at application/zip and sent as fileMimeType in the import request; the property
        ''' setter has an empty body, so assignments leave it unchanged.
        ''' </summary>
        Private ReadOnly mFileMimeType As String = "application/zip"
        Public Property fileMimeType() As String
            Get
                Return mFileMimeType
            End Get
            Set(value As String)
            End Set
        End Property
        Private mFileName As String
        Public Property fileName() As String
            Get
                Return mFileName
            End Get
            Set(ByVal value As String)
                mFileName = value
            End Set
        End Property
        Private mPrintJobType As Assignment.PrintJobTypes
        Public Property PrintJobType() As Assignment.PrintJobTypes
            Get
                Return mPrintJobType
            End Get
            Set(ByVal value As Assignment.PrintJobTypes)
                mPrintJobType = value
            End Set
        End Property


        ''' <summary>
        ''' Excluded from binary serialization; ReconstructOrder recreates it from Data after
        ''' deserializing.
        ''' </summary>
        <NonSerialized>
        Private mFiles As Stream

        Public Property Files() As Stream
            Get
                Return mFiles
            End Get
            Set(ByVal value As Stream)
                mFiles = value
            End Set
        End Property
        Private mData As String

        Public Property Data() As String
            Get
                Return mData
            End Get
            Set(ByVal value As String)
                mData = value
            End Set
        End Property

        ''' <summary>
        ''' Per-recipient rows read only by GenerateFileStreamForLetters, so they must be set to a
        ''' list before PostOrder runs.
        ''' </summary>
        Private mDataRecords As List(Of HoaMailers.Data)
        Public Property DataRecords() As List(Of HoaMailers.Data)
            Get
                Return mDataRecords
            End Get
            Set(ByVal value As List(Of HoaMailers.Data))
                mDataRecords = value
            End Set
        End Property
        ''' <summary>
        ''' These four Boolean flags go into the JSON import body; the per-row string flags in Data
        ''' go into the CSV separately.
        ''' </summary>
        Private mIncludeReturnEnvelope As Boolean
        Public Property IncludeReturnEnvelope() As Boolean
            Get
                Return mIncludeReturnEnvelope
            End Get
            Set(ByVal value As Boolean)
                mIncludeReturnEnvelope = value
            End Set
        End Property
        Private mIsCertified As Boolean
        Public Property IsCertified() As Boolean
            Get
                Return mIsCertified
            End Get
            Set(ByVal value As Boolean)
                mIsCertified = value
            End Set
        End Property
        Private mIsColor As Boolean
        Public Property IsColor() As Boolean
            Get
                Return mIsColor
            End Get
            Set(ByVal value As Boolean)
                mIsColor = value
            End Set
        End Property
        Private mIsDuplex As Boolean
        Public Property IsDuplex() As Boolean
            Get
                Return mIsDuplex
            End Get
            Set(ByVal value As Boolean)
                mIsDuplex = value
            End Set
        End Property
#End Region
#Region "Public methods"
        Public Function UploadFileToHOAMailers(printProvider As HoaMailers, fileName As String, ByRef erMsg As String) As String
            ' The async request runs on the thread pool and is waited on synchronously, so the
            ' caller blocks. A failure inside it surfaces from Wait as an AggregateException.
            Dim processingTask As Task(Of ImportResult) = Task.Run(Function() GenerateImportUrlAsync(Me.PrintJobType, DirectCast(printProvider.AccountInfo, HoaMailers.AccountInformation).API_Key, printProvider.ApiUrl))
            processingTask.Wait()
            Dim retResult As ImportResult = processingTask.Result
            ' Compression happens only after step one has returned, so a zip failure throws after
            ' the import request was already accepted by the service.
            Dim filePath As String = Me.GenerateFileStreamForStatementsAndCoupons(fileName, erMsg)
            Me.PutFileAsync(retResult.fileUploadUrl, filePath)
            ' The single-file path returns the service's orderId, whereas PostOrder stores
            ' importId.
            Return retResult.orderId
        End Function

        ''' <summary>
        ''' Letter path: fills po from step one, then builds and uploads the zip. Returns True only
        ''' when the reply's message equals "success"; errors from step two throw instead of
        ''' returning False.
        ''' </summary>
        Public Function PostOrder(printProvider As HoaMailers, ByRef po As PrintOrder, ByRef eMsg As String) As Boolean
            Dim processingTask As Task(Of ImportResult) = Task.Run(Function() GenerateImportUrlAsync(Me.PrintJobType, DirectCast(printProvider.AccountInfo, HoaMailers.AccountInformation).API_Key, printProvider.ApiUrl))
            processingTask.Wait()
            ' The task has already completed, so each later Result read returns the same
            ' ImportResult without blocking.
            po.OrderNumber = processingTask.Result.importId
            po.OrderDate = Now()
            po.OrderAccepted = True
            po.OrderID = 0
            Dim filePath As String = Me.GenerateFileStreamForLetters(eMsg)
            Me.PutFileAsync(processingTask.Result.fileUploadUrl, filePath)
            ' po holds a reference to this same Order, so later changes to it show through
            ' po.Order.
            po.Order = Me
            Return processingTask.Result.message = "success"
        End Function
#End Region
#Region "Private methods"
        ''' <summary>
        ''' Zips the single source file into a uniquely named temp\&lt;guid&gt;.zip and returns that
        ''' path. Before zipping, it stores the raw file bytes in two places: as Base64 in Data and
        ''' in Files. Any failure, including a false from ZipTheseFiles, is rethrown as one
        ''' exception that carries the full inner exception text.
        ''' </summary>
        Private Function GenerateFileStreamForStatementsAndCoupons(sFileToZip As String, ByRef erMsg As String) As String
            Try
                Dim zipFilePath As String
                Dim zFileGuid As String = Guid.NewGuid().ToString()
                Dim destinationFolderPath = gUnifiedUserSettingsPath

                Dim filesToUpload As New List(Of String) From {
                    sFileToZip
                }

                ' The settings path is joined to temp\ with no separator added, so
                ' gUnifiedUserSettingsPath must already end with one.
                zipFilePath = $"{destinationFolderPath}temp\{zFileGuid}.zip"
                Dim ff As Byte() = GetFile(sFileToZip)
                mData = System.Convert.ToBase64String(ff)
                mFiles = New System.IO.MemoryStream()
                mFiles.Write(ff, 0, ff.Length)
                mFiles.Position = 0 'added this line of code to make sure the system will start reading fomr the first position of the slip network stream

                If ZipTheseFiles(zipFilePath, filesToUpload, erMsg) Then
                    Return zipFilePath
                Else
                    Throw New System.IO.IOException(erMsg)
                End If
            Catch ex As Exception
                Throw New Exception($"Error in Caliber when compressing the file for HOAMailers. {ex.ToString}")
            End Try
        End Function

        ''' <summary>
        ''' Writes one CSV line per DataRecords entry and collects each row's PDF path. It then zips
        ''' all those PDFs plus the CSV, loads the zip's bytes into Files and returns the zip path.
        ''' Data is left unchanged here.
        ''' </summary>
        Private Function GenerateFileStreamForLetters(ByRef erMsg As String) As String

            Dim fileGuid As Guid = Guid.NewGuid()
            Dim zFileGuid As String = fileGuid.ToString()
            Dim destinationFolderPath = gUnifiedUserSettingsPath
            Dim sb As New StringBuilder()
            Dim zipFilePath As String = $"{destinationFolderPath}temp\{zFileGuid}.zip"
            Dim filesToUpload As New List(Of String)

            For Each row As HoaMailers.Data In mDataRecords
                ' Columns are positional with no header line. Text fields pass through dblQNull,
                ' while the two page numbers are written raw. The PDF column keeps only the part
                ' after the last backslash, so C:\out\a\letter7.pdf becomes letter7.pdf; a name
                ' with no backslash gives LastIndexOf -1, and Substring(0) keeps it whole.
                sb.AppendLine(dblQNull(row.AccountID) & "," &
                dblQNull(row.AssociationID) & "," &
                dblQNull(row.ManagementID) & "," &
                dblQNull(row.CorrespondenceID) & "," &
                row.PDFStartingPageNum & "," &
                row.PDFNumPages & "," &
                dblQNull(row.PDFFilename.Substring(row.PDFFilename.LastIndexOf("\") + 1)) & "," &
                dblQNull(row.MailingAddress1) & "," &
                dblQNull(row.MailingAddress2) & "," &
                dblQNull(row.MailingAddress3) & "," &
                dblQNull(row.MailingAddress4) & "," &
                dblQNull(row.MailingAddress5) & "," &
                dblQNull(row.MailingAddressCountry) & "," &
                dblQNull(row.ReturnAddress1) & "," &
                dblQNull(row.ReturnAddress2) & "," &
                dblQNull(row.ReturnAddress3) & "," &
                dblQNull(row.ReturnAddress4) & "," &
                dblQNull(row.ReturnAddress5) & "," &
                dblQNull(row.ReturnAddressCountry) & "," &
                dblQNull(row.RemitAddress1) & "," &
                dblQNull(row.RemitAddress2) & "," &
                dblQNull(row.RemitAddress3) & "," &
                dblQNull(row.RemitAddress4) & "," &
                dblQNull(row.RemitAddress5) & "," &
                dblQNull(row.RemitAddressCountry) & "," &
                dblQNull(row.includeReturnEnvelope) & "," &
                dblQNull(row.isCertified) & "," &
                dblQNull(row.isColor) & "," &
                dblQNull(row.isDuplex))
                ' The full path is kept for zipping, and a PDF shared by several rows appears in
                ' this list once per row.
                filesToUpload.Add(row.PDFFilename)
            Next

            ' The CSV shares the zip's guid, so each call writes its own pair of temp files;
            ' neither is deleted here.
            File.WriteAllText($"{destinationFolderPath}temp\{zFileGuid}.csv", sb.ToString())

            filesToUpload.Add($"{destinationFolderPath}temp\{zFileGuid}.csv")
            If ZipTheseFiles(zipFilePath, filesToUpload, erMsg) Then
                Dim ff As Byte() = GetFile(zipFilePath)
                mFiles = New System.IO.MemoryStream()
                mFiles.Write(ff, 0, ff.Length)
                mFiles.Position = 0 'added this line of code to make sure the system will start reading fomr the first position of the slip network stream
                Return zipFilePath
            Else
                Throw New IOException(erMsg)
            End If
        End Function

        ''' <summary>
        ''' Step two runs synchronously: it reads the whole zip from disk and sends it as the body
        ''' of a PUT to the URL returned by step one. Any error, including a non-OK status, is
        ''' rethrown with only the inner message text.
        ''' </summary>
        Private Sub PutFileAsync(putUrl As String, filePath As String)
            Try
                Dim webStream As MemoryStream
                Dim request As HttpWebRequest = HttpWebRequest.Create(putUrl)
                request.ContentType = "application/json"
                request.Method = "PUT"
                request.UserAgent = "Caliber.Desktop/5.0"
                ' Buffering the bytes first lets ContentLength be set to their exact size before
                ' the request stream is opened. The initial capacity only presizes the buffer.
                webStream = New MemoryStream(100240)
                Dim requestWriter As StreamWriter = New StreamWriter(webStream)
                Dim ff As Byte() = System.IO.File.ReadAllBytes(filePath)
                webStream.Write(ff, 0, ff.Length)
                requestWriter.Flush()
                request.ContentLength = webStream.Length
                Using putStream As Stream = request.GetRequestStream()
                    webStream.WriteTo(putStream)
                End Using
                webStream.Close()
                ' GetResponse itself throws for most error statuses. The StatusCode check
                ' therefore catches only non-OK success codes such as 204, and the catch below
                ' rewraps both kinds of failure.
                Using putResponse As HttpWebResponse = request.GetResponse()
                    Using putResponseReader As StreamReader = New StreamReader(putResponse.GetResponseStream())
                        If putResponse.StatusCode <> HttpStatusCode.OK Then Throw New Exception(putResponseReader.ReadToEnd())
                    End Using
                End Using


            Catch ex As Exception
                Throw New Exception($"Error on HOAMailers step two- {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Step one: PUTs a JSON body with the order's file name, external id, MIME type and four
        ''' print flags, authenticated with the API key as a bearer token. The reply is deserialized
        ''' into ImportResult. Statements and Coupons have their own endpoints; Maintenance,
        ''' Compliance, Miscellaneous and Delinquency share the correspondences endpoint.
        ''' </summary>
        Private Async Function GenerateImportUrlAsync(printJobType As Assignment.PrintJobTypes, token As String, apiUrl As String) As Task(Of ImportResult)
            Using client = New HttpClient()
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " & token)
                ' Declared as Object so its members are bound at run time, which depends on Option
                ' Strict being off. The member names become the JSON property names exactly as
                ' written.
                Dim jsonObject As Object = New Dynamic.ExpandoObject()
                jsonObject.filename = Me.fileName
                jsonObject.externalId = Me.externalId
                jsonObject.fileMimeType = Me.fileMimeType
                jsonObject.duplex = Me.IsDuplex
                jsonObject.color = Me.IsColor
                jsonObject.certifiedMail = Me.IsCertified
                jsonObject.includeReturnEnvelopes = Me.IncludeReturnEnvelope
                Dim content = New StringContent(JsonConvert.SerializeObject(jsonObject), System.Text.Encoding.UTF8, "application/json")
                Dim url As String = String.Empty
                Select Case printJobType
                    Case Assignment.PrintJobTypes.Statements
                        url = $"{apiUrl}/api/statements/import"
                    Case Assignment.PrintJobTypes.Coupons
                        url = $"{apiUrl}/api/coupon-books/import"
                    Case Assignment.PrintJobTypes.Maintenance
                        url = $"{apiUrl}/api/correspondences/import"
                    Case Assignment.PrintJobTypes.Compliance
                        url = $"{apiUrl}/api/correspondences/import"
                    Case Assignment.PrintJobTypes.Miscellaneous
                        url = $"{apiUrl}/api/correspondences/import"
                    Case Assignment.PrintJobTypes.Delinquency
                        url = $"{apiUrl}/api/correspondences/import"
                    Case Else
                        ' An unsupported job type throws before any HTTP request is sent.
                        Throw New Exception($"The job type:{printJobType.ToString} is not supported for HOAMailers.")
                End Select
                ' A non-success status throws with the response body in the message. On success,
                ' Json.NET ignores unmatched JSON fields and leaves missing ones Nothing.
                Dim response = Await client.PutAsync(url, content)
                If response.IsSuccessStatusCode Then
                    Dim result = Await response.Content.ReadAsStringAsync
                    Return JsonConvert.DeserializeObject(Of ImportResult)(result)

                Else
                    'Seems like we got a failure.
                    Throw New Exception($"Error on HOAMailers step one- submitting the file. {Await response.Content.ReadAsStringAsync()}")
                End If
            End Using
        End Function

#End Region


    End Class


    ''' <summary>
    ''' Reply of the import request. importId becomes PrintOrder.OrderNumber, orderId is returned by
    ''' the single-file path, fileUploadUrl is the target of the step-two PUT, and message is
    ''' compared to "success".
    ''' </summary>
    Public Class ImportResult
        Public Sub New()
        End Sub
#Region "Methods"
        Private mImportId As String
        Public Property importId() As String
            Get
                Return mImportId
            End Get
            Set(ByVal value As String)
                mImportId = value
            End Set
        End Property

        Private mOrderId As String
        Public Property orderId() As String
            Get
                Return mOrderId
            End Get
            Set(ByVal value As String)
                mOrderId = value
            End Set
        End Property

        Private mFileUploadUrl As String
        Public Property fileUploadUrl() As String
            Get
                Return mFileUploadUrl
            End Get
            Set(ByVal value As String)
                mFileUploadUrl = value
            End Set
        End Property

        Private mMessage As String
        Public Property message() As String
            Get
                Return mMessage
            End Get
            Set(ByVal value As String)
                mMessage = value
            End Set
        End Property
#End Region


    End Class

    ''' <summary>
    ''' One recipient row of a letter job, serialized along with its order. AssociationName,
    ''' RecipientName and fileContent are never written to the CSV. The four flags are strings, so
    ''' they reach the CSV as text, unlike the Boolean flags on Order.
    ''' </summary>
    <Serializable>
    Public Class Data
        Public AccountID As String
        Public AssociationID As String
        Public AssociationName As String
        Public ManagementID As String
        Public CorrespondenceID As String
        Public PDFStartingPageNum As Integer
        Public PDFNumPages As Integer
        Public PDFFilename As String
        Public RecipientName As String
        Public MailingAddress1 As String
        Public MailingAddress2 As String
        Public MailingAddress3 As String
        Public MailingAddress4 As String
        Public MailingAddress5 As String
        Public MailingAddressCountry As String
        Public ReturnAddress1 As String
        Public ReturnAddress2 As String
        Public ReturnAddress3 As String
        Public ReturnAddress4 As String
        Public ReturnAddress5 As String
        Public ReturnAddressCountry As String
        Public RemitAddress1 As String
        Public RemitAddress2 As String
        Public RemitAddress3 As String
        Public RemitAddress4 As String
        Public RemitAddress5 As String
        Public RemitAddressCountry As String
        Public includeReturnEnvelope As String
        Public isCertified As String
        Public isColor As String
        Public isDuplex As String
        Public fileContent As String
        Public Sub New()
        End Sub
    End Class

End Class
