' Connects the application to a mail-printing service. It loads the service's account settings and
' status address from the ThirdPartyPrinters tables, builds signed multipart requests and parses
' the XML replies. An order moves from a list of Data records through Order.GenerateFileStream,
' which writes a CSV manifest, copies the PDFs and zips them all, to Order.PostOrder, which
' uploads the zip and fills a PrintOrder from the parsed Response. Status checks go through
' GetOrderStatus or GetBulkOrderStatus, which post job numbers to StatusURL and read JobStatus or
' JobStatuses from the reply. Every request carries the account ID plus a hash and a timestamp
' that HashThisOut derives together from the API key.
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.ServiceModel.Channels
Imports System.Xml
Imports Reports
Imports ThirdPartyPrinting.LetterStream.AccountInformation
Imports AlmeVo
Imports StaticObjects.Classes
Imports CommonObjects.CommonObjects
Imports System.Net.Http

Public Class LetterStream : Inherits Provider
#Region " statics "
    ''' <summary>
    ''' Shared cache for the status address. The empty string means "not loaded yet", so an empty
    ''' database value leads to a fresh query on every read.
    ''' </summary>
    Private Shared mStatusURL As String = ""
    ''' <summary>
    ''' Shared, so one lookup serves all instances. The query selects StatusURL from the
    ''' ThirdPartyPrinters row named LetterStream and passes mStatusURL as the target, while the
    ''' error text goes to a local that is then discarded.
    ''' </summary>
    Public Overloads Shared ReadOnly Property StatusURL As String
        Get
            If mStatusURL = "" Then
                Dim l_strEX As String = ""
                Dim l_strSQL As String = ""
                l_strSQL = "SELECT StatusURL FROM ThirdPartyPrinters WHERE Name = 'LetterStream'"
                DT.SelectScalarString(l_strSQL, mStatusURL, l_strEX)
            End If
            Return mStatusURL
        End Get
    End Property
#End Region

#Region " properties "
    ''' <summary>
    ''' Zero means the ID has not been looked up yet. The getter then queries the ThirdPartyPrinters
    ''' row named LetterStream and stores the result in the base property, so later reads skip the
    ''' query.
    ''' </summary>
    Public Overrides Property PrinterID As Integer
        Get
            If MyBase.PrinterID = 0 Then
                Dim l_strSQL As String = ""
                l_strSQL = "SELECT PrinterID FROM ThirdPartyPrinters WHERE Name = 'LetterStream'"
                DT.SelectScalarInteger(l_strSQL, MyBase.PrinterID, "")
            End If
            Return MyBase.PrinterID
        End Get
        Set(ByVal value As Integer)
            MyBase.PrinterID = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read, so callers get a LetterStream.AccountInformation with default values
    ''' instead of Nothing. The setter accepts any object, but the casts in this class expect
    ''' AccountInformation.
    ''' </summary>
    Public Overrides Property AccountInfo As Object
        Get
            If MyBase.AccountInfo Is Nothing Then MyBase.AccountInfo = New LetterStream.AccountInformation
            Return MyBase.AccountInfo
        End Get
        Set(ByVal value As Object)
            MyBase.AccountInfo = value
        End Set
    End Property

    Public Overrides ReadOnly Property PrinterProvider As AlmeVo.Enums.PrintingProviders
        Get
            Return AlmeVo.Enums.PrintingProviders.LetterStream
        End Get
    End Property
#End Region

#Region " constructors "
    ''' <summary>
    ''' Leaves AccountInfo unset; the AccountInfo getter or LoadAccountInformation creates it later.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The base constructor runs before LoadAccountInformation, so the account query sees PrinterID
    ''' as it stands after base initialisation. If that value is still 0, the PrinterID getter looks
    ''' it up by name.
    ''' </summary>
    Public Sub New(dr As DataRow)
        MyBase.New(dr)
        LoadAccountInformation()
    End Sub
    ''' <summary>
    ''' Uses the given account details as they are, with no database lookup.
    ''' </summary>
    Public Sub New(acctInfo As LetterStream.AccountInformation)
        MyBase.AccountInfo = acctInfo
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the process-wide ServicePointManager callback, so it affects every later
    ''' HttpWebRequest in the application domain, not only the calls made from this class.
    ''' </summary>
    Public Shared Sub IgnoreBadCertificates()
        ServicePointManager.ServerCertificateValidationCallback = AddressOf AcceptAllCertifications
    End Sub

    ''' <summary>
    ''' Returns True only when sslPolicyErrors is None, so a certificate with any chain, name or
    ''' availability error is still rejected.
    ''' </summary>
    Private Shared Function AcceptAllCertifications(sender As Object, certification As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Rebuilds the account settings from the name/value rows that TPP_LoadProviderAccountInfo
    ''' returns for this provider's PrinterID. A new AccountInformation is created first, so values
    ''' from an earlier load are dropped. If the query fails, the object keeps its defaults: no API
    ''' credentials and the management company return address.
    ''' </summary>
    Public Overrides Sub LoadAccountInformation()
        MyBase.LoadAccountInformation()

        Dim l_strEX As String = ""
        Dim l_dsTemp As New DataSet
        Dim l_strSQL As String = ""

        MyBase.AccountInfo = New LetterStream.AccountInformation
        With CType(MyBase.AccountInfo, LetterStream.AccountInformation)

            ' Reading PrinterID here can trigger its own database lookup when the ID is still 0.
            l_strSQL = "EXEC TPP_LoadProviderAccountInfo " & iNull(PrinterID, 1, True)
            ' The result table is named "AI" in the DataSet, and the loop below reads it by that
            ' name.
            If DT.SelectFill(l_strSQL, "AI", l_dsTemp, l_strEX) Then
                For Each drTemp As DataRow In l_dsTemp.Tables("AI").Rows
                    ' Row names not listed here are ignored. Each of the five address flags
                    ' overwrites ReturnAddressOption only when its value is true. When several are
                    ' true, the last one in result order wins; false flags leave the current
                    ' option unchanged.
                    Select Case sNull(drTemp("Name"), 0, True)
                        Case "LSAPI_ID" : .API_ID = sNull(drTemp("Value"), 0, True)
                        Case "LSAPI_Key" : .API_Key = sNull(drTemp("Value"), 0, True)
                        Case "LSManagementCoAddress" : If bNull(drTemp("Value"), 0, True) Then .ReturnAddressOption = ReturnAddressOptions.ManagementCompanyAddress
                        Case "LSClientNameMgmtCoAddress" : If bNull(drTemp("Value"), 0, True) Then .ReturnAddressOption = ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                        Case "LSClientOfficialAddress" : If bNull(drTemp("Value"), 0, True) Then .ReturnAddressOption = ReturnAddressOptions.ClientOfficialAddress
                        Case "LSClientBillingAddress" : If bNull(drTemp("Value"), 0, True) Then .ReturnAddressOption = ReturnAddressOptions.ClientBillingAddress
                        Case "LSOtherAddress" : If bNull(drTemp("Value"), 0, True) Then .ReturnAddressOption = ReturnAddressOptions.OtherAddress
                        ' The LSOther rows fill the sender fields no matter which return address
                        ' option is chosen.
                        Case "LSOtherName1" : .SenderName1 = sNull(drTemp("Value"), 0, True)
                        Case "LSOtherName2" : .SenderName2 = sNull(drTemp("Value"), 0, True)
                        Case "LSOtherAddr1" : .SenderAddr1 = sNull(drTemp("Value"), 0, True)
                        Case "LSOtherAddr2" : .SenderAddr2 = sNull(drTemp("Value"), 0, True)
                        Case "LSOtherCity" : .SenderCity = sNull(drTemp("Value"), 0, True)
                        Case "LSOtherState" : .SenderState = sNull(drTemp("Value"), 0, True)
                        Case "LSOtherZip" : .SenderZip = sNull(drTemp("Value"), 0, True)
                    End Select
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Produces the pair sent as form fields "h" and "t". id receives the string from GetUniqueID,
    ''' and h is derived from that id plus the key. For example, an id of "1234567890123" gives
    ''' "890123" &amp; apiKey &amp; "123456" before the Base64 and hash steps. id must be at least
    ''' six characters long, otherwise Substring throws.
    ''' </summary>
    Public Shared Sub HashThisOut(ByVal apiKey As String, ByRef h As String, ByRef id As String)
        'there is a method that auto generates the id.
        id = GetUniqueID()

        'append the apiKey between the last 6 characters of the id and the 1st 6 of the id
        Dim to_eHash As String = id.Substring(id.Length - 6) & apiKey & id.Substring(0, 6)

        'encode to base64
        Dim to_encodeHash As String = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(to_eHash.ToCharArray))

        'use MD5 to hash the password :
        h = GetMD5HashData(to_encodeHash)
    End Sub

    ''' <summary>
    ''' Formats the current local date and time with the current culture, removes colons, slashes
    ''' and spaces, then turns "AM" into "1" and "PM" into "2". The length and layout therefore
    ''' depend on the culture's date format. Two calls within the same second return the same value.
    ''' </summary>
    Private Shared Function GetUniqueID() As String
        Return Now.ToString.Replace(":", "").Replace("/", "").Replace(" ", "").Replace("AM", 1).Replace("PM", 2)
    End Function

    ''' <summary>
    ''' Reverses a BinaryFormatter serialization of an Order. Files is marked NonSerialized, so it
    ''' comes back empty and is rebuilt here from the Base64 zip held in Data.
    ''' </summary>
    Public Function ReconstructOrder(ByVal bin() As Byte) As LetterStream.Order
        Dim lT As New IO.MemoryStream
        Dim binFormatter As New BinaryFormatter()

        lT.Write(bin, 0, bin.Length)
        ' Rewinds after the write so the formatter reads from the first byte.
        lT.Position = 0

        Dim o As LetterStream.Order
        o = CType(binFormatter.Deserialize(lT), LetterStream.Order)

        ' Files is recreated even when Data is Nothing; in that case it is an empty stream at
        ' position 0.
        o.Files = New IO.MemoryStream
        If o.Data IsNot Nothing Then
            Dim zipBin() As Byte = Convert.FromBase64String(o.Data)
            o.Files.Write(zipBin, 0, zipBin.Length)
            o.Files.Position = 0
        End If
        lT.Close()

        Return o
    End Function

    ''' <summary>
    ''' Every job type is accepted except Delinquency.
    ''' </summary>
    Public Overrides Function IsThisProviderAllowedByJobType(ByVal printJobType As Assignment.PrintJobTypes) As Boolean
        Return (printJobType <> Assignment.PrintJobTypes.Delinquency)
    End Function

    ''' <summary>
    ''' Ignores both printorder and this instance's AccountInfo. The credentials come from a fresh
    ''' LetterStream whose settings are loaded from the database. Status is set and True returned
    ''' only when the request and the XML parse both succeed; any exception goes to eMsg, returns
    ''' False and leaves Status unchanged.
    ''' </summary>
    Public Overrides Function GetOrderStatus(printorder As Object, OrderNumber As String, ByRef Status As String, ByRef eMsg As String) As Boolean
        Dim l_Provider As New LetterStream
        l_Provider.LoadAccountInformation()
        Dim l_ai As LetterStream.AccountInformation = CType(l_Provider.AccountInfo, LetterStream.AccountInformation)

        Dim lT As IO.MemoryStream = Nothing

        Dim Newline As String = vbNewLine
        Dim reqStream As IO.Stream = Nothing
        Dim resp As Net.HttpWebResponse = Nothing
        Dim strRes As String = Nothing

        Try
            ' Create the web request
            Dim boundary As String = Guid.NewGuid().ToString().Replace("-", String.Empty)

            ' StatusURL is resolved, and cached, on first use here. If it comes back empty,
            ' WebRequest.Create throws and the error is reported through eMsg.
            Dim req As WebRequest = WebRequest.Create(StatusURL)

            Dim hash As String = "", tstamp As String = ""
            ' hash and tstamp must come from the same call, because the hash is built from that
            ' same timestamp string.
            HashThisOut(l_ai.API_Key, hash, tstamp)

            Dim vreq As HttpWebRequest = DirectCast(req, HttpWebRequest)
            vreq.ContentType = "multipart/form-data; boundary=" & boundary

            vreq.Method = "POST"

            ' The body is built in memory first so its exact byte length is known for
            ' ContentLength before the request stream is opened.
            lT = New IO.MemoryStream(102400)
            ' A StreamWriter over a stream writes UTF-8 without a byte order mark, so lT.Length
            ' equals the number of bytes that will be sent.
            Dim sw As IO.StreamWriter = New IO.StreamWriter(lT)
            sw.Write("--" & boundary & Newline)
            ' Each part is written as the boundary line, a Content-Disposition header, a blank
            ' line, then the value followed by a line break.
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "a", Newline, Newline)
            sw.Write(l_ai.API_ID)
            sw.Write(Newline)

            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "h", Newline, Newline)
            sw.Write(hash)
            sw.Write(Newline)

            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "t", Newline, Newline)
            sw.Write(tstamp)
            sw.Write(Newline)

            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "jobstatus", Newline, Newline)
            sw.Write(OrderNumber)
            sw.Write(Newline)

            ' The closing delimiter puts "--" after the boundary, which ends the multipart body.
            sw.Write("--{0}--{1}", boundary, Newline)
            sw.Flush()

            ' Must be set before GetRequestStream, because HttpWebRequest does not allow changing
            ' it once the stream is open.
            vreq.ContentLength = lT.Length

            reqStream = vreq.GetRequestStream()

            lT.WriteTo(reqStream)
            reqStream.Close()
            lT.Close()

            ' GetResponse throws a WebException for HTTP error statuses, which the Catch below
            ' turns into eMsg.
            resp = DirectCast(vreq.GetResponse(), HttpWebResponse)
            Dim sr As IO.StreamReader = New IO.StreamReader(resp.GetResponseStream())
            strRes = sr.ReadToEnd()
            sr.Close()
            resp.Close()

            ' Parses the reply as XML; a malformed reply throws and is reported through eMsg.
            Dim lj As New LetterStream.JobStatus(strRes)
            Status = lj.Status
            Return True
        Catch ex As Exception
            eMsg = ex.Message
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Sends the same request as GetOrderStatus, except that the whole arOrderNumbers string goes
    ''' unchanged into the jobstatus field. The reply is parsed into one JobStatus per job element,
    ''' and jobStatuses is assigned only when that parse succeeds.
    ''' </summary>
    Public Function GetBulkOrderStatus(arOrderNumbers As String, ByRef jobStatuses As LetterStream.JobStatuses, ByRef eMsg As String) As Boolean
        Dim l_Provider As New LetterStream
        l_Provider.LoadAccountInformation()
        Dim l_ai As LetterStream.AccountInformation = CType(l_Provider.AccountInfo, LetterStream.AccountInformation)

        Dim lT As IO.MemoryStream = Nothing

        Dim Newline As String = vbNewLine
        Dim reqStream As IO.Stream = Nothing
        Dim resp As Net.HttpWebResponse = Nothing
        Dim strRes As String = Nothing

        Try
            ' Create the web request
            Dim boundary As String = Guid.NewGuid().ToString().Replace("-", String.Empty)

            Dim req As WebRequest = WebRequest.Create(StatusURL)

            Dim hash As String = "", tstamp As String = ""
            HashThisOut(l_ai.API_Key, hash, tstamp)

            Dim vreq As HttpWebRequest = DirectCast(req, HttpWebRequest)
            vreq.ContentType = "multipart/form-data; boundary=" & boundary

            vreq.Method = "POST"

            lT = New IO.MemoryStream(102400)
            Dim sw As IO.StreamWriter = New IO.StreamWriter(lT)
            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "a", Newline, Newline)
            sw.Write(l_ai.API_ID)
            sw.Write(Newline)

            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "h", Newline, Newline)
            sw.Write(hash)
            sw.Write(Newline)

            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "t", Newline, Newline)
            sw.Write(tstamp)
            sw.Write(Newline)

            sw.Write("--" & boundary & Newline)
            sw.Write("Content-Disposition: form-data; name=""{0}""{1}{2}", "jobstatus", Newline, Newline)
            sw.Write(arOrderNumbers)
            sw.Write(Newline)

            sw.Write("--{0}--{1}", boundary, Newline)
            sw.Flush()

            vreq.ContentLength = lT.Length

            reqStream = vreq.GetRequestStream()

            lT.WriteTo(reqStream)
            reqStream.Close()
            lT.Close()

            resp = DirectCast(vreq.GetResponse(), HttpWebResponse)
            Dim sr As IO.StreamReader = New IO.StreamReader(resp.GetResponseStream())
            strRes = sr.ReadToEnd()
            sr.Close()
            resp.Close()

            jobStatuses = New LetterStream.JobStatuses(strRes)

            Return True
        Catch ex As Exception
            eMsg = ex.Message
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Bundles the records of one upload. The Data records become a CSV manifest plus copies of
    ''' their PDFs, all zipped together, and the zip is kept both as a stream in Files and as Base64
    ''' text in Data. Only Data survives BinaryFormatter serialization, and ReconstructOrder relies
    ''' on it to restore Files.
    ''' </summary>
    <Serializable()> Public Class Order
