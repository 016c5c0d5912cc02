' Sends mailing orders to the SouthData SmartConnect WCF service and queries order status. Account
' credentials and the return-address choice come from name/value rows of a stored procedure,
' collected into AccountInformation. OrderMailing gathers Data records, writes them as a
' tab-separated index file, zips that file with the referenced PDFs, and posts the zip with a
' hashed password. ReconstructOrder rebuilds an OrderMailing from binary-serialized bytes, and
' OrderMailingBinder limits it to the order types. Every constructor replaces the one shared
' service client, so all instances talk through the most recently created client.
#Region "Imports"
Imports System.IO
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports StaticObjects.Classes.UnifiedUserSettingsPath

#End Region


Public Class SouthData
	Inherits Provider

#Region "Variables"
	''' <summary>
	''' Shared key sent with every service request made here: PostOrder, GetOrderStatus and
	''' GetBulkOrderStatus.
	''' </summary>
	Private Shared SoftwareKey As String = "<SOUTHDATA-SOFTWARE-KEY>"
	''' <summary>
	''' Shared by all instances and replaced by ReplaceService whenever any SouthData is
	''' constructed.
	''' </summary>
	Private Shared SouthDataService As WCF_Client.SmartConnectRepublic.SmartConnectClient
#End Region

#Region "Accessors"
	Public Overrides Property PrinterID() As Integer
		Get
			' Zero means not yet known, so the ID is looked up by provider name and kept in the
			' base property; if no row matches it stays 0 and the query runs again on the next
			' read.
			If MyBase.PrinterID = 0 Then
				Dim sSQL As String = ""
				sSQL = "SELECT PrinterID FROM ThirdPartyPrinters WHERE Name = 'SouthData'"
                   DT.SelectScalarInteger(sSQL, MyBase.PrinterID, "")
               End If
               Return MyBase.PrinterID
           End Get
           Set(ByVal value As Integer)
               MyBase.PrinterID = value
           End Set
       End Property

	Public Overrides Property AccountInfo() As Object
		Get
			' Created on first read so callers of this property never get Nothing, though its
			' fields stay empty until LoadAccountInformation runs.
			If MyBase.AccountInfo Is Nothing Then
				MyBase.AccountInfo = New AccountInformation
			End If
			Return MyBase.AccountInfo
		End Get
		Set(ByVal value As Object)
			MyBase.AccountInfo = value
		End Set
	End Property

	Public Overrides ReadOnly Property PrinterProvider As AlmeVo.Enums.PrintingProviders
		Get
			Return Enums.PrintingProviders.SouthData

		End Get
	End Property


#End Region


#Region "Classes"
	Public Class AccountInformation
		Private mUserID As String
		Private mPassword As String

		''' <summary>
		''' LoadAccountInformation picks exactly one of these from boolean flag rows; OtherAddress
		''' goes with the four ReturnAddressLine values.
		''' </summary>
		Enum ReturnAddressOptions
			ManagementCompanyAddress = 0
			ClientNameCareOfManagementCompanyNameAndAddress = 1
			ClientOfficialAddress = 2
			ClientBillingAddress = 3
			OtherAddress = 4
		End Enum

		Public Property UserID() As String
			Get
				Return mUserID
			End Get
			Set(ByVal value As String)
				mUserID = value
			End Set
		End Property
		Public Property Password() As String
			Get
				Return mPassword
			End Get
			Set(ByVal value As String)
				mPassword = value
			End Set
		End Property
		''' <summary>
		''' Kept when none of the flag rows read as true.
		''' </summary>
		Public Property ReturnAddressOption() As ReturnAddressOptions = ReturnAddressOptions.ManagementCompanyAddress
		Public Property ReturnAddressLine1() As String
		Public Property ReturnAddressLine2() As String
		Public Property ReturnAddressLine3() As String
		Public Property ReturnAddressLine4() As String

		Public Sub New()

		End Sub
		Public Sub New(ByVal uid As String, ByVal pwd As String)
			mUserID = uid
			mPassword = pwd
           End Sub
       End Class

       ''' <summary>
       ''' Serializable so ReconstructOrder can restore it; the Stream is not serialized, so the zip
       ''' content travels as Base64 text in mData instead.
       ''' </summary>
       <Serializable()> _
       Public Class OrderMailing
           Private mPrintInColor As Boolean
           Private mPrintDuplex As Boolean
           Private mReturnAddress1 As String
           Private mReturnAddress2 As String
           Private mReturnAddress3 As String
           Private mReturnAddress4 As String
           <NonSerialized()> Private mFiles As Stream
           Private mData As String
           ''' <summary>
           ''' Each entry becomes one line of the index file and adds its PDF to the zip.
           ''' </summary>
           Private mDataRecords As New List(Of Data)
           'Out Params
           Private mOrderNumber As String
           Private mReturnCode As Integer
           Private mReturnMessage As String

