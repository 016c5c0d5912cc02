' Builds printable documents from a list of print job items by sending each item to a generator
' for its type, collecting the results in mDocuments. Progress goes out through status events, and
' a cancel flag is checked after each item. GenerateDocuments resets the error messages and the
' cancel flag and cleans the temp folder. It also empties the document list unless batch printing,
' so batch calls add to earlier results. The class also reports whether any collected document is
' to be delivered by email.
Imports System.Drawing.Printing
Imports CaliberPrinting.ThirdPartyPrinting
Imports Common_Objects
Imports Common_Objects.objects
Imports ControlsLib
Imports DevExpress.XtraPrinting
Imports Enums = AlmeVo.Enums
Imports SharedObjects
Partial Public Class PrintEngine
	'Globals
	Private templates As List(Of Common_Objects.Template) = New List(Of Common_Objects.Template)()
	Private masterRecipients As List(Of Common_Objects.PrintRecipient) = New List(Of Common_Objects.PrintRecipient)()
	Private mDocuments As List(Of PrintDocument) = New List(Of PrintDocument)()
	Private RecipientFieldCodes As String() = {"[Recipient]", "[RecipientCellPhone]", "[RecipientHomePhone]", "[RecipientIsRenter]", "[RecipientOtherPhone]", "[RecipientWorkPhone]", "[MailingAddress1]", "[MailingAddress2]", "[MailingCity]", "[MailingCountry]", "[MailingState]", "[MailingUnitNumber]", "[MailingZip]", "[InCareOf]", "[Username]", "[Password]"}
	''' <summary>
	''' Reset to False at the start of each GenerateDocuments run and checked after each item. Once
	''' it is set, the loop stops after the current item and returns False with a cancellation
	''' message.
	''' </summary>
	Private bCancelled As Boolean = False

	'Events


	Private mCoupClient As Integer = 0

	Private mSourceFilePathPersist As String = ""
	Private mExtPersist As String = ""
	Private mFilterPersist As String = ""

	Private mViolationFolderSettings As String = Globals.gUserSettingsPath + "vBatchFolder.bin"
	Private mMaintenanceFolderSettings As String = Globals.gUserSettingsPath + "mBatchFolder.bin"
	Private mMiscFolderSettings As String = Globals.gUserSettingsPath + "mMiscFolder.bin"

	Private mSelectedFolder As String = ""

	Private mDicTemplates As New Dictionary(Of Integer, Common_Objects.Template)()


	Public Sub New()
		EO.Pdf.Runtime.AddLicense("YOUR-EO-PDF-LICENSE-KEY")
	End Sub

	Public ReadOnly Property MergedFilePath As String
		Get
			Return mMergedFilePath
		End Get
	End Property

	''' <summary>
	''' Returns True at the first document whose delivery method is Email or EmailAndMail, and False
	''' when Documents is Nothing or empty.
	''' </summary>
	Public ReadOnly Property AnyDocumentsToEmail As Boolean
		Get
			If Documents IsNot Nothing Then
				For Each o As PrintDocument In Documents
					If o.DeliveryMethod = Enums.DeliveryMethods.Email Or o.DeliveryMethod = Enums.DeliveryMethods.EmailAndMail Then
						Return True
					End If
				Next
			End If
			Return False
		End Get
	End Property

	''' <summary>
	''' Passes a merge progress percentage and status text on to subscribers of
	''' MergeDocuments_StatusChanged.
	''' </summary>
	Public Sub UpdateDocumentMerge(percent As Integer, status As String)
		RaiseEvent MergeDocuments_StatusChanged(percent, status)
	End Sub

	Public Function GenerateDocuments(printJobItems As List(Of Common_Objects.PrintLetterJobItem), ByRef eMsg As String, ByRef eAlertMsg As String, Optional bBatchPrint As Boolean = False, Optional adjLeftRight As Decimal = 0D, Optional adjUpDown As Decimal = 0D) As Boolean
		Dim count As Integer = 0
		' In batch mode, documents from earlier calls are kept so that several calls build one
		' list; otherwise each call starts empty.
		If Not bBatchPrint Then
			mDocuments.Clear()
		End If
		eMsg = ""
		eAlertMsg = String.Empty
		bCancelled = False
		Globals.CleanUpTempFolder(New ArrayList())
		Try
			For Each item As Common_Objects.PrintLetterJobItem In printJobItems
				count += 1
				Select Case item.JobItemType
					Case Enums.ObjectTypes.Violation
						' Violation and Maintenance items already marked Failed are skipped
						' without stopping the run, while the other types are always generated.
						' Any generator that returns False ends the whole run at once, leaving
						' eMsg as that generator set it.
						If Not item.Failed AndAlso Not GenerateViolationDocuments(item, eMsg, eAlertMsg) Then
							Return False
						End If
					Case Enums.ObjectTypes.Maintenance
						If Not item.Failed AndAlso Not GenerateMaintenanceDocuments(item, eMsg) Then
							Return False
						End If
					Case Enums.ObjectTypes.Architectural
						If Not GenerateArchitecturalLetters(item, eMsg) Then
							Return False
						End If
					Case Enums.ObjectTypes.Delinquency
						If Not GenerateDelinquencyLetters(item, eMsg, adjLeftRight, adjUpDown) Then
							Return False
						End If
					Case Enums.ObjectTypes.CoverSheet
						If Not GenerateCoverSheet(item, eMsg) Then
							Return False
						End If
					Case Enums.ObjectTypes.MaintenanceCompanyInvoice
						If Not GenerateMaintenanceCompanyDocuments(item, CType(item.Tag, Common_Objects.MaintenanceCompanyInvoice), eMsg) Then
							Return False
						End If
				End Select
				' Progress is raised only outside batch mode, as count*100/total: item 3 of 8
				' gives 37.5. The status text names violation documents whatever the item type.
				If Not bBatchPrint Then
					RaiseEvent GenerateDocuments_StatusChanged(CDec(count * 100 / printJobItems.Count), "Processing violation documents (" & CStr(count) & " of " & CStr(printJobItems.Count) & ")")
				End If
				If bCancelled Then
					eMsg = "Operation canceled by user."
					Return False
				End If
			Next
			Return True
		Catch ex As Exception
			' An empty eMsg means the exception is the first error, so it is logged with its stack
			' trace. Otherwise the exception message is added after a pipe to the existing message
			' and is not logged.
			If eMsg = "" Then
				eMsg = ex.Message
				Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.PrintJob, -1, ErrorReporting.Enums.PrintingErrors.General, eMsg, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, Globals.DT)
			Else
				eMsg = eMsg & "|" & ex.Message
			End If
			Return False
		End Try
	End Function
End Class
