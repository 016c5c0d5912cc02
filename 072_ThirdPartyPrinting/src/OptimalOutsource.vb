' Packages mail jobs for an outside print provider, uploads them as multipart HTTP POSTs, and
' reads back the provider's JSON or XML replies. For letters, an Order's Data records are written
' as a tab-delimited manifest by GenerateFileStream. That manifest is zipped with the PDFs it
' names, and PostOrder then sends the credentials and return-address lines from AccountInformation
' together with the zip. For statements and coupons, PostStatementsCouponsWithCSVFile zips one
' caller-supplied file and posts it the same way. In both paths the reply goes through Response,
' and an order number in it marks success and is copied onto the PrintOrder. The outer provider
' class lazily reads its PrinterID and account settings from the database, and ReconstructOrder
' rebuilds a binary-serialized Order, including its file stream.
Imports CaliberData
Imports AlmeVo
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Net


''' <summary>
''' Provider subclass for this vendor: it answers PrinterID, AccountInfo and PrinterProvider itself
''' and adds the nested order, reply and status types that the posting code uses.
''' </summary>
Public Class OptimalOutsource
    Inherits ThirdPartyPrinting.Provider

    ''' <summary>
    ''' Endpoint paths appended to the provider's base URL. PostOrder picks between oo_genMail and
    ''' oo_certMail, and PostStatementsCouponsWithCSVFile picks between oo_statement and oo_coupon.
    ''' </summary>
    Private Shared oo_genMail As String = "portal/order/gm"
    Private Shared oo_certMail As String = "portal/order/crt"
    Private Shared oo_statement As String = "portal/order/aes"
    Private Shared oo_coupon As String = "portal/order/cp"
    ''' <summary>
    ''' Cache for StatusURL, where an empty string means not loaded yet.
    ''' </summary>
    Private Shared mStatusURL As String = ""

    Public Shared ReadOnly Property StatusURL As String
        Get
            ' While the cached value is empty, every read runs the query again, so a missing row
            ' or a failed query gives "" now and another query on the next read.
            If mStatusURL = "" Then
                Dim whereClause As String = ""
                Dim errMsg As String = ""
                whereClause = "SELECT StatusURL FROM ThirdPartyPrinters WHERE Name = 'Optimal Outsource'"

                ' The scalar result is written straight into the shared cache through the ByRef
                ' argument, and the error text is left in a local.
                Globals.DT.SelectScalarString(whereClause, mStatusURL, errMsg)
            End If
            Return mStatusURL
        End Get
    End Property

#Region "Response"
    ''' <summary>
    ''' Holds the parsed JSON reply to an upload. The order number is taken from message rather than
    ''' from a top-level field.
    ''' </summary>
    <Serializable()>
    Public Class Response
        Private mmessage As Dictionary(Of String, Object)
        Private mportal_number As String
        Private mcode As String
        Private mdescription As String

        Public Sub New()

        End Sub

        ''' <summary>
        ''' JavaScriptSerializer fills a temporary Response through its writable properties
        ''' (message, code, description), so portal_number is only set as a side effect of the
        ''' message setter. Its fields are then copied here. For example, a body with code "1" and
        ''' message {"portal_number":"ab_42"} yields portal_number "ab_42" and OrderNumber "42".
        ''' </summary>
        Public Sub New(str As String)
            Dim s As New Web.Script.Serialization.JavaScriptSerializer
            Dim a As Response = s.Deserialize(Of Response)(str)
            Me.mmessage = a.message
            Me.mportal_number = a.portal_number
            Me.mcode = a.code
            Me.mdescription = a.description
            a = Nothing
        End Sub

        Public Property message As Dictionary(Of String, Object)
            Get
                Return mmessage
            End Get
            Set(value As Dictionary(Of String, Object))
                mmessage = value
                ' If the message has no "portal_number" key, TryGetValue hands back Nothing and
                ' portal_number becomes Nothing. The value passes through a ByRef Object argument
                ' and is converted back to String.
                mmessage.TryGetValue("portal_number", mportal_number)
            End Set
        End Property

        Public ReadOnly Property portal_number As String
            Get
                Return mportal_number
            End Get
        End Property

        ''' <summary>
        ''' The order number is the text after the last underscore. "x_y_42" gives "42", a value
        ''' with no underscore is returned whole (LastIndexOf gives -1, plus one is 0), and Nothing
        ''' or "" gives "". Both posting methods treat an empty result as a rejected order.
        ''' </summary>
        Public ReadOnly Property OrderNumber As String
            Get
                Dim returnVal As String = ""
                If Not mportal_number = "" Then
                    returnVal = mportal_number.Substring(mportal_number.LastIndexOf("_") + 1)
                End If
                Return returnVal
            End Get
        End Property

        Public Property code As String
            Get
                Return mcode
            End Get
            Set(value As String)
                mcode = value
            End Set
        End Property

        Public Property description As String
            Get
                Return mdescription
            End Get
            Set(value As String)
                mdescription = value
            End Set
        End Property
    End Class
#End Region