#Region "Properties"
           Public Property PrintInColor() As Boolean
               Get
                   Return mPrintInColor
               End Get
               Set(ByVal value As Boolean)
                   mPrintInColor = value
               End Set
           End Property
           Public Property PrintDuplex() As Boolean
               Get
                   Return mPrintDuplex
               End Get
               Set(ByVal value As Boolean)
                   mPrintDuplex = value
               End Set
           End Property
           Public Property ReturnAddress1() As String
               Get
                   Return mReturnAddress1
               End Get
               Set(ByVal value As String)
                   mReturnAddress1 = value
               End Set
           End Property
           Public Property ReturnAddress2() As String
               Get
                   Return mReturnAddress2
               End Get
               Set(ByVal value As String)
                   mReturnAddress2 = value
               End Set
           End Property
           Public Property ReturnAddress3() As String
               Get
                   Return mReturnAddress3
               End Get
               Set(ByVal value As String)
                   mReturnAddress3 = value
               End Set
           End Property
           Public Property ReturnAddress4() As String
               Get
                   Return mReturnAddress4
               End Get
               Set(ByVal value As String)
                   mReturnAddress4 = value
               End Set
           End Property
           Public Property Files() As Stream
               Get
                   Return mFiles
               End Get
               Set(ByVal value As Stream)
                   mFiles = value
               End Set
           End Property
           Public Property Data() As String
               Get
                   Return mData
               End Get
               Set(ByVal value As String)
                   mData = value
               End Set
           End Property
           Public Property DataRecords() As List(Of Data)
               Get
                   Return mDataRecords
               End Get
               Set(ByVal value As List(Of Data))
                   mDataRecords = value
               End Set
           End Property
           Public Property OrderNumber() As String
               Get
                   Return mOrderNumber
               End Get
               Set(value As String)
                   mOrderNumber = value
               End Set
           End Property
           Public Property ReturnCode() As Integer
               Get
                   Return mReturnCode
               End Get
               Set(value As Integer)
                   mReturnCode = value
               End Set
           End Property
           Public Property ReturnMessage() As String
               Get
                   Return mReturnMessage
               End Get
               Set(value As String)
                   mReturnMessage = value
               End Set
           End Property
#End Region