#Region " member variables "
        Private mZipFileName As String
        ''' <summary>
        ''' When empty, GenerateFileStream names the CSV after the same GUID it uses for the zip.
        ''' </summary>
        Private mCSVFileName As String = ""

        ''' <summary>
        ''' Left out of serialization; Data carries the same zip bytes in Base64.
        ''' </summary>
        <NonSerialized()> Private mFiles As IO.Stream
        Private mData As String

        ''' <summary>
        ''' Records written to the CSV, one row each, in list order.
        ''' </summary>
        Private mDataRecords As New System.Collections.Generic.List(Of LetterStream.Data)

        Private mOrderNumber As String
        ''' <summary>
        ''' Raw reply text from the last PostOrder that got a response.
        ''' </summary>
        Private mResponseString As String
        ''' <summary>
        ''' Set by GenerateFileStream or PostOrder when they return False.
        ''' </summary>
        Private mErrorMessage As String
#End Region

#Region " properties "
        ''' <summary>
        ''' GenerateFileStream overwrites this with the GUID-named zip path under the temp folder.
        ''' </summary>
        Public Property ZipFileName As String
            Get
                Return mZipFileName
            End Get
            Set(ByVal value As String)
                mZipFileName = value
            End Set
        End Property
        ''' <summary>
        ''' Appends ".csv" unless the name already ends with it in any letter case. For example,
        ''' "batch" becomes "batch.csv", while "Batch.CSV" is kept as it is.
        ''' </summary>
        Public Property CSVFileName As String
            Get
                Return mCSVFileName
            End Get
            Set(ByVal value As String)
                If Not value.ToLower.EndsWith(".csv") Then value &= ".csv"
                mCSVFileName = value
            End Set
        End Property
        Public Property Files As IO.Stream
            Get
                Return mFiles
            End Get
            Set(ByVal value As IO.Stream)
                mFiles = value
            End Set
        End Property
        Public Property Data As String
            Get
                Return mData
            End Get
            Set(ByVal value As String)
                mData = value
            End Set
        End Property
        Public Property DataRecords As System.Collections.Generic.List(Of LetterStream.Data)
            Get
                Return mDataRecords
            End Get
            Set(ByVal value As System.Collections.Generic.List(Of LetterStream.Data))
                mDataRecords = value
            End Set
        End Property

        Public Property OrderNumber As String
            Get
                Return mOrderNumber
            End Get
            Set(ByVal value As String)
                mOrderNumber = value
            End Set
        End Property
        Public Property ResponseString As String
            Get
                Return mResponseString
            End Get
            Set(ByVal value As String)
                mResponseString = value
            End Set
        End Property
        Public Property ErrorMessage As String
            Get
                Return mErrorMessage
            End Get
            Set(ByVal value As String)
                mErrorMessage = value
            End Set
        End Property