#Region "Order"
    ''' <summary>
    ''' Serializable so that ReconstructOrder can rebuild it from bytes. The zip stream in mFiles is
    ''' excluded from serialization, so mData keeps the same zip bytes as Base64, and that copy
    ''' survives serialization.
    ''' </summary>
    <Serializable()>
    Public Class Order
        Private mColorPrinting As Boolean
        Private mZipFileName As String
        <NonSerialized()>
        Private mFiles As System.IO.Stream
        Private mData As String
        ''' <summary>
        ''' One entry per mailed piece; each becomes one line in the manifest built by
        ''' GenerateFileStream.
        ''' </summary>
        Private mDataRecords As New List(Of ThirdPartyPrinting.OptimalOutsource.Data)
        Private mOrderNumber As String
        Private mResponseString As String
        Private mErrorMessage As String
        Private mPrintJobType As Assignment.PrintJobTypes
        Private mMailType As String

        Public Sub New()

        End Sub

        Public Property ColorPrinting As Boolean
            Get
                Return mColorPrinting
            End Get
            Set(value As Boolean)
                mColorPrinting = value
            End Set
        End Property

        ''' <summary>
        ''' PostOrder compares this to "certified" to pick the certified-mail endpoint; any other
        ''' value, including Nothing, sends general mail.
        ''' </summary>
        Public Property MailType As String
            Get
                Return mMailType
            End Get
            Set(value As String)
                mMailType = value
            End Set
        End Property

        ''' <summary>
        ''' Full local path of the last zip built. Each Generate method overwrites it with a new
        ''' GUID-named file, and the posting methods read the upload bytes from this path.
        ''' </summary>
        Public Property ZipFileName As String
            Get
                Return mZipFileName
            End Get
            Set(value As String)
                mZipFileName = value
            End Set
        End Property

        ''' <summary>
        ''' In-memory copy of the zip, rewound to position 0 when filled. It is not serialized, so
        ''' after deserialization ReconstructOrder rebuilds it from Data.
        ''' </summary>
        Public Property Files As Stream
            Get
                Return mFiles
            End Get
            Set(value As Stream)
                mFiles = value
            End Set
        End Property

        ''' <summary>
        ''' Base64 text of the zip bytes; it is the serializable twin of Files.
        ''' </summary>
        Public Property Data As String
            Get
                Return mData
            End Get
            Set(value As String)
                mData = value
            End Set
        End Property

        Public Property DataRecords As List(Of ThirdPartyPrinting.OptimalOutsource.Data)
            Get
                Return mDataRecords
            End Get
            Set(value As List(Of ThirdPartyPrinting.OptimalOutsource.Data))
                mDataRecords = value
            End Set
        End Property

        Public Property OrderNumber As String
            Get
                Return mOrderNumber
            End Get
            Set(value As String)
                mOrderNumber = value
            End Set
        End Property

        Public Property ResponseString As String
            Get
                Return mResponseString
            End Get
            Set(value As String)
                mResponseString = value
            End Set
        End Property

        ''' <summary>
        ''' Set whenever a Generate or Post method returns False. It may hold a full exception text,
        ''' an exception message, the provider's description, or the raw reply body.
        ''' </summary>
        Public Property ErrorMessage As String
            Get
                Return mErrorMessage
            End Get
            Set(value As String)
                mErrorMessage = value
            End Set
        End Property

        Public Property PrintJobType As Assignment.PrintJobTypes
            Get
                Return mPrintJobType
            End Get
            Set(value As Assignment.PrintJobTypes)
                mPrintJobType = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the manifest and zip for a letter order. The manifest and the zip share one GUID
        ''' base name in the "temp" folder, and the settings path is joined with no separator added,
        ''' so it must already end in a backslash. Returns False and sets ErrorMessage on any
        ''' failure, including a record whose PDFFilename is Nothing.
        ''' </summary>
        Private Function GenerateFileStream() As Boolean
            Try
                Dim oGuid As Guid = Guid.NewGuid()
                Dim sGuid = oGuid.ToString()
                Dim sUnifiedUserSettingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                Dim sFileName As String = sUnifiedUserSettingsPath & "temp\" & sGuid & ".tab"
                Dim sb As New System.Text.StringBuilder()
                Dim fileList As New List(Of String)
                Dim i As Integer
                mZipFileName = sUnifiedUserSettingsPath & "temp\" & sGuid & ".zip"

                ' The manifest goes first in the zip list, and each record's PDF path is appended
                ' after it in record order. A PDF named by several records is listed once per
                ' record.
                fileList.Add(sFileName)

                i = 0
                ' Each record becomes one line of 14 tab-separated fields: account, five address
                ' lines, start page, page count, PDF name, four return lines and tracking data.
                ' Each line ends with a newline, and Nothing values become empty fields.
                For Each rec In mDataRecords
                    If Not i = 0 Then sb.Append(vbNewLine)
                    sb.Append(rec.AccountNumber & vbTab)
                    sb.Append(rec.Address1 & vbTab)
                    sb.Append(rec.Address2 & vbTab)
                    sb.Append(rec.Address3 & vbTab)
                    sb.Append(rec.Address4 & vbTab)
                    sb.Append(rec.Address5 & vbTab)
                    sb.Append(rec.PDFStartingPageNum & vbTab)
                    sb.Append((rec.PDFNumPages & vbTab))
                    ' Only the file name goes in the manifest, so "C:\out\a.pdf" is written as
                    ' "a.pdf". A name with no backslash is kept whole.
                    sb.Append(rec.PDFFilename.Substring(rec.PDFFilename.LastIndexOf("\") + 1) & vbTab)
                    sb.Append(rec.Return1 & vbTab)
                    sb.Append(rec.Return2 & vbTab)
                    sb.Append(rec.Return3 & vbTab)
                    sb.Append(rec.Return4 & vbTab)
                    sb.Append(rec.TrackingData)
                    sb.Append(vbNewLine)
                    fileList.Add(rec.PDFFilename)
                Next
                File.WriteAllText(sFileName, sb.ToString())

                ' ZipTheseFiles gets mErrorMessage for its error text. On success the zip is read
                ' back once and kept both as Base64 text and as a rewound MemoryStream.
                If Globals.ZipTheseFiles(mZipFileName, fileList, mErrorMessage) Then
                    Dim b() As Byte = Globals.GetFile(mZipFileName)
                    mData = Convert.ToBase64String(b)
                    mFiles = New System.IO.MemoryStream()
                    mFiles.Write(b, 0, b.Length)
                    mFiles.Position = 0
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                mErrorMessage = ex.ToString()
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Same zipping as GenerateFileStream, but for one caller-supplied file with no manifest;
        ''' the zip also gets a fresh GUID name. Errors are reported through mErrorMessage.
        ''' </summary>
        Private Function GenerateFileStreamForStatementsAndCoupons(sFileToZip As String, ByRef erMsg As String) As Boolean
            Try
                Dim oGuid As Guid = Guid.NewGuid()
                Dim sGuid = oGuid.ToString()
                Dim sUnifiedUserSettingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                Dim fileList As New List(Of String)
                fileList.Add(sFileToZip)
                mZipFileName = sUnifiedUserSettingsPath & "temp\" & sGuid & ".zip"
                If Globals.ZipTheseFiles(mZipFileName, fileList, mErrorMessage) Then
                    Dim b() As Byte = Globals.GetFile(mZipFileName)
                    mData = Convert.ToBase64String(b)
                    mFiles = New System.IO.MemoryStream()
                    mFiles.Write(b, 0, b.Length)
                    mFiles.Position = 0
                Else
                    Return False
                End If
            Catch ex As Exception
                mErrorMessage = ex.ToString()
                Return False
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Uploads a letter order and, on success, marks po as accepted. The whole multipart body
        ''' is built in memory first, so ContentLength can be set to its exact size before the
        ''' request stream opens. Part order: user, pass, color_printing, file, return_address_1 to
        ''' return_address_4, then the closing boundary. Returns False with ErrorMessage set when
        ''' zipping fails, on any exception including HTTP error statuses, or when the reply has no
        ''' order number.
        ''' </summary>
        Public Function PostOrder(ai As ThirdPartyPrinting.OptimalOutsource.AccountInformation, ByRef po As ThirdPartyPrinting.PrintOrder) As Boolean
            Dim requestStream As IO.MemoryStream = Nothing
            Dim sCRLF As String = ControlChars.CrLf
            Dim oStream As Stream = Nothing
            Dim httpResponse As System.Net.HttpWebResponse = Nothing
            Dim jsonResponse As String = Nothing
            ' The color flag and mail type are read from po.Order, while the zip comes from this
            ' instance's own fields. po.Order must be an Order of this type, or the implicit cast
            ' throws and the outer Catch returns False.
            Dim oOutsourceOrder As OptimalOutsource.Order = po.Order
            Dim sMailing As String

            Try
                ' Must run first, because it sets mZipFileName, which the file part and the upload
                ' read below.
                If Not GenerateFileStream() Then Return False
                Dim oGuid As Guid = Guid.NewGuid()
                Dim sGuid = oGuid.ToString()
                ' A GUID with its dashes removed gives a 32-character boundary that is very
                ' unlikely to appear inside the zip bytes.
                Dim boundary As String = Guid.NewGuid.ToString().Replace("-", String.Empty)
                sMailing = IIf(CType(po.Order, OptimalOutsource.Order).MailType = "certified", ThirdPartyPrinting.OptimalOutsource.oo_certMail, ThirdPartyPrinting.OptimalOutsource.oo_genMail)
                ' The endpoint path is appended directly to the provider's configured base URL, so
                ' that URL has to end where "portal/order/..." can follow it.
                Dim httpRequest As System.Net.HttpWebRequest = WebRequest.Create(New Functions().GetProvider(Enums.PrintingProviders.OptimalOutsource).URL & sMailing)
                httpRequest.ContentType = "multipart/form-data; boundary=" & boundary
                httpRequest.Method = "POST"
                httpRequest.UserAgent = "Caliber.Desktop/5.0"

                ' The number is only an initial capacity; the MemoryStream grows as the body is
                ' written.
                requestStream = New MemoryStream(100240)
                Dim writer As StreamWriter = New StreamWriter(requestStream)
                ' Every part has the same shape: "--boundary" CRLF, a Content-Disposition header,
                ' a blank line, the value, then CRLF.
                writer.Write("--" & boundary & sCRLF)

                'user=<username>
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "user", sCRLF, sCRLF)
                writer.Write(ai.user)
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'pass=<password>
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "pass", sCRLF, sCRLF)
                writer.Write(ai.password)
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'color_printing=1/0
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "color_printing", sCRLF, sCRLF)
                writer.Write(If(oOutsourceOrder.ColorPrinting, "1", "0"))
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'file=<zip file name>
                writer.Write("Content-Disposition: form-data; name=""{0}""; filename=""{1}""{2}", "file", mZipFileName, sCRLF)
                writer.Write("Content-Type: application/octet-stream " & sCRLF & sCRLF)
                ' The writer buffers text, so it must be flushed before the raw zip bytes are
                ' written to the underlying stream, or the part headers would end up after the
                ' file.
                writer.Flush()

                ' The upload is read back from the zip file on disk, not from the Files stream.
                Dim fileToUpload As Byte() = IO.File.ReadAllBytes(mZipFileName)
                requestStream.Write(fileToUpload, 0, fileToUpload.Length)
                ' The writer goes on from the stream's current end, just after the zip bytes, so
                ' the CRLF and the next boundary follow the file directly.
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'return_address_1=<Return Address Line 1>
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "return_address_1", sCRLF, sCRLF)
                writer.Write(ai.ReturnAddressLine1)
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'return_address_2=<Return Address Line 2>
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "return_address_2", sCRLF, sCRLF)
                writer.Write(ai.ReturnAddressLine2)
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'return_address_3=<Return Address Line 3>
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "return_address_3", sCRLF, sCRLF)
                writer.Write(ai.ReturnAddressLine3)
                writer.Write(sCRLF)
                writer.Write("--" & boundary & sCRLF)

                'return_address_4=<Return Address Line 4>
                writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "return_address_4", sCRLF, sCRLF)
                writer.Write(ai.ReturnAddressLine4)
                writer.Write(sCRLF)

                ' The final delimiter carries a trailing "--", which marks the end of the
                ' multipart body.
                writer.Write("--{0}--{1}", boundary, sCRLF)
                writer.Flush()

                ' Must equal the exact byte count and be set before GetRequestStream. The flushes
                ' above ensure no text is still buffered when Length is read.
                httpRequest.ContentLength = requestStream.Length

                oStream = httpRequest.GetRequestStream()
                ' WriteTo copies the whole buffer whatever the current Position is, so the stream
                ' does not need rewinding first.
                requestStream.WriteTo(oStream)
                requestStream.Close()
                oStream.Close()

                ' HttpWebRequest throws WebException for error statuses. That lands in the outer
                ' Catch, which keeps only ex.Message.
                httpResponse = httpRequest.GetResponse()
                Using reader As New StreamReader(httpResponse.GetResponseStream)
                    jsonResponse = reader.ReadToEnd()
                End Using
                Dim r As New OptimalOutsource.Response(jsonResponse)
                ' Success is decided only by a non-empty order number in the reply, not by the
                ' HTTP status or the code field. On failure the provider's description is
                ' preferred, and the raw body is used if there is none.
                If String.IsNullOrEmpty(r.OrderNumber) Then
                    mErrorMessage = If(String.IsNullOrEmpty(r.description), jsonResponse, r.description)
                    Return False
                End If
                Try
                    ' On acceptance, po records the provider's order number and the local time,
                    ' and OrderID is reset to 0.
                    With po
                        .OrderAccepted = True
                        .OrderDate = Now
                        .OrderID = 0
                        .OrderNumber = r.OrderNumber
                        .Order = po.Order
                    End With
                Catch ex As Exception
                End Try
            Catch ex As Exception
                mErrorMessage = ex.Message
                Return False
            Finally
                ' Runs on every exit path; closing the already-closed request stream again is
                ' harmless.
                If oStream IsNot Nothing Then oStream.Close()
                If httpResponse IsNot Nothing Then httpResponse.Close()
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Uploads a statements or coupons file after zipping it alone. It sends only user, pass,
        ''' color_printing and the file, with no return-address parts. Statements use oo_statement,
        ''' Coupons use oo_coupon, and any other job type is refused with a message. The zip is
        ''' built before that check, so a refused type still leaves a zip in the temp folder.
        ''' </summary>
        Public Function PostStatementsCouponsWithCSVFile(eType As Assignment.PrintJobTypes, ByVal sFilePath As String, ByVal ai As ThirdPartyPrinting.OptimalOutsource.AccountInformation, ByRef po As ThirdPartyPrinting.PrintOrder) As Boolean
            Try
                Dim sCRLF As String = ControlChars.CrLf
                Dim oStream As Stream = Nothing
                Dim httpResponse As System.Net.HttpWebResponse = Nothing
                Dim jsonResponse As String = Nothing
                ' As in PostOrder, ColorPrinting comes from po.Order, which must be an Order of
                ' this type.
                Dim oOutsourceOrder As OptimalOutsource.Order = po.Order

                If Not GenerateFileStreamForStatementsAndCoupons(sFilePath, mErrorMessage) Then Return False
                Dim oGuid As Guid = Guid.NewGuid()
                Dim sGuid = oGuid.ToString()
                Dim boundary As String = Guid.NewGuid.ToString().Replace("-", String.Empty)

                If eType = Assignment.PrintJobTypes.Statements Or eType = Assignment.PrintJobTypes.Coupons Then
                    Dim sURL = ThirdPartyPrinting.OptimalOutsource.oo_statement
                    If eType = Assignment.PrintJobTypes.Coupons Then sURL = ThirdPartyPrinting.OptimalOutsource.oo_coupon

                    Dim httpRequest As HttpWebRequest = WebRequest.Create(New Functions().GetProvider(Enums.PrintingProviders.OptimalOutsource).URL & sURL)
                    httpRequest.ContentType = "multipart/form-data; boundary=" & boundary
                    httpRequest.Method = "POST"
                    Using memStream As New IO.MemoryStream
                        Using writer As New StreamWriter(memStream)
                            writer.Write("--" & boundary & sCRLF)
                            writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "user", sCRLF, sCRLF)
                            writer.Write(ai.user)
                            writer.Write(sCRLF)
                            writer.Write("--" & boundary & sCRLF)

                            writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "pass", sCRLF, sCRLF)
                            writer.Write(ai.password)
                            writer.Write(sCRLF)
                            writer.Write("--" & boundary & sCRLF)

                            writer.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "color_printing", sCRLF, sCRLF)
                            writer.Write(If(oOutsourceOrder.ColorPrinting, "1", "0"))
                            writer.Write(sCRLF)
                            writer.Write("--" & boundary & sCRLF)

                            'file=<zip file name>
                            writer.Write("Content-Disposition: form-data; name=""{0}""; filename=""{1}""{2}", "file", mZipFileName, sCRLF)
                            writer.Write("Content-Type: application/octet-stream " & sCRLF & sCRLF)
                            ' Flushing here places the part headers ahead of the raw zip bytes
                            ' written next, for the same reason as in PostOrder.
                            writer.Flush()

                            Dim fileToUpload As Byte() = IO.File.ReadAllBytes(mZipFileName)
                            memStream.Write(fileToUpload, 0, fileToUpload.Length)
                            writer.Write(sCRLF)

                            writer.Write("--{0}--{1}", boundary, sCRLF)
                            writer.Flush()
                            ' The length is read only after the final flush, so it covers the
                            ' closing boundary.
                            httpRequest.ContentLength = memStream.Length

                            oStream = httpRequest.GetRequestStream()
                            ' The request stream is closed even if copying into it fails.
                            Try
                                memStream.WriteTo(oStream)
                            Finally
                                oStream.Close()
                            End Try
                            memStream.Close()

                            httpResponse = httpRequest.GetResponse()
                            ' The response is closed after reading, whether or not reading
                            ' succeeds.
                            Try
                                Using reader As New StreamReader(httpResponse.GetResponseStream())
                                    jsonResponse = reader.ReadToEnd()
                                End Using
                            Finally
                                httpResponse.Close()
                            End Try
                            Dim r As New OptimalOutsource.Response(jsonResponse)
                            ' As in PostOrder, an empty order number is a rejection, and the
                            ' message prefers the provider's description over the raw body.
                            If String.IsNullOrEmpty(r.OrderNumber) Then
                                mErrorMessage = If(String.IsNullOrEmpty(r.description), jsonResponse, r.description)
                                Return False
                            End If
                            Try
                                With po
                                    .OrderAccepted = True
                                    .OrderDate = Now
                                    .OrderID = 0
                                    .OrderNumber = r.OrderNumber
                                    .Order = po.Order
                                End With
                            Catch ex As Exception
                            End Try
                        End Using
                    End Using
                Else
                    mErrorMessage = "Missing/Incorrect JobType value."
                    Return False
                End If
            Catch ex As WebException
                mErrorMessage = ex.ToString
                Return False
            Catch ex As Exception
                mErrorMessage = ex.ToString
                Return False
            End Try
            Return True
        End Function
    End Class