#Region "Methods"
           ''' <summary>
           ''' Each record becomes one tab-separated line: RecordID, five mailing address lines,
           ''' start page, page count, PDF file name, then four return address lines. For RecordID
           ''' "R1", start page 3, 2 pages and file "a.pdf" the line reads R1, five address fields,
           ''' 3, 2, a.pdf and four return fields. Lines are joined with CRLF and there is no
           ''' trailing newline. An empty mDataRecords still writes an empty index file and zips it
           ''' alone.
           ''' </summary>
           Private Function GenerateFileStream() As Boolean
               ' Despite its name this path holds the tab-separated index text; GUID names keep
               ' concurrent orders from sharing temp files.
               Dim tempPDFFileName As String = gUnifiedUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".txt"
               Dim tempZipFileName As String = gUnifiedUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".zip"
               Try
                   Dim sRecordData As String = ""
                   Dim arFiles As New List(Of String)
                   ' The index file goes into the zip first, followed by each record's PDF in
                   ' record order.
                   arFiles.Add(tempPDFFileName)
                   For Each Data As Data In mDataRecords
                       ' The separator goes before every record after the first, so no blank line
                       ' ends the file.
                       If sRecordData <> "" Then sRecordData &= ControlChars.CrLf
                       sRecordData &= Data.RecordID & ControlChars.Tab
                       sRecordData &= Data.MailingAddress1 & ControlChars.Tab
                       sRecordData &= Data.MailingAddress2 & ControlChars.Tab
                       sRecordData &= Data.MailingAddress3 & ControlChars.Tab
                       sRecordData &= Data.MailingAddress4 & ControlChars.Tab
                       sRecordData &= Data.MailingAddress5 & ControlChars.Tab
                       sRecordData &= Data.PDFStartingPageNum & ControlChars.Tab
                       sRecordData &= Data.PDFNumPages & ControlChars.Tab
                       sRecordData &= Data.PDFFilename & ControlChars.Tab
                       sRecordData &= Data.ReturnAddress1 & ControlChars.Tab
                       sRecordData &= Data.ReturnAddress2 & ControlChars.Tab
                       sRecordData &= Data.ReturnAddress3 & ControlChars.Tab
                       sRecordData &= Data.ReturnAddress4
                       arFiles.Add(Data.PDFFilename)
                   Next

                   'write data
                   File.WriteAllText(tempPDFFileName, sRecordData)
                   ' On success the zip bytes are kept twice: Base64 in Data for serialization and
                   ' in a MemoryStream in Files for the upload, rewound to 0 so the service reads
                   ' it from the start.
                   If ZipTheseFiles(tempZipFileName, arFiles, mReturnMessage) Then
                       Dim zipByteArray() As Byte = GetFile(tempZipFileName)
                       Data = Convert.ToBase64String(zipByteArray)
                       Files = New IO.MemoryStream
                       Files.Write(zipByteArray, 0, zipByteArray.Length)
                       Files.Position = 0
                       Return True
                   End If
                   Return False
               Catch ex As Exception
                   ' Failures are not thrown; the message is left in ReturnMessage and the caller
                   ' gets False.
                   mReturnMessage = ex.Message
                   Return False
               Finally
                   ' Runs on success, failure and exception alike, so no temp index or zip file is
                   ' left in the temp folder.
                   If File.Exists(tempPDFFileName) Then File.Delete(tempPDFFileName)
                   If File.Exists(tempZipFileName) Then File.Delete(tempZipFileName)
               End Try
           End Function

           ''' <summary>
           ''' Build the zip first; the service is called only if that works. The password is hashed
           ''' through GetMD5HashData before sending, and the call hands over the m-fields of this
           ''' instance, after which mReturnCode and mOrderNumber are read as the service's results.
           ''' </summary>
           Public Function PostOrder(ByVal ai As AccountInformation, ByRef po As PrintOrder) As Boolean
               Try
                   If GenerateFileStream() Then
                       Dim cryptPass As String = GetMD5HashData(ai.Password)
                       SouthDataService.OrderMailing(mOrderNumber, cryptPass, mPrintDuplex, mPrintInColor, mReturnAddress1, mReturnAddress2, mReturnAddress3, mReturnAddress4, mReturnCode, mReturnMessage, SoftwareKey, ai.UserID, mFiles)
                       ' Only code 200 counts as accepted and fills po; any other code returns
                       ' False and leaves ReturnCode and ReturnMessage for the caller, and
                       ' GetErrorFromCode can turn that code into text.
                       If mReturnCode = 200 Then
                           po.OrderDate = Now
                           po.OrderNumber = mOrderNumber
                           po.OrderID = 0
                           po.OrderAccepted = True
                           po.Order = po.Order
                           Return True
                       End If
                   End If
               Catch ex As Exception
                   ' An exception from the zip step or from the service ends here: its message
                   ' replaces ReturnMessage and the method returns False.
                   mReturnMessage = ex.Message
               End Try
               Return False
           End Function

           ''' <summary>
           ''' Listed codes map to fixed text; other codes from 300 to 399 share one message, and
           ''' anything else is echoed, so 302 gives "Method Specific Software Request Error" and
           ''' 405 gives "Unknown Error (405)".
           ''' </summary>
           Public Function GetErrorFromCode(ByVal code As Integer) As String
               Select Case code
                   Case 200 : Return "Success"
                   Case 400 : Return "Bad Request"
                   Case 401 : Return "Unauthorized SoftwareID"
                   Case 402 : Return "Account Disabled - Please Contact SouthData"
                   Case 403 : Return "Unauthorized User Credentials"
                   Case 404 : Return "No Data Found"
                   Case 406 : Return "Invalid value in data"
                   Case 410 : Return "Method no longer supported"
                   Case 500 : Return "Internal Error - SouthData Technical Support Alerted"
                   Case Else
                       If code >= 300 And code < 400 Then
                           Return "Method Specific Software Request Error"
                       Else
                           Return "Unknown Error (" & CStr(code) & ")"
                       End If
               End Select
           End Function