#End Region

#Region " constructors "
        ''' <summary>
        ''' Assigns the field directly and bypasses the CSVFileName setter, so no ".csv" is appended
        ''' here. An empty name lets GenerateFileStream choose one.
        ''' </summary>
        Public Sub New(ByVal csvFName As String)
            mCSVFileName = csvFName
        End Sub
#End Region

#Region " functions "
        ''' <summary>
        ''' Writes the CSV manifest, zips it with copies of every record's PDF under the user
        ''' settings temp folder, then loads the zip into mData and mFiles. Returns False with
        ''' mErrorMessage set if a PDF copy fails or any step throws. It also returns False if
        ''' ZipTheseFiles reports failure. In every False case, mData and mFiles keep their previous
        ''' values.
        ''' </summary>
        Private Function GenerateFileStream() As Boolean
            Try
                ' One GUID names the zip and, when no CSV name was given, the CSV as well, so the
                ' two share a stem such as GUID.zip and GUID.csv.
                Dim sUniqueID As String = Guid.NewGuid().ToString()
                Dim l_strUserSettingsPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                Dim l_strCSVFilePath As String = ""
                If mCSVFileName = "" Then
                    l_strCSVFilePath = l_strUserSettingsPath & "temp\" & sUniqueID & ".csv"
                Else
                    l_strCSVFilePath = l_strUserSettingsPath & "temp\" & mCSVFileName
                End If

                ' Header row. It ends with a comma after Affidavit, while the data rows do not.
                Dim l_strCSVContents As String = "UniqueDocId,PDFFileName,RecipientName1,RecipientName2,RecipientAddr1,RecipientAddr2,RecipientCity,RecipientState,RecipientZip,SenderName1,SenderName2,SenderAddr1,SenderAddr2,SenderCity,SenderState,SenderZip,PageCount,MailType,CoverSheet,Duplex,Ink,Paper,ReturnEnvelope,Affidavit,"

                Dim lc_strFileList As New Generic.List(Of String)
                mZipFileName = l_strUserSettingsPath & "temp\" & sUniqueID & ".zip"

                ' The staging folder is wiped first so PDFs from an earlier order are not zipped
                ' again. A failed delete is ignored, and the folder is then reused with whatever
                ' it still holds.
                Dim tempDir As String = l_strUserSettingsPath & "temp\ZipTemp\"
                Try
                    If IO.Directory.Exists(tempDir) Then IO.Directory.Delete(tempDir, True)
                Catch ex As Exception
                End Try
                If Not IO.Directory.Exists(tempDir) Then IO.Directory.CreateDirectory(tempDir)

                ' The CSV path is listed first, but the file itself is written only after the
                ' loop, just before zipping.
                lc_strFileList.Add(l_strCSVFilePath)

                For Each ld As LetterStream.Data In mDataRecords
                    ' The header is never empty, so every record starts on a new CRLF line.
                    If l_strCSVContents <> "" Then l_strCSVContents &= vbCrLf
                    l_strCSVContents &= """" & ld.UniqueDocID & ""","
                    ' Keeps only the text after the last backslash, which matches the name the PDF
                    ' gets in the staging folder. For example, "C:\out\a.pdf" becomes "a.pdf"; a
                    ' name with no backslash is kept whole because LastIndexOf returns -1.
                    l_strCSVContents &= """" & ld.PDFFilename.Substring(ld.PDFFilename.LastIndexOf("\") + 1) & ""","
                    l_strCSVContents &= dblQNull(ld.RecipientName1) & ","
                    l_strCSVContents &= dblQNull(ld.RecipientName2) & ","
                    l_strCSVContents &= dblQNull(ld.RecipientAddr1) & ","
                    l_strCSVContents &= dblQNull(ld.RecipientAddr2) & ","
                    l_strCSVContents &= dblQNull(ld.RecipientCity) & ","
                    l_strCSVContents &= dblQNull(ld.RecipientState) & ","
                    l_strCSVContents &= dblQNull(ld.RecipientZip) & ","
                    l_strCSVContents &= dblQNull(ld.SenderName1) & ","
                    l_strCSVContents &= dblQNull(ld.SenderName2) & ","
                    l_strCSVContents &= dblQNull(ld.SenderAddr1) & ","
                    l_strCSVContents &= dblQNull(ld.SenderAddr2) & ","
                    l_strCSVContents &= dblQNull(ld.SenderCity) & ","
                    l_strCSVContents &= dblQNull(ld.SenderState) & ","
                    l_strCSVContents &= dblQNull(ld.SenderZip) & ","
                    ' These fields are always wrapped in quotes as they are. Unlike the name and
                    ' address fields above, they do not go through dblQNull. PageCount is written
                    ' as its decimal text.
                    l_strCSVContents &= """" & ld.PageCount & ""","
                    l_strCSVContents &= """" & ld.MailType & ""","
                    l_strCSVContents &= """" & ld.CoverSheet & ""","
                    l_strCSVContents &= """" & ld.Duplex & ""","
                    l_strCSVContents &= """" & ld.Ink & ""","
                    l_strCSVContents &= """" & ld.Paper & ""","
                    l_strCSVContents &= """" & ld.ReturnEnvelope & ""","
                    l_strCSVContents &= """" & ld.Affidavit & """"

                    ' FileInfo.CopyTo without overwrite throws when the target already exists. Two
                    ' records whose PDFs share a file name therefore end the whole build with
                    ' False.
                    Try
                        Dim f As New IO.FileInfo(ld.PDFFilename)
                        f.CopyTo(tempDir & f.Name)

                        lc_strFileList.Add(tempDir & f.Name)
                    Catch ex As Exception
                        mErrorMessage = ex.Message
                        Return False
                    End Try
                Next

                IO.File.WriteAllText(l_strCSVFilePath, l_strCSVContents)


                ' ZipTheseFiles receives the CSV first, then the copied PDFs, with mErrorMessage
                ' passed as its error argument. If it reports failure, the staging folder is left
                ' in place.
                If ZipTheseFiles(mZipFileName, lc_strFileList, mErrorMessage) Then
                    Dim ct() As Byte = GetFile(mZipFileName)
                    mData = Convert.ToBase64String(ct)

                    ' The stream is rewound so readers start at the zip's first byte.
                    mFiles = New IO.MemoryStream()
                    mFiles.Write(ct, 0, ct.Length)
                    mFiles.Position = 0

                    Try
                        If IO.Directory.Exists(tempDir) Then IO.Directory.Delete(tempDir, True)
                    Catch ex As Exception
                    End Try

                    Return True
                End If

                Return False

            Catch ex As Exception
                mErrorMessage = ex.Message
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Builds the zip, signs the request, then uploads the zip to the URL of the provider for
        ''' po.PrinterID as part "multi_file", alongside "a", "h" and "t". On acceptance it fills po
        ''' and returns True. A rejected reply puts its Details into mErrorMessage. Any exception,
        ''' including a failed upload or an unparsable reply, returns False with mErrorMessage set.
        ''' </summary>
        Public Function PostOrder(ai As LetterStream.AccountInformation, ByRef po As PrintOrder) As Boolean
            Try
                If Not GenerateFileStream() Then Return False


                Dim hash As String = ""
                Dim tstamp As String = ""
                LetterStream.HashThisOut(ai.API_Key, hash, tstamp)

                Dim boundary As String = Guid.NewGuid().ToString().Replace("-", "")


                ' PostUrl holds the local zip path. Its bytes are uploaded, and its file name
                ' becomes the part's file name.
                Dim PostUrl As String = mZipFileName

                Using handler As New System.Net.Http.HttpClientHandler()

                    Using httpclient As New System.Net.Http.HttpClient(handler)
                        ' MultipartFormDataContent writes this boundary between the parts and sets
                        ' it in the content type.
                        Using form = New System.Net.Http.MultipartFormDataContent(boundary)
                            form.Add(New StringContent(ai.API_ID), "a")
                            form.Add(New StringContent(hash), "h")
                            form.Add(New StringContent(tstamp), "t")

                            ' The whole zip is read into memory and sent as one
                            ' application/octet-stream part.
                            Dim f As Byte() = System.IO.File.ReadAllBytes(PostUrl)
                            Dim content As New ByteArrayContent(f)
                            content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/octet-stream")
                            form.Add(content, "multi_file", IO.Path.GetFileName(PostUrl))

                            ' .Result blocks the calling thread until the reply arrives. A failure
                            ' surfaces as an AggregateException and is caught below.
                            Dim response = httpclient.PostAsync(New Functions().GetProvider(po.PrinterID).URL, form).Result

                            Dim responseString As String = response.Content.ReadAsStringAsync.Result
                            mResponseString = responseString

                            Dim lr As New LetterStream.Response(responseString)

                            ' The reply counts as accepted when Details is "Success" or Code is
                            ' "-105". Both comparisons are always evaluated, because Or does not
                            ' short-circuit.
                            If lr.Details = "Success" Or lr.Code = "-105" Then
                                With po
                                    .OrderAccepted = True
                                    .OrderDate = Now
                                    .OrderID = 0
                                    ' Only the first doc's job is recorded as the order number. A
                                    ' reply with no doc elements throws here, and the order is
                                    ' reported as failed.
                                    .OrderNumber = lr.Docs(0).Job
                                    .Order = po.Order
                                    .Cost = lr.Cost
                                End With
                                Return True
                            Else
                                mErrorMessage = lr.Details
                                Return False
                            End If

                        End Using
                    End Using
                End Using


            Catch ex As Exception
                mErrorMessage = ex.Message
            End Try

            Return False
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Holds the parsed reply to an order upload: message id and type, code, details, batch,
    ''' quantity, cost, and one Doc per doc element.
    ''' </summary>
    <Serializable()> Public Class Response
#Region " member variables "
        Private mMessageID As String
        Private mMessageType As String
        Private mCode As String
        Private mDetails As String
        Private mBatch As String
        Private mQuantity As Integer
        Private mCost As Decimal
        Private mDocs As New System.Collections.Generic.List(Of Doc)
#End Region

#Region " properties "
        Public Property MessageID As String
            Get
                Return mMessageID
            End Get
            Set(ByVal value As String)
                mMessageID = value
            End Set
        End Property
        Public Property MessageType As String
            Get
                Return mMessageType
            End Get
            Set(ByVal value As String)
                mMessageType = value
            End Set
        End Property
        Public Property Code As String
            Get
                Return mCode
            End Get
            Set(ByVal value As String)
                mCode = value
            End Set
        End Property
        Public Property Details As String
            Get
                Return mDetails
            End Get
            Set(ByVal value As String)
                mDetails = value
            End Set
        End Property
        Public Property Batch As String
            Get
                Return mBatch
            End Get
            Set(ByVal value As String)
                mBatch = value
            End Set
        End Property
        Public Property Quantity As Integer
            Get
                Return mQuantity
            End Get
            Set(ByVal value As Integer)
                mQuantity = value
            End Set
        End Property
        Public Property Cost As Decimal
            Get
                Return mCost
            End Get
            Set(ByVal value As Decimal)
                mCost = value
            End Set
        End Property
        Public Property Docs As System.Collections.Generic.List(Of LetterStream.Doc)
            Get
                Return mDocs
            End Get
            Set(ByVal value As System.Collections.Generic.List(Of LetterStream.Doc))
                mDocs = value
            End Set
        End Property
#End Region

#Region " constructor "
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Expects a root element with an "id" attribute whose first child has a "type" attribute;
        ''' the fields are read from that child's elements. A missing attribute makes GetNamedItem
        ''' return Nothing and the constructor throw, and so does text that is not valid XML.
        ''' </summary>
        Public Sub New(ByVal str As String)
            Dim xDoc As New XmlDocument
            xDoc.LoadXml(str)

            Dim xRoot As XmlElement
            xRoot = xDoc.DocumentElement

            mMessageID = xRoot.Attributes.GetNamedItem("id").Value
            xRoot = xRoot.FirstChild
            mMessageType = xRoot.Attributes.GetNamedItem("type").Value

            For Each xnode As System.Xml.XmlNode In xRoot.ChildNodes
                Select Case xnode.Name
                    Case "code" : mCode = xnode.InnerText
                    Case "details" : mDetails = xnode.InnerText
                    Case "batch" : mBatch = xnode.InnerText
                    ' The text is converted implicitly: quantity must be an integer and cost a
                    ' number in the current culture's format, otherwise an InvalidCastException
                    ' ends the parse.
                    Case "quantity" : mQuantity = xnode.InnerText
                    Case "cost" : mCost = xnode.InnerText
                    ' Each doc element becomes one Doc. Children other than id, job and tracking
                    ' are ignored, and missing ones stay Nothing.
                    Case "doc"
                        Dim nd As New LetterStream.Doc
                        For Each xnodeSub As System.Xml.XmlNode In xnode.ChildNodes
                            Select Case xnodeSub.Name
                                Case "id" : nd.ID = xnodeSub.InnerText
                                Case "job" : nd.Job = xnodeSub.InnerText
                                Case "tracking" : nd.Tracking = xnodeSub.InnerText
                            End Select
                        Next
                        mDocs.Add(nd)
                End Select
            Next
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Status of one job, parsed from a status reply. When a reply contains several job elements,
    ''' the constructor reads them all into this same object, so the last one wins for each field
    ''' they share.
    ''' </summary>
    Public Class JobStatus
        '<jobstatus id="df4f2811da8e4d088f2d8f888c2e24b9">
        '<job id="31684181" code="212" status="Closed" date="03/18/2013 04:00:21 PM" qty="2" type="LETTER 2 PAGE" batch="3-baseProc"/>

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
        ''' Reads the same envelope as Response: the root's "id" becomes MessageID, the first
        ''' child's "type" becomes MessageType, and job elements under that child are read with
        ''' ReadJob.
        ''' </summary>
        Public Sub New(ByVal str As String)
            Dim xDoc As New XmlDocument
            xDoc.LoadXml(str)

            Dim xRoot As XmlElement
            xRoot = xDoc.DocumentElement

            mMessageID = xRoot.Attributes.GetNamedItem("id").Value
            xRoot = xRoot.FirstChild
            mMessageType = xRoot.Attributes.GetNamedItem("type").Value

            For Each xnode As System.Xml.XmlNode In xRoot.ChildNodes
                Select Case xnode.Name
                    Case "job"
                        ReadJob(xnode)
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Takes the job's fields from a job node, whether the reply gives them as attributes or
        ''' as child elements.
        ''' </summary>
        Friend Sub ReadJob(ByVal xnode As XmlNode)
            ' Attributes are read first, then child elements, so a child element overrides an
            ' attribute of the same name. For an attribute, InnerText is its value, so both forms
            ' use one Select. Fields with no matching node keep their earlier values.
            For Each xnodeJob As XmlNode In xnode.Attributes.Cast(Of XmlNode)().Concat(xnode.ChildNodes.Cast(Of XmlNode)())
                With xnodeJob
                    Select Case .Name
                        Case "id" : mID = .InnerText
                        Case "code" : mCode = .InnerText
                        Case "status" : mStatus = .InnerText
                        Case "date" : mDate = .InnerText
                        ' Both spellings go into the same field. The text is converted to Integer,
                        ' and non-numeric text throws.
                        Case "quantity", "qty" : mQuantity = .InnerText
                        Case "type" : mType = .InnerText
                        Case "batch" : mBatch = .InnerText
                    End Select
                End With
            Next
        End Sub


        Public Property MessageID As String
            Get
                Return mMessageID
            End Get
            Set(ByVal value As String)
                mMessageID = value
            End Set
        End Property
        Public Property MessageType As String
            Get
                Return mMessageType
            End Get
            Set(ByVal value As String)
                mMessageType = value
            End Set
        End Property

        Public Property ID As String
            Get
                Return mID
            End Get
            Set(ByVal value As String)
                mID = value
            End Set
        End Property
        Public Property Code As String
            Get
                Return mCode
            End Get
            Set(ByVal value As String)
                mCode = value
            End Set
        End Property
        Public Property Status As String
            Get
                Return mStatus
            End Get
            Set(ByVal value As String)
                mStatus = value
            End Set
        End Property
        Public Property [Date] As String
            Get
                Return mDate
            End Get
            Set(ByVal value As String)
                mDate = value
            End Set
        End Property
        Public Property Quantity As Integer
            Get
                Return mQuantity
            End Get
            Set(ByVal value As Integer)
                mQuantity = value
            End Set
        End Property

        Public Property Type As String
            Get
                Return mType
            End Get
            Set(ByVal value As String)
                mType = value
            End Set
        End Property

        Public Property Batch As String
            Get
                Return mBatch
            End Get
            Set(ByVal value As String)
                mBatch = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Parses a status reply that lists many jobs into one JobStatus per job element, kept in
    ''' document order.
    ''' </summary>
    Public Class JobStatuses
        Private mJobs As System.Collections.Generic.List(Of LetterStream.JobStatus)


        Public Property Jobs As System.Collections.Generic.List(Of LetterStream.JobStatus)
            Get
                Return mJobs
            End Get
            Set(ByVal value As System.Collections.Generic.List(Of LetterStream.JobStatus))
                mJobs = value
            End Set
        End Property


        ''' <summary>
        ''' Each JobStatus gets the reply's message id and type copied in before ReadJob fills its
        ''' job fields. A reply with no job elements gives an empty list, while a missing id or type
        ''' attribute throws.
        ''' </summary>
        Public Sub New(ByVal str As String)
            mJobs = New Generic.List(Of JobStatus)

            Dim xDoc As New XmlDocument
            xDoc.LoadXml(str)

            Dim xRoot As XmlElement
            xRoot = xDoc.DocumentElement

            Dim messageID As String = xRoot.Attributes.GetNamedItem("id").Value
            xRoot = xRoot.FirstChild
            Dim messageType As String = xRoot.Attributes.GetNamedItem("type").Value

            For Each xnode As System.Xml.XmlNode In xRoot.ChildNodes
                Select Case xnode.Name
                    Case "job"
                        Dim js As New LetterStream.JobStatus
                        js.MessageID = messageID
                        js.MessageType = messageType
                        js.ReadJob(xnode)

                        mJobs.Add(js)

                End Select
            Next
        End Sub

    End Class
    ''' <summary>
    ''' One document entry from an upload reply; PostOrder takes Job from the first entry as the
    ''' order number.
    ''' </summary>
    Public Class Doc