#End Region

    ''' <summary>
    ''' Parsed form of one XML status message. The root element must carry an "id" attribute, and
    ''' its first child must carry a "type" attribute and hold "job" elements. Each job's fields
    ''' overwrite the same members, so only the last job's values remain; JobStatuses keeps them
    ''' all.
    ''' </summary>
    Public Class JobStatus
        Private mMessageID As String
        Private mMessageType As String
        Private mID As String
        Private mCode As String
        Private mStatus As String
        Private mDate As String
        Private mQuantity As Integer
        Private mType As String
        Private mBatch As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Any error, such as malformed XML or a missing attribute, ends parsing quietly. Fields
        ''' set before the failure are kept, and the rest keep their defaults.
        ''' </summary>
        Public Sub New(str As String)
            Try
                Dim xmlDoc As New XmlDocument
                Dim xmlele As XmlElement

                xmlDoc.LoadXml(str)

                xmlele = xmlDoc.DocumentElement

                Me.mMessageID = xmlele.Attributes.GetNamedItem("id").Value

                ' FirstChild is cast to XmlElement implicitly, so a first child that is not an
                ' element throws and leaves only MessageID set.
                xmlele = xmlele.FirstChild

                Me.mMessageType = xmlele.Attributes.GetNamedItem("type").Value

                For Each n As XmlNode In xmlele.ChildNodes
                    Select Case n.Name
                        Case "job"
                            For Each nn In n.ChildNodes
                                Select Case nn.Name
                                    Case "id"
                                        Me.mID = nn.InnerText
                                    Case "code"
                                        Me.mCode = nn.InnerText
                                    Case "status"
                                        Me.mStatus = nn.InnerText
                                    Case "date"
                                        Me.mDate = nn.InnerText
                                    ' Either tag name fills the quantity. The text is converted
                                    ' implicitly to Integer, so non-numeric text throws, and the
                                    ' job's remaining fields are not read.
                                    Case "quantity", "qty"
                                        Me.mQuantity = nn.InnerText
                                    Case "type"
                                        Me.mType = nn.InnerText
                                    Case "batch"
                                        Me.mBatch = nn.InnerText
                                End Select
                            Next
                    End Select
                Next
            Catch ex As Exception

            End Try
        End Sub

        Public Property MessageID As String
            Get
                Return mMessageID
            End Get
            Set(value As String)
                mMessageID = value
            End Set
        End Property

        Public Property MessageType As String
            Get
                Return mMessageType
            End Get
            Set(value As String)
                mMessageType = value
            End Set
        End Property

        Public Property ID As String
            Get
                Return mID
            End Get
            Set(value As String)
                mID = value
            End Set
        End Property

        Public Property Code As String
            Get
                Return mCode
            End Get
            Set(value As String)
                mCode = value
            End Set
        End Property

        Public Property Status As String
            Get
                Return mStatus
            End Get
            Set(value As String)
                mStatus = value
            End Set
        End Property

        Public Property [Date] As String
            Get
                Return mDate
            End Get
            Set(value As String)
                mDate = value
            End Set
        End Property

        Public Property Quantity As Integer
            Get
                Return mQuantity
            End Get
            Set(value As Integer)
                mQuantity = value
            End Set
        End Property

        Public Property Type As String
            Get
                Return mType
            End Get
            Set(value As String)
                mType = value
            End Set
        End Property

        Public Property Batch As String
            Get
                Return mBatch
            End Get
            Set(value As String)
                mBatch = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' List form of a status message with the same XML layout as JobStatus. Each "job" element
    ''' becomes its own JobStatus, tagged with the message's id and type.
    ''' </summary>
    Public Class JobStatuses
        Private mJobs As New List(Of ThirdPartyPrinting.OptimalOutsource.JobStatus)

        Public Property Jobs As List(Of ThirdPartyPrinting.OptimalOutsource.JobStatus)
            Get
                Return mJobs
            End Get
            Set(value As List(Of ThirdPartyPrinting.OptimalOutsource.JobStatus))
                mJobs = value
            End Set
        End Property

        ''' <summary>
        ''' If parsing fails partway, the list keeps the jobs finished so far. The job being read
        ''' when the error occurs is not added, because Add runs only after all of its fields are
        ''' read.
        ''' </summary>
        Public Sub New(str As String)
            Try
                Dim xmlDoc As New XmlDocument
                Dim xmlele As XmlElement
                Dim ID As String
                Dim Type As String

                Dim js As ThirdPartyPrinting.OptimalOutsource.JobStatus

                xmlDoc.LoadXml(str)
                xmlele = xmlDoc.DocumentElement
                ID = xmlele.Attributes.GetNamedItem("id").Value
                xmlele = xmlele.FirstChild
                Type = xmlele.Attributes.GetNamedItem("type").Value

                For Each n As XmlNode In xmlele.ChildNodes
                    Select Case n.Name
                        Case "job"
                            js = New ThirdPartyPrinting.OptimalOutsource.JobStatus
                            js.MessageID = ID
                            js.MessageType = Type
                            For Each nn In n.ChildNodes
                                Select Case nn.Name
                                    Case "id"
                                        js.ID = nn.InnerText
                                    Case "code"
                                        js.Code = nn.InnerText
                                    Case "status"
                                        js.Status = nn.InnerText
                                    Case "date"
                                        js.Date = nn.InnerText
                                    Case "quantity", "qty"
                                        ' Same implicit Integer conversion as in JobStatus, so a
                                        ' bad quantity drops this job and every job after it.
                                        js.Quantity = nn.InnerText
                                    Case "type"
                                        js.Type = nn.InnerText
                                    Case "batch"
                                        js.Batch = nn.InnerText
                                End Select
                            Next
                            mJobs.Add(js)
                    End Select
                Next
            Catch ex As Exception

            End Try
        End Sub
    End Class

    Public Class Doc
        Private mID As String
        Private mJob As String
        Private mTracking As String

        Public Sub New()

        End Sub

        Public Property ID As String
            Get
                Return mID
            End Get
            Set(value As String)
                mID = value
            End Set
        End Property

        Public Property Job As String
            Get
                Return mJob
            End Get
            Set(value As String)
                mJob = value
            End Set
        End Property

        Public Property Tracking As String
            Get
                Return mTracking
            End Get
            Set(value As String)
                mTracking = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One mailed piece. It is Serializable because Order.DataRecords is serialized along with the
    ''' Order. GenerateFileStream writes these properties in a fixed column order.
    ''' </summary>
    <Serializable()>
    Public Class Data
        Private mAccountNumber As String
        Private mAddress1 As String
        Private mAddress2 As String
        Private mAddress3 As String
        Private mAddress4 As String
        Private mAddress5 As String
        ''' <summary>
        ''' The start page and page count are written into the manifest as decimal text next to the
        ''' PDF name.
        ''' </summary>
        Private mPDFStartingPageNum As Integer
        Private mPDFNumPages As Integer
        Private mPDFFilename As String
        Private mReturn1 As String
        Private mReturn2 As String
        Private mReturn3 As String
        Private mReturn4 As String
        Private mTrackingData As String = ""

        Public Sub New()

        End Sub

        Public Property AccountNumber As String
            Get
                Return mAccountNumber
            End Get
            Set(value As String)
                mAccountNumber = value
            End Set
        End Property

        Public Property Address1 As String
            Get
                Return mAddress1
            End Get
            Set(value As String)
                mAddress1 = value
            End Set
        End Property

        Public Property Address2 As String
            Get
                Return mAddress2
            End Get
            Set(value As String)
                mAddress2 = value
            End Set
        End Property

        Public Property Address3 As String
            Get
                Return mAddress3
            End Get
            Set(value As String)
                mAddress3 = value
            End Set
        End Property

        Public Property Address4 As String
            Get
                Return mAddress4
            End Get
            Set(value As String)
                mAddress4 = value
            End Set
        End Property

        Public Property Address5 As String
            Get
                Return mAddress5
            End Get
            Set(value As String)
                mAddress5 = value
            End Set
        End Property

        Public Property PDFStartingPageNum As Integer
            Get
                Return mPDFStartingPageNum
            End Get
            Set(value As Integer)
                mPDFStartingPageNum = value
            End Set
        End Property

        Public Property PDFNumPages As Integer
            Get
                Return mPDFNumPages
            End Get
            Set(value As Integer)
                mPDFNumPages = value
            End Set
        End Property

        Public Property PDFFilename As String
            Get
                Return mPDFFilename
            End Get
            Set(value As String)
                mPDFFilename = value
            End Set
        End Property

        Public Property Return1 As String
            Get
                Return mReturn1
            End Get
            Set(value As String)
                mReturn1 = value
            End Set
        End Property

        Public Property Return2 As String
            Get
                Return mReturn2
            End Get
            Set(value As String)
                mReturn2 = value
            End Set
        End Property

        Public Property Return3 As String
            Get
                Return mReturn3
            End Get
            Set(value As String)
                mReturn3 = value
            End Set
        End Property

        Public Property Return4 As String
            Get
                Return mReturn4
            End Get
            Set(value As String)
                mReturn4 = value
            End Set
        End Property

        Public Property TrackingData As String
            Get
                Return mTrackingData
            End Get
            Set(value As String)
                mTrackingData = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Credentials and return-address settings sent with each upload. LoadAccountInformation fills
    ''' it from the database. PostOrder sends ReturnAddressLine1 to ReturnAddressLine4 as they are,
    ''' and it does not read ReturnAddressOption.
    ''' </summary>
    Public Class AccountInformation
        Private muser As String
        Private mpassword As String
        ''' <summary>
        ''' Defaults to ManagementCompanyAddress; LoadAccountInformation replaces it only when an
        ''' option row holds a true value.
        ''' </summary>
        Private mReturnAddressOption As ReturnAddressOptions = ReturnAddressOptions.ManagementCompanyAddress
        Private mReturnAddressLine1 As String
        Private mReturnAddressLine2 As String
        Private mReturnAddressLine3 As String
        Private mReturnAddressLine4 As String

        Public Property user As String
            Get
                Return muser
            End Get
            Set(value As String)
                muser = value
            End Set
        End Property

        Public Property password As String
            Get
                Return mpassword
            End Get
            Set(value As String)
                mpassword = value
            End Set
        End Property

        Public Enum ReturnAddressOptions As Integer
            ManagementCompanyAddress
            ClientNameCareOfManagementCompanyNameAndAddress
            ClientOfficialAddress
            ClientBillingAddress
            OtherAddress
        End Enum

        Public Property ReturnAddressOption As ReturnAddressOptions
            Get
                Return mReturnAddressOption
            End Get
            Set(value As ReturnAddressOptions)
                mReturnAddressOption = value
            End Set
        End Property

        Public Property ReturnAddressLine1 As String
            Get
                Return mReturnAddressLine1
            End Get
            Set(value As String)
                mReturnAddressLine1 = value
            End Set
        End Property

        Public Property ReturnAddressLine2 As String
            Get
                Return mReturnAddressLine2
            End Get
            Set(value As String)
                mReturnAddressLine2 = value
            End Set
        End Property

        Public Property ReturnAddressLine3 As String
            Get
                Return mReturnAddressLine3
            End Get
            Set(value As String)
                mReturnAddressLine3 = value
            End Set
        End Property

        Public Property ReturnAddressLine4 As String
            Get
                Return mReturnAddressLine4
            End Get
            Set(value As String)
                mReturnAddressLine4 = value
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets only the credentials; the return-address lines stay Nothing, which is written as
        ''' empty form fields.
        ''' </summary>
        Public Sub New(user As String, password As String)
            Me.muser = user
            Me.mpassword = password
        End Sub

    End Class

    Public Overrides Property PrinterID As Integer
        Get
            ' A base value of 0 means not loaded. Passing MyBase.PrinterID ByRef copies the query
            ' result back through the base setter, and if no row matches it stays 0, so the query
            ' runs again on the next read.
            If MyBase.PrinterID = 0 Then
                Dim whereClause As String = ""
                whereClause = "SELECT PrinterID FROM ThirdPartyPrinters WHERE Name = 'Optimal Outsource'"
                Globals.DT.SelectScalarInteger(whereClause, MyBase.PrinterID, "")
            End If
            Return MyBase.PrinterID
        End Get
        Set(value As Integer)
            MyBase.PrinterID = value
        End Set
    End Property

    Public Overrides Property AccountInfo As Object
        Get
            ' Creates an empty AccountInformation on first read, so callers never get Nothing
            ' back.
            If MyBase.AccountInfo Is Nothing Then
                MyBase.AccountInfo = New AccountInformation
            End If
            Return MyBase.AccountInfo
        End Get
        Set(value As Object)
            MyBase.AccountInfo = value
        End Set
    End Property

    Public Overrides ReadOnly Property PrinterProvider As Enums.PrintingProviders
        Get
            Return Enums.PrintingProviders.OptimalOutsource
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Account settings are loaded right after base setup; the PrinterID they depend on is looked
    ''' up lazily if it is still 0.
    ''' </summary>
    Public Sub New(dr As DataRow)
        MyBase.New(dr)
        LoadAccountInformation()
    End Sub

    ''' <summary>
    ''' Uses the given account details directly, with no database read.
    ''' </summary>
    Public Sub New(acctInfo As ThirdPartyPrinting.OptimalOutsource.AccountInformation)
        MyBase.AccountInfo = acctInfo
    End Sub

    ''' <summary>
    ''' Always starts from a fresh AccountInformation, so a failed query leaves empty credentials
    ''' and the ManagementCompanyAddress option. Each returned Name/Value row sets one field. Option
    ''' rows whose value is true overwrite ReturnAddressOption in row order, so the last true one
    ''' wins. For example, true rows for OOClientOfficialAddress and then OOOtherAddress give
    ''' OtherAddress.
    ''' </summary>
    Public Overrides Sub LoadAccountInformation()
        MyBase.LoadAccountInformation()
        Dim errMsg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        MyBase.AccountInfo = New AccountInformation
        With CType(MyBase.AccountInfo, AccountInformation)
            ' PrinterID is read through its lazy getter and inserted into the command text as a
            ' number.
            sSQL = "EXEC TPP_LoadProviderAccountInfo " & xNullFunctions.iNull(PrinterID)
            If Globals.DT.SelectFill(sSQL, "AI", ds, errMsg) Then
                For Each r As DataRow In ds.Tables("AI").Rows
                    Select Case xNullFunctions.sNull(r("Name"))
                        Case "OOUsername"
                            .user = xNullFunctions.sNull(r("Value"))
                        Case "OOPassword"
                            .password = xNullFunctions.sNull(r("Value"))
                        Case "OOManagementCoAddress"
                            If xNullFunctions.bNull(r("Value")) Then .ReturnAddressOption = AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                        Case "OOClientNameMgmtCoAddress"
                            If xNullFunctions.bNull(r("Value")) Then .ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                        Case "OOClientOfficialAddress"
                            If xNullFunctions.bNull(r("Value")) Then .ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                        Case "OOClientBillingAddress"
                            If xNullFunctions.bNull(r("Value")) Then .ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientBillingAddress
                        Case "OOOtherAddress"
                            If xNullFunctions.bNull(r("Value")) Then .ReturnAddressOption = AccountInformation.ReturnAddressOptions.OtherAddress
                        Case "OOOtherAddressLine1"
                            .ReturnAddressLine1 = xNullFunctions.sNull(r("Value"))
                        Case "OOOtherAddressLine2"
                            .ReturnAddressLine2 = xNullFunctions.sNull(r("Value"))
                        Case "OOOtherAddressLine3"
                            .ReturnAddressLine3 = xNullFunctions.sNull(r("Value"))
                        Case "OOOtherAddressLine4"
                            .ReturnAddressLine4 = xNullFunctions.sNull(r("Value"))
                    End Select
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Expects the bytes of a BinaryFormatter-serialized Order. Files is always replaced with a new
    ''' MemoryStream, refilled from the Base64 Data and rewound, or left empty when Data is Nothing.
    ''' </summary>
    Public Function ReconstructOrder(bin() As Byte) As ThirdPartyPrinting.OptimalOutsource.Order
        Dim mStream As New MemoryStream
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim oOrder As ThirdPartyPrinting.OptimalOutsource.Order
        mStream.Write(bin, 0, bin.Length)
        mStream.Position = 0
        oOrder = bf.Deserialize(mStream)
        oOrder.Files = New MemoryStream
        If oOrder.Data IsNot Nothing Then
            Dim b() As Byte = Convert.FromBase64String(oOrder.Data)
            oOrder.Files.Write(b, 0, b.Length)
            oOrder.Files.Position = 0
        End If
        mStream.Close()
        Return oOrder
    End Function

    ''' <summary>
    ''' Every print job type except Delinquency may be sent to this provider.
    ''' </summary>
    Public Overrides Function IsThisProviderAllowedByJobType(printJobType As Assignment.PrintJobTypes) As Boolean
        If printJobType = Assignment.PrintJobTypes.Delinquency Then
            Return False
        End If
        Return True
    End Function

    Public Overrides Function GetOrderStatus(printorder As Object, OrderNumber As String, ByRef Status As String, ByRef eMsg As String) As Boolean
        Return False
    End Function

    Public Function GetBulkOrderStatus(arOrderNumbers As String, ByRef jobStatuses As ThirdPartyPrinting.OptimalOutsource.JobStatuses, ByRef eMsg As String) As Boolean
        Return False
    End Function

End Class