#End Region
       End Class

       ''' <summary>
       ''' One mail piece: five recipient address lines, the pages it uses inside its PDF, and its
       ''' own four return address lines.
       ''' </summary>
       <Serializable()>
       Public Class Data
           Private mRecordID As String
           Private mMailingAddress1 As String
           Private mMailingAddress2 As String
           Private mMailingAddress3 As String
           Private mMailingAddress4 As String
           Private mMailingAddress5 As String
           Private mPDFStartingPageNum As Integer
           Private mPDFNumPages As Integer
           Private mPDFFilename As String
           Private mReturnAddress1 As String
           Private mReturnAddress2 As String
           Private mReturnAddress3 As String
           Private mReturnAddress4 As String

#Region "Properties"
           Public Property RecordID() As String
               Get
                   Return mRecordID
               End Get
               Set(ByVal value As String)
                   mRecordID = value
               End Set
           End Property
           Public Property MailingAddress1() As String
               Get
                   Return mMailingAddress1
               End Get
               Set(ByVal value As String)
                   mMailingAddress1 = value
               End Set
           End Property
           Public Property MailingAddress2() As String
               Get
                   Return mMailingAddress2
               End Get
               Set(ByVal value As String)
                   mMailingAddress2 = value
               End Set
           End Property
           Public Property MailingAddress3() As String
               Get
                   Return mMailingAddress3
               End Get
               Set(ByVal value As String)
                   mMailingAddress3 = value
               End Set
           End Property
           Public Property MailingAddress4() As String
               Get
                   Return mMailingAddress4
               End Get
               Set(ByVal value As String)
                   mMailingAddress4 = value
               End Set
           End Property
           Public Property MailingAddress5() As String
               Get
                   Return mMailingAddress5
               End Get
               Set(ByVal value As String)
                   mMailingAddress5 = value
               End Set
           End Property
           Public Property PDFStartingPageNum() As Integer
               Get
                   Return mPDFStartingPageNum
               End Get
               Set(ByVal value As Integer)
                   mPDFStartingPageNum = value
               End Set
           End Property
           Public Property PDFNumPages() As Integer
               Get
                   Return mPDFNumPages
               End Get
               Set(ByVal value As Integer)
                   mPDFNumPages = value
               End Set
           End Property
           Public Property PDFFilename() As String
               Get
                   Return mPDFFilename
               End Get
               Set(ByVal value As String)
                   mPDFFilename = value
               End Set
           End Property
           Public Property ReturnAddress1() As String
               Get
                   Return mReturnAddress1
               End Get
               Set(ByVal value As String)
                   mReturnAddress1 = value
               End Set
           End Property
           Public Property ReturnAddress2() As String
               Get
                   Return mReturnAddress2
               End Get
               Set(ByVal value As String)
                   mReturnAddress2 = value
               End Set
           End Property
           Public Property ReturnAddress3() As String
               Get
                   Return mReturnAddress3
               End Get
               Set(ByVal value As String)
                   mReturnAddress3 = value
               End Set
           End Property
           Public Property ReturnAddress4() As String
               Get
                   Return mReturnAddress4
               End Get
               Set(ByVal value As String)
                   mReturnAddress4 = value
               End Set
           End Property