#Region " member variables "
        Private mID As String
        Private mJob As String
        Private mTracking As String
#End Region

#Region " constructors "
        Public Sub New()
        End Sub
#End Region

#Region " properties "
        Public Property ID As String
            Get
                Return mID
            End Get
            Set(ByVal value As String)
                mID = value
            End Set
        End Property
        Public Property Job As String
            Get
                Return mJob
            End Get
            Set(ByVal value As String)
                mJob = value
            End Set
        End Property
        Public Property Tracking As String
            Get
                Return mTracking
            End Get
            Set(ByVal value As String)
                mTracking = value
            End Set
        End Property
#End Region
    End Class

    ''' <summary>
    ''' One row of the order CSV. GenerateFileStream writes its properties in the same column order
    ''' as the header.
    ''' </summary>
    <Serializable()> Public Class Data
#Region " Data column properties "
        'UniqueDocId, *
        'PDFFileName, *
        'RecipientName1, *
        'RecipientName2, 
        'RecipientAddr1, *
        'RecipientAddr2, 
        'RecipientCity, *
        'RecipientState, *
        'RecipientZip, *
        'SenderName1, 
        'SenderName2, 
        'SenderAddr1, 
        'SenderAddr2, 
        'SenderCity, 
        'SenderState, 
        'SenderZip, 
        'PageCount, *
        'MailType, 
        'CoverSheet, 
        'Duplex, 
        'Ink, 
        'Paper, 
        'ReturnEnvelope, 
        'Affidavit
