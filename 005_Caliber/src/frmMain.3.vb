' Handles the main form's start-up and login sequence, plus a deferred path for email files
' dropped onto the form. On load it routes EventFactory events to handlers on this form and shows
' a status dialog while start-up checks run. It then restores the saved window placement from an
' XML file under the user settings path and publishes the form as fMain. When shown, it checks for
' updates and logs in with SSO tokens if they were found, otherwise through the login dialog; on
' success both paths store Suite Manager settings in globals and run AfterLoginProcess. A timer
' polls pending drop data until file names appear or 40 attempts pass, then clears all drop state
' and hands the names on.
Imports Alerts
Imports APVendorManagement
Imports APVBCheckPrinting.frmChkEntry
Imports Caliber.Base
Imports CaliberData
Imports CaliberPrinting
Imports CDAcha
Imports Common_Objects.frmPostedTransfers
Imports DataCore
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports Microsoft.Win32
Imports Reports
Imports SharedObjects
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml
Imports System.Drawing
Imports AlmeVo
Imports APClasses
Imports Validation
Imports System.Reflection
Imports Serilog
Imports Newtonsoft.Json

Partial Public Class frmMain
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Control Variables"

#End Region

#Region "Public Variables"

#End Region

	''' <summary>
	''' Each tick counts one attempt and tries to read file names from the stored drop data. A read
	''' that throws ends the drop as a failure at once. A tick that finds nothing before the 40th
	''' attempt just waits for the next tick.
	''' </summary>
	Private Sub PendingEmailDropTimer_Tick(sender As Object, e As EventArgs)
		_pendingEmailDropAttempts += 1
		Dim filenames As String() = Nothing
		Try
			filenames = TryGetDroppedFileNames(_pendingEmailDropData)
		Catch
			FinishDeferredEmailDrop(Nothing)
			Return
		End Try
		' Reaching 40 attempts with no names passes Nothing, which FinishDeferredEmailDrop reports
		' to the user as an unreadable email.
		If filenames IsNot Nothing OrElse _pendingEmailDropAttempts >= 40 Then
			FinishDeferredEmailDrop(filenames)
		End If
	End Sub

	''' <summary>
	''' Clears all deferred-drop state before acting on the result, so a later drop starts clean.
	''' The timer is stopped and disposed, any async operation is ended, and the stored data object
	''' is released. Nothing counts as failure and shows a message; otherwise the names go to
	''' ProcessDroppedEmailFiles.
	''' </summary>
	Private Sub FinishDeferredEmailDrop(filenames As String())
		If _pendingEmailDropTimer IsNot Nothing Then
			_pendingEmailDropTimer.Stop()
			_pendingEmailDropTimer.Dispose()
			_pendingEmailDropTimer = Nothing
		End If
		If _pendingEmailDropAsync IsNot Nothing Then
			Try
				' EndOperation gets a zero result and no bind context, and 1UI matches the copy
				' drop effect. Exceptions are ignored so the field is still cleared.
				_pendingEmailDropAsync.EndOperation(0, IntPtr.Zero, 1UI)
			Catch
			End Try
			_pendingEmailDropAsync = Nothing
		End If
		_pendingEmailDropData = Nothing

		If filenames Is Nothing Then
			MsgBox("The dropped email could not be read from Outlook.  Try saving the email to a folder first and dropping the saved file instead.", vbExclamation + vbOKOnly, "Email Drag-and-Drop Results")
		Else
			ProcessDroppedEmailFiles(filenames)
		End If
	End Sub

	''' <summary>
	''' Tries the standard file-drop format first, then the wide and the ANSI file-name formats, and
	''' keeps the first that yields data. A string array is returned as is and a single string is
	''' wrapped in a one-element array. Anything else, including no data, gives Nothing, which the
	''' timer treats as not ready yet.
	''' </summary>
	Private Function TryGetDroppedFileNames(data As IDataObject) As String()
		Dim obj As Object = data.GetData(DataFormats.FileDrop)
		If obj Is Nothing Then obj = data.GetData("FileNameW")
		If obj Is Nothing Then obj = data.GetData("FileName")

		If TypeOf obj Is String() Then Return CType(obj, String())
		If TypeOf obj Is String Then Return New String() {CType(obj, String)}
		Return Nothing
	End Function

	''' <summary>
	''' Uses reflection to follow two nested non-public fields named innerData down to the
	''' underlying data object. That object is returned only if it implements the async capability
	''' interface and reports a nonzero async mode. Any missing field, null value or exception
	''' yields Nothing.
	''' </summary>
	Private Function GetAsyncCapability(data As IDataObject) As IDataObjectAsyncCapability
		Try
			Dim bcof = data.GetType().GetField("innerData", BindingFlags.Instance Or BindingFlags.NonPublic)
			If bcof Is Nothing Then Return Nothing
			Dim bc = bcof.GetValue(data)
			If bc Is Nothing Then Return Nothing
			Dim dof = bc.GetType().GetField("innerData", BindingFlags.Instance Or BindingFlags.NonPublic)
			If dof Is Nothing Then Return Nothing
			Dim inner = TryCast(dof.GetValue(bc), IDataObjectAsyncCapability)
			If inner IsNot Nothing Then
				Dim mode As Integer
				inner.GetAsyncMode(mode)
				If mode <> 0 Then Return inner
			End If
		Catch
		End Try
		Return Nothing
	End Function

	Private Sub frmMain_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
		HideAdvancedSearchResultsWindow()
	End Sub

	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

		_logger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)

		' The document archive settings item is shown only for one of two specific machine names
		' together with a matching user name and domain. Machine and user names are trimmed and
		' lowercased; the domain is lowercased only.
		If (Environment.MachineName.Trim.ToLower = "devpc01" Or Environment.MachineName.Trim.ToLower = "devpc02") And Environment.UserName.Trim.ToLower = "dev.user" And Environment.UserDomainName.ToLower = "devdomain" Then
			DocumentArchiveSettingsToolStripMenuItem.Visibility = BarItemVisibility.Always
		Else
			DocumentArchiveSettingsToolStripMenuItem.Visibility = BarItemVisibility.Never
		End If
		ImportInvoicesToolStripMenuItem.Visibility = BarItemVisibility.Never
		SetupAlerts()
		ClearLocalTemplateFiles()

		' These subscriptions route requests raised through the shared EventFactory to handlers on
		' this form, such as opening child forms, updating progress and status text, and driving
		' the loading dialog.
		AddHandler EventFactory.Factory.CreateNewVendor, AddressOf fInvEntry_CreateNewVendor
		AddHandler EventFactory.Factory.AddedNewVendor, AddressOf NewVendorHasBeenAdded
		AddHandler EventFactory.Factory.FocusMe, AddressOf FocusInvoiceEntry
		AddHandler EventFactory.Factory.EnableAlertForm, AddressOf enableAlertForm
		AddHandler EventFactory.Factory.DisableAlertForm, AddressOf disableAlertForm
		AddHandler EventFactory.Factory.ReplyToMessage, AddressOf MessageReply
		AddHandler EventFactory.Factory.InsertPathErrorLog, AddressOf InsertPathErrorLog
		AddHandler EventFactory.Factory.HideAutoHidePanels, AddressOf HideAutoHidePanels
		AddHandler EventFactory.Factory.DisplayDevExpressAlert, AddressOf DisplayAlert
		AddHandler EventFactory.Factory.UpdateAlertSettings, AddressOf UpdateAlertSettings
		AddHandler EventFactory.Factory.SetPBMaximum, AddressOf SetPBMaximumHandler
		AddHandler EventFactory.Factory.StepPBValue, AddressOf StepPBValueHandler
		AddHandler EventFactory.Factory.SetMainStatusText, AddressOf SetMainStatusTextHandler
		AddHandler EventFactory.Factory.SetPBValue, AddressOf SetPBValueHandler
		AddHandler EventFactory.Factory.NoteEditing, AddressOf EditNote
		AddHandler EventFactory.Factory.OpenGLViewer, AddressOf GetAccountIDFromGlViewer
		AddHandler EventFactory.Factory.OpenPostedTransfersForm, AddressOf GetSelectedPaymentsFromPostedTransfersForm
		AddHandler EventFactory.Factory.OpenCDPaymentViewer, AddressOf NeedReloadForProcessedTransfers
		AddHandler EventFactory.Factory.OpenPriorReconReports, AddressOf OpenPriorReconReports
		AddHandler EventFactory.Factory.OpenReconcileTransactions, AddressOf ReconcileCDTransactions
		AddHandler EventFactory.Factory.OpenCDPayments, AddressOf OpenCDPaymentForm
		AddHandler EventFactory.Factory.OpenCheckReprintsForm, AddressOf OpenCheckReprintsForm
		AddHandler EventFactory.Factory.OpenCDTransferPreviewForm, AddressOf OpenCDTransferPreviewForm
		AddHandler EventFactory.Factory.OpenCDReports, AddressOf OpenCDReportsForm
		AddHandler EventFactory.Factory.OpenCDVendorClientAccountNumbers, AddressOf OpenCDVendorClientAccountNumbersForm
		AddHandler EventFactory.Factory.OpenCentralDisbursementSettings, AddressOf OpenCentralDisbursementSettingsForm
		AddHandler EventFactory.Factory.OpenMultiJEForm, AddressOf OpenMultiJEsForm
		AddHandler EventFactory.Factory.OpenFrmReason, AddressOf OpenVoidInvoiceReasonForm
		AddHandler EventFactory.Factory.OpenNewInvoiceForm, AddressOf OpenNewInvoiceForm
		AddHandler EventFactory.Factory.OpenRecurringInvoice, AddressOf OpenRecurringInvoice
		AddHandler EventFactory.Factory.OpenNewAPInvoiceEntryForm, AddressOf OpenInvoiceEntryForm
		AddHandler EventFactory.Factory.OpenNewAPInvoiceEntryFormAsDialog, AddressOf OpenInvoiceEntryFormAsDialog
		AddHandler EventFactory.Factory.OpenLoadingForm, AddressOf OpenLoadingForm
		AddHandler EventFactory.Factory.SetLoadingFormText, AddressOf SetLoadingFormText
		AddHandler EventFactory.Factory.CloseLoadingForm, AddressOf CloseLoadingForm
		AddHandler EventFactory.Factory.DisplayInterestErrorReport, AddressOf DisplayInterestErrorReport

		'Use a background worker to get groups of tasks going to speed up start-up processes on a faster thread
		bwCheckStartUpRequirements = New BackgroundWorker()
		' The worker is started and then the status dialog is shown modally. This Load handler
		' therefore blocks until something closes fStatus, and the rest of the setup runs after
		' that.
		bwCheckStartUpRequirements.RunWorkerAsync()

		'Let the user know we are checking for startup requirements
		fStatus = New Common_Objects.frmStatus("Checking Startup Requirements.", True, False, False)
		fStatus.ShowDialog()

		' From here on, server certificate checks for ServicePointManager connections in this
		' process go through ValidateCertificate.
		ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate

		UpdateMainFormText()

		CheckInstalledOfficeProducts()

		LoadLockImages()

		Dim fLoc As Point = Me.Location
		Dim fSiz As Size = Me.Size

		' Layout stays suspended while size and location are restored, and is resumed near the end
		' of Load.
		Me.SuspendLayout()

		Try
			' With no saved layout file, a default embedded as a manifest resource named from
			' gAppName is copied byte by byte into the user settings folder. Any failure is
			' ignored and the current bounds stay in place.
			If Not File.Exists(gUserSettingsPath + "MainScrConfig.xml") Then
				Try
					Dim fileStream As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName + ".MainScrConfig.xml")
					If fileStream IsNot Nothing Then
						Dim mWorkStream As New FileStream(gUserSettingsPath + "MainScrConfig.xml", FileMode.Create)
						Dim wVal As Integer
						For wVal = 0 To (fileStream.Length - 1)
							mWorkStream.WriteByte(CType(fileStream.ReadByte(), Byte))
						Next
						mWorkStream.Flush()
						mWorkStream.Close()
						mWorkStream.Dispose()
						mWorkStream = Nothing
						fileStream.Flush()
						fileStream.Close()
						fileStream.Dispose()
						fileStream = Nothing
					End If
				Catch ex As Exception
				End Try
			End If

			' Each value starts from the current form bounds and state, so an element missing from
			' the file keeps the current value. Element names are matched trimmed and lowercased,
			' and unknown names are ignored.
			If File.Exists(gUserSettingsPath + "MainScrConfig.xml") Then
				Dim _xDoc As New XmlDocument
				_xDoc.Load(gUserSettingsPath + "MainScrConfig.xml")

				Dim _xNode As XmlNode = _xDoc.DocumentElement

				Dim lHeight As Integer = Me.Height
				Dim lWidth As Integer = Me.Width
				Dim lLeft As Integer = Me.Left
				Dim lTop As Integer = Me.Top
				Dim bMaximized As Boolean = (Me.WindowState = FormWindowState.Maximized)
				Dim wScreen As String = ""

				Dim wNode As XmlNode
				For Each wNode In _xNode.ChildNodes
					Select Case wNode.Name.Trim.ToLower

						Case "height"
							lHeight = iNull(wNode.InnerXml, 0, True)

						Case "width"
							lWidth = iNull(wNode.InnerXml, 0, True)

						Case "top"
							lTop = iNull(wNode.InnerXml, 0, True)

						Case "left"
							lLeft = iNull(wNode.InnerXml, 0, True)

						Case "maximized"
							bMaximized = bNull(wNode.InnerXml, 0, True)

						Case "screen"
							wScreen = sNull(wNode.InnerXml, 0, True)

						Case Else

					End Select
				Next

				' A maximized form is first moved to the top-left of the working area of the
				' screen whose device name matches the saved one, so it maximizes on that monitor.
				' If no screen matches, it maximizes where it is.
				If bMaximized Then
					Dim wVal As Integer
					For wVal = 0 To (Screen.AllScreens.Count - 1)
						If Screen.AllScreens(wVal).DeviceName = wScreen Then
							Me.Location = New System.Drawing.Point(Screen.AllScreens(wVal).WorkingArea.Left, Screen.AllScreens(wVal).WorkingArea.Top)
							Exit For
						End If
					Next
					Me.WindowState = FormWindowState.Maximized
				Else
					' A negative saved coordinate keeps the current position and applies the saved
					' size only if both dimensions are positive. For example, left -8, width 1200
					' and height 800 keeps the position and sets 1200x800. Otherwise both location
					' and size are applied as saved.
					If lLeft < 0 Or lTop < 0 Then
						If lWidth > 0 And lHeight > 0 Then
							Me.Size = New System.Drawing.Size(lWidth, lHeight)
						End If
					Else
						Me.Location = New System.Drawing.Point(lLeft, lTop)
						Me.Size = New System.Drawing.Size(lWidth, lHeight)
					End If
				End If
			End If

		Catch ex As Exception
			'Problems loading xml settings, let's not worry about it.
		End Try

		Try
			' Group unit list settings are loaded into a global, and any exception during creation
			' or loading is ignored.
			gGroupUnitListSettings = New Common_Objects.GroupUnitListSettings
			gGroupUnitListSettings.Load()
		Catch ex As Exception
			'Problems loading xml settings, let's not worry about it.
		End Try


		fMain = Me

		ApplyLastKnownUserToLogging()

		UpdateUrls.EnsureExists()

		Me.ResumeLayout()

		' Automation names are applied to this form here, and MdiChildActivate repeats this for
		' each child that becomes active.
		ControlsLib.AutomationNameApplier.Apply(Me)

	End Sub

	Private Sub frmMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
		If Me.ActiveMdiChild IsNot Nothing Then
			ControlsLib.AutomationNameApplier.Apply(Me.ActiveMdiChild)
		End If
	End Sub

	''' <summary>
	''' Each call replaces fStatus with a new modal status dialog and blocks the raising code until
	''' the dialog is closed. SetLoadingFormText and CloseLoadingForm act on whichever dialog
	''' fStatus holds and do nothing when it is Nothing.
	''' </summary>
	Private Sub OpenLoadingForm(text As String)
		'Let the user know we are checking for startup requirements
		fStatus = New Common_Objects.frmStatus(text, True, False, False)
		fStatus.ShowDialog()
	End Sub

	Private Sub SetLoadingFormText(text As String)
		If fStatus IsNot Nothing Then
			fStatus.SetMessage(text)
		End If
	End Sub

	Private Sub CloseLoadingForm()
		If fStatus IsNot Nothing Then
			fStatus.Close()
		End If
	End Sub

	Private Sub HideAutoHidePanels()
		Try
			' Exceptions are swallowed, so a failure here does not reach the code that raised the
			' event.
			mAdmin.HideAutoHidePanels()
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Any positive setting turns path help off globally, while zero or a negative value leaves the
	''' flag as it was rather than clearing it. Returns False, with the exception text in erMsg,
	''' only if setting the flag throws.
	''' </summary>
	Private Function CheckPathHelperSettings(ByVal settingValue As Integer, ByRef erMsg As String) As Boolean
		Try
			If settingValue > 0 Then
				StaticObjects.Classes.UnifiedUserSettingsPath.gDisablePathHelp = True
			End If
			Return True
		Catch ex As Exception
			erMsg = ex.ToString
			Return False
		End Try
	End Function

	Private Sub InsertPathErrorLog(ByVal errorText As String)
		Dim errors As String = ""
		' The text is stored as an event-log type entry through DT. If that insert fails, its
		' error text is shown to the user instead.
		If Not DT.InsertError(StaticObjects.Classes.Enums.ErrorLogTypes.EventLog, errorText, errors) Then
			MsgBox(errors, MsgBoxStyle.Exclamation, gBrandName)
		End If
	End Sub

	Private Sub NewVendorHasBeenAdded()

	End Sub

	Private Sub FocusMe_ThreadSafe()
		' When called from another thread, the method re-invokes itself on this form's thread,
		' then focuses the main form.
		If Me.InvokeRequired Then
			Dim fr As New DEL_FocusMeThreadSafe(AddressOf FocusMe_ThreadSafe)
			Me.Invoke(fr)
		Else
			Me.Focus()
		End If
	End Sub

	Private Sub FocusForm_ThreadSafe(frm As Form)
		' Marshals through this form's Invoke, passing the target form as the argument, when that
		' form requires invoking.
		If frm.InvokeRequired Then
			Dim fr As New DEL_FocusFormThreadSafe(AddressOf FocusForm_ThreadSafe)
			Me.Invoke(fr, frm)
		Else
			frm.Focus()
		End If
	End Sub

	Private Sub EditNote(ByVal iNoteID As Integer, ByVal bIsEditable As Boolean, ByVal iNoteType As Integer, ByVal bIsRental As Boolean, ByVal iDocID As Integer)
		' The integer note type is converted to NoteTypes with Enum.Parse, which also accepts a
		' number that names no member.
		Dim iNoteTypeEnum As AlmeVo.Enums.NoteTypes = [Enum].Parse(GetType(AlmeVo.Enums.NoteTypes), iNoteType)
		Dim fNote As New Notes.frmNote(iNoteID, bIsEditable, iNoteTypeEnum, bIsRental, iDocID)
		fNote.ShowDialog()
	End Sub

	Private Sub FocusInvoiceEntry(ByVal frm As Object)
		' Non-form arguments are ignored. For a form, the main window is focused first and then
		' the given form, so the given form ends up with focus.
		If TypeOf frm Is Form Then
			FocusMe_ThreadSafe()
			FocusForm_ThreadSafe(CType(frm, Form))
		End If
	End Sub

	''' <summary>
	''' Registers a per-user URI scheme under the current user's classes key. The scheme key is
	''' marked with an empty URL Protocol value, and its shell open command runs this assembly's
	''' executable. Existing keys are reused and the command is rewritten each time; errors go only
	''' to the console.
	''' </summary>
	Private Sub RegisterCaliberUri()

		Try
			' Define the registry key and path
			Dim CaliberUriKeyPath As String = "Software\\Classes\\melribexCaliber"
			Dim CaliberUriKey As RegistryKey = Registry.CurrentUser.OpenSubKey(CaliberUriKeyPath, True)

			If CaliberUriKey Is Nothing Then
				' Create the registry key for the URI scheme
				CaliberUriKey = Registry.CurrentUser.CreateSubKey(CaliberUriKeyPath)
				CaliberUriKey.SetValue("URL Protocol", String.Empty, RegistryValueKind.String) ' Mark it as a URI scheme
			End If

			' Define the shell open command path
			Dim shellOpenCommandPath As String = "shell\open\command"
			Dim shellOpenCommandKey As RegistryKey = CaliberUriKey.OpenSubKey(shellOpenCommandPath, True)

			If shellOpenCommandKey Is Nothing Then
				' Create the shell open command key
				shellOpenCommandKey = CaliberUriKey.CreateSubKey(shellOpenCommandPath)
			End If

			' Set the command value to launch Caliber with the URI
			Dim exePath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
			' The command value is the quoted executable path followed by a quoted %1, which the
			' shell replaces with the URI being opened.
			shellOpenCommandKey.SetValue(String.Empty, """" & exePath & """ ""%1""", RegistryValueKind.String)

			' Close the keys
			shellOpenCommandKey.Close()
			CaliberUriKey.Close()

			' Inform the user of successful registration
			Console.WriteLine("Caliber Registry keys created/updated successfully.")
		Catch ex As Exception
			Console.WriteLine("Error accessing registry: " & ex.Message)
		End Try

	End Sub

	Private Sub CheckStartupRequirements()

		' Reads the .NET Framework 4 full install flag from the local machine registry, and a
		' missing value counts as 0, meaning not installed. Either answer to the prompt ends the
		' process; Yes first opens the installer download.
		If Not Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\NET Framework Setup\NDP\v4\Full\", "Install", 0) = 1 Then
			If MsgBox("This version of Caliber requires Microsoft .NET Framework v4.0 to be installed on your computer.  At the moment, your computer does not have this version of the .NET Framework." + vbCrLf + vbCrLf + "Would you like to download and install this now?", vbQuestion + vbYesNo, ".NET Framework v4.0 Required") = MsgBoxResult.Yes Then
				MsgBox("When prompted to 'Run' or 'Save', please select 'Run'." + vbCrLf + vbCrLf + "You will need to restart Caliber once installation of Microsoft .NET Framework v4.0 is completed.", vbInformation + vbOKOnly, "Caliber Restart Required")
				Dim p As New Process
				Dim pi As New ProcessStartInfo("iexplore.exe", "http://download.microsoft.com/download/1/B/E/1BE39E79-7E39-46A3-96FF-047F95396215/dotNetFx40_Full_setup.exe")
				pi = New ProcessStartInfo("http://download.microsoft.com/download/1/B/E/1BE39E79-7E39-46A3-96FF-047F95396215/dotNetFx40_Full_setup.exe")
				pi.WindowStyle = ProcessWindowStyle.Normal
				p.StartInfo = pi
				p.Start()
				End
			Else
				MsgBox("Caliber will now exit.", vbExclamation + vbOKOnly, "Caliber")
				End
			End If
		End If

	End Sub

#Region "Login/Logout"

	Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		' The Word RTF registry adjustment runs only when Office is detected.
		If CheckMicrosoftOfficePresence(True) Then
			WordRTFRegistryFix()
		End If
		' The update check and login run only during start-up. A successful SSO login sets
		' mSSOLoginDone and skips the login dialog; a failed or absent SSO token falls through to
		' it.
		If bStartUp Then
			CheckForUpdates("startup")
			If gSSOTokenFound Then
				SSOLogin(gSSOAccessToken, gSSORefreshToken)
			End If
			If Not mSSOLoginDone Then LogUserIn(True)
		End If

	End Sub

	Public Sub SSOLogin(token As String, refreshToken As String)
		Dim configOverride = GetConfigOverride()

		' The refresh URL is the Suite Manager URL with the relative refresh URI appended. The
		' globals are set and AfterLoginProcess runs only on success; on failure nothing changes.
		If DT.SSOLoginDesktop(configOverride.SuiteManagerUrl, token, refreshToken, configOverride.SuiteManagerUrl + configOverride.RefreshTokenRelativeUri) Then
			gUseConfigOverride = True
			gConfigOverrideSuiteManagerUrl = configOverride.SuiteManagerUrl
			gSuiteManagerSSOUrlEnding = configOverride.SuiteManagerSSOUrlEnding
			gSuiteManagerToken = token
			gSuiteManagerRefreshToken = refreshToken
			gRefreshTokenRelativeUri = configOverride.RefreshTokenRelativeUri

			mSSOLoginDone = True
			AfterLoginProcess()
		End If
	End Sub

	Private Sub LogUserIn(ByVal RunUpdate As Boolean)
		UpdateMainFormText()
		' Nothing happens once SSO login has succeeded. Without connection settings, the user is
		' sent to the connection settings screen instead of the login dialog.
		If Not mSSOLoginDone Then
			gUsr = New Usr(0, 0, "", "")

			If Not DT.ReadyToLogin Then
				MsgBox("Before using this software, you must first set your connection settings. If you don't know what these settings are, you should ask your network administrator, log onto the support.vendor.example website and click the 'Fabrikam Software' link, or call Fabrikam Software Technical Support at (555) 555-0100.", MsgBoxStyle.Information, gBrandName)
				Call ConnectionSettingsToolStripMenuItem_Click(Me, System.EventArgs.Empty)
			Else
				Dim uid() As String = Nothing
				Dim firstName() As String = Nothing
				Dim lastName() As String = Nothing
				Dim CaliberEmployeeID() As Integer = Nothing
				Dim erMsg As String = ""

				PreLoginProcess()

				Dim configOverride = GetConfigOverride()
				' System information fields from the config override reach the logging enricher
				' before the dialog opens. Only when the override has none are fields read from
				' the LogSystemInfoFields setting after the dialog closes.
				LoggingService.SystemInformationEnricher.AddFields(configOverride.SystemInformationFields)
				frmL = New frmLogin(uid, firstName, lastName, CaliberEmployeeID, RunUpdate, configOverride.SuiteManagerUrl, configOverride.SuiteManagerSSOUrlEnding, configOverride.SuiteManagerUrl + configOverride.RefreshTokenRelativeUri, configOverride.ShowClearCache)
				Application.DoEvents()
				Dim loginResults As DialogResult = frmL.ShowDialog()
				Application.DoEvents()
				UpdateMainFormText()

				' The Suite Manager globals are copied from the dialog whatever its result, so a
				' cancelled dialog still replaces them with the values frmL holds.
				gUseConfigOverride = frmL.IsUsingSSO
				gConfigOverrideSuiteManagerUrl = configOverride.SuiteManagerUrl
				gSuiteManagerSSOUrlEnding = configOverride.SuiteManagerSSOUrlEnding
				gSuiteManagerToken = frmL.SuiteManagerToken
				gSuiteManagerRefreshToken = frmL.SuiteManagerRefreshToken
				gRefreshTokenRelativeUri = configOverride.RefreshTokenRelativeUri

				' Only an OK result runs AfterLoginProcess.
				If loginResults = DialogResult.OK Then
					AfterLoginProcess()
				End If

				If String.IsNullOrWhiteSpace(configOverride.SystemInformationFields) Then
					Dim systemInfoFields As String = String.Empty
					If DT.GetSettingValue("LogSystemInfoFields", systemInfoFields, erMsg) Then
						LoggingService.SystemInformationEnricher.AddFields(systemInfoFields)
					End If
				End If

				Me.Cursor = Cursors.Default
				Cursor.Show()
			End If
		End If
	End Sub

	''' <summary>
	''' Deletes files in the Statements folder under the user settings path whose last write, in
	''' UTC, is more than three days old. A file written four days ago is removed and one written
	''' two days ago stays. Any exception, such as a locked file, silently ends the loop.
	''' </summary>
	Private Sub PreLoginProcess()
		Try
			If Directory.Exists(gUserSettingsPath + "Statements") Then
				Dim di As New DirectoryInfo(gUserSettingsPath + "Statements")

				For Each fi In di.GetFiles()
					If fi.LastWriteTimeUtc < DateTime.UtcNow.AddDays(-3) Then
						fi.Delete()
					End If
				Next
			End If
		Catch ex As Exception

		End Try
	End Sub

#End Region

#Region "Startup Requirements BackgroundWorker"

#End Region

End Class