#End Region
       End Class

       ''' <summary>
       ''' Only OrderMailing, Data, an array of Data and List(Of Data) may be created while
       ''' deserializing; any other type name throws SerializationException and stops
       ''' ReconstructOrder.
       ''' </summary>
       Private Class OrderMailingBinder
           Inherits Runtime.Serialization.SerializationBinder

           Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
               For Each allowedType As Type In {GetType(OrderMailing), GetType(Data), GetType(Data())}
                   If typeName = allowedType.FullName Then Return allowedType
               Next
               ' A generic list's type name embeds its element's assembly-qualified name, so the
               ' check matches only the prefix up to the comma and accepts any assembly details
               ' after it.
               If typeName.StartsWith("System.Collections.Generic.List`1[[" & GetType(Data).FullName & ",") Then Return GetType(List(Of Data))
               Throw New Runtime.Serialization.SerializationException("Unexpected type in order data: " & typeName)
           End Function
       End Class


#End Region

#Region "New"
       Public Sub New()
		ReplaceService()
       End Sub
	''' <summary>
	''' The base constructor fills PrinterID from the row first, and LoadAccountInformation then
	''' uses it as the stored-procedure key.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		MyBase.New(dr)
		ReplaceService()
		Call LoadAccountInformation()
	End Sub
	''' <summary>
	''' Uses the given account details as they are and skips the database load.
	''' </summary>
	Public Sub New(ByVal acctInfo As AccountInformation)
		ReplaceService()
		MyBase.AccountInfo = acctInfo
	End Sub

	''' <summary>
	''' The new client is stored before the old one is shut down. Close throws on a faulted WCF
	''' channel, so Abort is the fallback that still releases it.
	''' </summary>
	Private Shared Sub ReplaceService()
		Dim oldService As WCF_Client.SmartConnectRepublic.SmartConnectClient = SouthDataService
		SouthDataService = New WCF_Client.SmartConnectRepublic.SmartConnectClient
		If oldService Is Nothing Then Return
		Try
			oldService.Close()
		Catch
			oldService.Abort()
		End Try
	End Sub
#End Region

	''' <summary>
	''' Starts from a fresh AccountInformation, so values from an earlier load never survive. Each
	''' row is a name/value pair and unknown names are ignored. Every address flag that reads as
	''' true overwrites ReturnAddressOption, so when several are true the last such row wins. If
	''' SelectFill fails, the object stays empty.
	''' </summary>
	Public Overrides Sub LoadAccountInformation()
		MyBase.LoadAccountInformation()
		Dim eMsg As String = ""
		Dim ds As New DataSet
		Dim sSQL As String = ""
		MyBase.AccountInfo = New AccountInformation
		' This local shadows the property but refers to the same object, so every assignment below
		' lands on MyBase.AccountInfo.
		Dim AccountInfo As AccountInformation = MyBase.AccountInfo
		sSQL = "EXEC TPP_LoadProviderAccountInfo " & xNullFunctions.iNull(PrinterID, 1, True)
		If DT.SelectFill(sSQL, "AI", ds, eMsg) Then
			For Each row As DataRow In ds.Tables("AI").Rows
				Dim name As String = xNullFunctions.sNull(row("Name"), , True)
				Select Case name
					Case "SDUserID" : AccountInfo.UserID = xNullFunctions.sNull(row("Value"), , True)
					Case "SDPassword" : AccountInfo.Password = xNullFunctions.sNull(row("Value"), , True)
					Case "SDManagementCoAddress" : If xNullFunctions.bNull(row("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
					Case "SDClientNameMgmtCoAddress" : If xNullFunctions.bNull(row("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
					Case "SDClientOfficialAddress" : If xNullFunctions.bNull(row("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientOfficialAddress
					Case "SDClientBillingAddress" : If xNullFunctions.bNull(row("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientBillingAddress
					Case "SDOtherAddress" : If xNullFunctions.bNull(row("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.OtherAddress
					Case "SDOtherAddressLine1" : AccountInfo.ReturnAddressLine1 = xNullFunctions.sNull(row("Value"), , True)
					Case "SDOtherAddressLine2" : AccountInfo.ReturnAddressLine2 = xNullFunctions.sNull(row("Value"), , True)
					Case "SDOtherAddressLine3" : AccountInfo.ReturnAddressLine3 = xNullFunctions.sNull(row("Value"), , True)
					Case "SDOtherAddressLine4" : AccountInfo.ReturnAddressLine4 = xNullFunctions.sNull(row("Value"), , True)
				End Select
			Next
		End If
	End Sub

#Region "Methods"
	''' <summary>
	''' Reverses the serialization of an OrderMailing: the binder allows only the order types, and
	''' Files is rebuilt from the Base64 Data because the stream was never serialized. Other types
	''' in the bytes, or a Data value that is missing or not valid Base64, make this throw.
	''' </summary>
	Public Function ReconstructOrder(ByVal bin() As Byte) As OrderMailing
		'Wrap|Cast the byte array into a memory stream
		Dim ms As New MemoryStream

		'Create a binary formatter, will be used to deserialize the file
		Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
		formatter.Binder = New OrderMailingBinder
		'write|set byte[] to the memory stream
		ms.Write(bin, 0, bin.Length)
		ms.Position = 0 'reset the position of the stream so it can be read properly
		Dim o As OrderMailing = DirectCast(formatter.Deserialize(ms), OrderMailing)

		'Recreate the file array
		o.Files = New MemoryStream
		' Rewinding to 0 lets the restored stream be posted again without seeking.
		Dim byteArray() As Byte = Convert.FromBase64String(o.Data)
		o.Files.Write(byteArray, 0, byteArray.Length)
		o.Files.Position = 0
		'close the stream
		ms.Close()

		Return o
	End Function

       ''' <summary>
       ''' Every other job type is allowed.
       ''' </summary>
       Public Overrides Function IsThisProviderAllowedByJobType(printJobType As Assignment.PrintJobTypes) As Boolean
           'SouthData does not do Delinquency forms
		Return printJobType <> Assignment.PrintJobTypes.Delinquency
       End Function

	''' <summary>
	''' The printorder argument and this instance's account details are not used; a new SouthData
	''' loads credentials from the database, and constructing it also replaces the shared client
	''' used below. Returns True with Status filled only when the service answers with code 200.
	''' </summary>
	Public Overrides Function GetOrderStatus(ByVal printorder As Object, ByVal OrderNumber As String, ByRef Status As String, ByRef eMsg As String) As Boolean
		Dim OrderStatusResponse As New WCF_Client.SmartConnectRepublic.OrderStatusResponse
		Dim SouthDataProvider As New SouthData
		SouthDataProvider.LoadAccountInformation()

		'Set the return parameters to empty strings
		Status = ""
		eMsg = ""

		'Load the account information
		Dim SouthDataAccountInfo As AccountInformation = SouthDataProvider.AccountInfo
		Dim Pwd As String = GetMD5HashData(SouthDataAccountInfo.Password)
		'Build the request 
		OrderStatusResponse.SoftwareKey = SoftwareKey
		OrderStatusResponse.UserID = SouthDataAccountInfo.UserID
		OrderStatusResponse.Password = Pwd
		OrderStatusResponse.OrderNumber = OrderNumber
		'Set the return values to empty 
		OrderStatusResponse.Status = ""
		OrderStatusResponse.ReturnCode = 0
		OrderStatusResponse.ReturnMessage = ""
		'Make the call
		SouthDataService.GetOrderStatus(OrderStatusResponse)
		Dim response As WCF_Client.SmartConnectRepublic.OrderStatusResponse = SouthDataService.GetOrderStatus(OrderStatusResponse)
		'Interpret the response
		If response IsNot Nothing Then
			If response.ReturnCode = 200 Then
				Status = response.Status
				Return True
			Else
				eMsg = response.ReturnMessage
			End If
		End If
		'Return false on failure
		Return False
	End Function

	''' <summary>
	''' Same credential and request pattern as GetOrderStatus, but for many order numbers at once.
	''' On code 200 the returned orders are appended to the caller's list, which must already exist
	''' and keeps its earlier entries.
	''' </summary>
	Public Function GetBulkOrderStatus(ByVal arOrderNumbers() As String, ByRef listOrderStatus As List(Of WCF_Client.SmartConnectRepublic.Order), ByRef eMsg As String) As Boolean
		Dim orderStatuses As New WCF_Client.SmartConnectRepublic.OrderBulkStatusResponse
		Dim SouthDataProvider As New SouthData
		SouthDataProvider.LoadAccountInformation()

		'Load the account information
		Dim sdAcctInfo As AccountInformation = SouthDataProvider.AccountInfo
		Dim Pwd As String = GetMD5HashData(sdAcctInfo.Password)
		'Build the request 
		orderStatuses.SoftwareKey = SoftwareKey
		orderStatuses.UserID = sdAcctInfo.UserID
		orderStatuses.Password = Pwd
		orderStatuses.OrderNumbers = arOrderNumbers
		'Set the return values to empty 
		orderStatuses.Orders = Nothing
		orderStatuses.ReturnCode = 0
		orderStatuses.ReturnMessage = ""
		'Make the call
		Dim OrderBulkStatusResponse As WCF_Client.SmartConnectRepublic.OrderBulkStatusResponse = SouthDataService.GetBulkOrderStatus(orderStatuses)
		'Interpret the response
		If OrderBulkStatusResponse IsNot Nothing Then
			If OrderBulkStatusResponse.ReturnCode = 200 Then
				For Each o As WCF_Client.SmartConnectRepublic.Order In OrderBulkStatusResponse.Orders
					listOrderStatus.Add(o)
				Next
				Return True
			Else
				' A non-200 code passes the service's message back through eMsg; listOrderStatus
				' is left untouched.
				eMsg = OrderBulkStatusResponse.ReturnMessage
			End If
		End If
		'Return false on failure
		Return False
	End Function

#End Region

End Class