#End Region

#Region " member variables "
        Private mUniqueDocID As String
        ''' <summary>
        ''' Full local path of the PDF. GenerateFileStream copies the file from this path and writes
        ''' only its file name to the CSV.
        ''' </summary>
        Private mPDFFilename As String
        Private mRecipientName1 As String
        Private mRecipientName2 As String
        Private mRecipientAddr1 As String
        Private mRecipientAddr2 As String
        Private mRecipientCity As String
        Private mRecipientState As String
        Private mRecipientZip As String

        Private mSenderName1 As String
        Private mSenderName2 As String
        Private mSenderAddr1 As String
        Private mSenderAddr2 As String
        Private mSenderCity As String
        Private mSenderState As String
        Private mSenderZip As String

        Private mPageCount As Integer
        Private mMailType As String
        Private mCoverSheet As String
        Private mDuplex As String
        Private mInk As String
        Private mPaper As String
        Private mReturnEnvelope As String
        Private mAffidavit As String
#End Region

#Region " constructors "
        Public Sub New()
        End Sub
#End Region

#Region " properties "
        Public Property UniqueDocID As String
            Get
                Return mUniqueDocID
            End Get
            Set(ByVal value As String)
                mUniqueDocID = value
            End Set
        End Property
        Public Property PDFFilename As String
            Get
                Return mPDFFilename
            End Get
            Set(ByVal value As String)
                mPDFFilename = value
            End Set
        End Property
        Public Property RecipientName1 As String
            Get
                Return mRecipientName1
            End Get
            Set(ByVal value As String)
                mRecipientName1 = value
            End Set
        End Property
        Public Property RecipientName2 As String
            Get
                Return mRecipientName2
            End Get
            Set(ByVal value As String)
                mRecipientName2 = value
            End Set
        End Property
        Public Property RecipientAddr1 As String
            Get
                Return mRecipientAddr1
            End Get
            Set(ByVal value As String)
                mRecipientAddr1 = value
            End Set
        End Property
        Public Property RecipientAddr2 As String
            Get
                Return mRecipientAddr2
            End Get
            Set(ByVal value As String)
                mRecipientAddr2 = value
            End Set
        End Property
        Public Property RecipientCity As String
            Get
                Return mRecipientCity
            End Get
            Set(ByVal value As String)
                mRecipientCity = value
            End Set
        End Property
        Public Property RecipientState As String
            Get
                Return mRecipientState
            End Get
            Set(ByVal value As String)
                mRecipientState = value
            End Set
        End Property
        Public Property RecipientZip As String
            Get
                Return mRecipientZip
            End Get
            Set(ByVal value As String)
                mRecipientZip = value
            End Set
        End Property

        Public Property SenderName1 As String
            Get
                Return mSenderName1
            End Get
            Set(ByVal value As String)
                mSenderName1 = value
            End Set
        End Property
        Public Property SenderName2 As String
            Get
                Return mSenderName2
            End Get
            Set(ByVal value As String)
                mSenderName2 = value
            End Set
        End Property
        Public Property SenderAddr1 As String
            Get
                Return mSenderAddr1
            End Get
            Set(ByVal value As String)
                mSenderAddr1 = value
            End Set
        End Property
        Public Property SenderAddr2 As String
            Get
                Return mSenderAddr2
            End Get
            Set(ByVal value As String)
                mSenderAddr2 = value
            End Set
        End Property
        Public Property SenderCity As String
            Get
                Return mSenderCity
            End Get
            Set(ByVal value As String)
                mSenderCity = value
            End Set
        End Property
        Public Property SenderState As String
            Get
                Return mSenderState
            End Get
            Set(ByVal value As String)
                mSenderState = value
            End Set
        End Property
        Public Property SenderZip As String
            Get
                Return mSenderZip
            End Get
            Set(ByVal value As String)
                mSenderZip = value
            End Set
        End Property

        Public Property PageCount As Integer
            Get
                Return mPageCount
            End Get
            Set(ByVal value As Integer)
                mPageCount = value
            End Set
        End Property
        Public Property MailType As String
            Get
                Return mMailType
            End Get
            Set(ByVal value As String)
                mMailType = value
            End Set
        End Property
        Public Property CoverSheet As String
            Get
                Return mCoverSheet
            End Get
            Set(ByVal value As String)
                mCoverSheet = value
            End Set
        End Property
        Public Property Duplex As String
            Get
                Return mDuplex
            End Get
            Set(ByVal value As String)
                mDuplex = value
            End Set
        End Property
        Public Property Ink As String
            Get
                Return mInk
            End Get
            Set(ByVal value As String)
                mInk = value
            End Set
        End Property
        Public Property Paper As String
            Get
                Return mPaper
            End Get
            Set(ByVal value As String)
                mPaper = value
            End Set
        End Property
        Public Property ReturnEnvelope As String
            Get
                Return mReturnEnvelope
            End Get
            Set(ByVal value As String)
                mReturnEnvelope = value
            End Set
        End Property
        Public Property Affidavit As String
            Get
                Return mAffidavit
            End Get
            Set(ByVal value As String)
                mAffidavit = value
            End Set
        End Property
#End Region
    End Class

    ''' <summary>
    ''' Credentials and return-address settings for the account. LoadAccountInformation fills them
    ''' from name/value rows, or the two-argument constructor supplies them.
    ''' </summary>
    Public Class AccountInformation
#Region " member variables "
        ''' <summary>
        ''' Sent as form field "a" in every request.
        ''' </summary>
        Private mAPI_ID As String
        ''' <summary>
        ''' Never sent as it is; HashThisOut folds it into the "h" value.
        ''' </summary>
        Private mAPI_Key As String

        ''' <summary>
        ''' Stays this value when no address flag row is true.
        ''' </summary>
        Private mReturnAddressOption As ReturnAddressOptions = ReturnAddressOptions.ManagementCompanyAddress

        ''' <summary>
        ''' The sender fields are filled from the LSOther rows.
        ''' </summary>
        Private mSenderName1 As String
        Private mSenderName2 As String
        Private mSenderAddr1 As String
        Private mSenderAddr2 As String
        Private mSenderCity As String
        Private mSenderState As String
        Private mSenderZip As String
#End Region

#Region " properties "
        Public Property API_ID As String
            Get
                Return mAPI_ID
            End Get
            Set(ByVal value As String)
                mAPI_ID = value
            End Set
        End Property
        Public Property API_Key As String
            Get
                Return mAPI_Key
            End Get
            Set(ByVal value As String)
                mAPI_Key = value
            End Set
        End Property

        Public Property ReturnAddressOption As ReturnAddressOptions
            Get
                Return mReturnAddressOption
            End Get
            Set(ByVal value As ReturnAddressOptions)
                mReturnAddressOption = value
            End Set
        End Property

        Public Property SenderName1 As String
            Get
                Return mSenderName1
            End Get
            Set(ByVal value As String)
                mSenderName1 = value
            End Set
        End Property
        Public Property SenderName2 As String
            Get
                Return mSenderName2
            End Get
            Set(ByVal value As String)
                mSenderName2 = value
            End Set
        End Property
        Public Property SenderAddr1 As String
            Get
                Return mSenderAddr1
            End Get
            Set(ByVal value As String)
                mSenderAddr1 = value
            End Set
        End Property
        Public Property SenderAddr2 As String
            Get
                Return mSenderAddr2
            End Get
            Set(ByVal value As String)
                mSenderAddr2 = value
            End Set
        End Property
        Public Property SenderCity As String
            Get
                Return mSenderCity
            End Get
            Set(ByVal value As String)
                mSenderCity = value
            End Set
        End Property
        Public Property SenderState As String
            Get
                Return mSenderState
            End Get
            Set(ByVal value As String)
                mSenderState = value
            End Set
        End Property
        Public Property SenderZip As String
            Get
                Return mSenderZip
            End Get
            Set(ByVal value As String)
                mSenderZip = value
            End Set
        End Property

        ''' <summary>
        ''' The values are fixed explicitly from 0 to 4, and LoadAccountInformation maps one flag
        ''' row name to each.
        ''' </summary>
        Public Enum ReturnAddressOptions As Integer
            ManagementCompanyAddress = 0
            ClientNameCareOfManagementCompanyNameAndAddress = 1
            ClientOfficialAddress = 2
            ClientBillingAddress = 3
            OtherAddress = 4
        End Enum

#End Region

#Region " constructors "
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Sets only the credentials; ReturnAddressOption keeps its default and the sender fields
        ''' stay Nothing.
        ''' </summary>
        Public Sub New(ByVal apiID As String, ByVal apiKey As String)
            mAPI_ID = apiID
            mAPI_Key = apiKey
        End Sub
#End Region

    End Class

#Region " Privates "

#End Region


End Class
