' Builds Caliber's main-form features that hand off to other screens or services: a test run of
' the lockbox validation-file export, dashboard-chart drill-downs into admin viewers, Task Agent
' dialogs, and launchers for external web portals and a chat window. The validation test reads a
' scheduled task's saved parameters, resolves them into export switches, clears the lockbox folder
' and passes everything to LockboxValidationFile.BuildFile. The web launchers share the global
' session tokens gSuiteManagerToken and gSuiteManagerRefreshToken. GetRefreshToken rewrites or
' clears both tokens, so payload builders check them again after calling it. The chat window runs
' on its own STA thread.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Text.Json
Imports System.Threading
Imports BelteLin
Imports Caliber.ChartsSettings
Imports UtilityClasses
Imports CaliberData
Imports Common_Objects
Imports Common_Objects.Globals
Imports DataCore
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports SharedObjects
Imports SharedObjects.Encryption

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Test Tools"

    ''' <summary>
    ''' Runs the validation-file export for one scheduled task without the scheduler, after an
    ''' OK/Cancel confirmation. Files are written to "&lt;directoryPath&gt;\lockbox", which must
    ''' already exist because GetFiles is called on it before anything is written.
    ''' </summary>
    Private Sub TestValidationFileOutput(taskItemId As Integer, directoryPath As String)
        If XtraMessageBox.Show($"Preparing to create a validation file for Task ID ({taskItemId}). If you are a Caliber developer click OK to run the banking integration task, otherwise please contact Caliber Support immediately. You may click cancel to cancel the task and load Caliber normally.", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            Dim errmsg As String = ""
            'scheduled task items
            Dim items As New ArrayList
            Dim tempDS As New DataSet
            ' When the parameter load fails, items stays empty and every switch below keeps its
            ' default: output type BANK, no lockboxes and all flags False.
            If Not DT.SelectFill($"EXEC [LoadScheduleTaskItemParams] {taskItemId}", "SIP", tempDS, errmsg) Then
            Else
                For Each r As DataRow In tempDS.Tables("SIP").Rows
                    items.Add(New SchedulerItemParameter(r))
                Next
            End If

            Dim employeeId As Integer = 0
            Dim lockboxNumbers As New ArrayList
            Dim printChoice As LockboxOutputTypes = LockboxOutputTypes.BANK
            Dim auditNumberStart As Integer = 0
            Dim showValidationFileSTOP As Boolean = False
            Dim useCountsForSTOP As Boolean = False
            Dim BatchDateStop As Boolean = False
            Dim usePaymentTypeAmounts As Boolean = False
            Dim metaInfos As New ArrayList
            Dim AticaNumber As String = ""
            Dim VersaNet As String = ""
            Dim incPostage As Boolean = False
            Dim incCheckDigit As Boolean = False
            Dim activateWorkflow As Boolean = False
            ' Only some parameter types change the values passed to BuildFile; the other cases
            ' read a value into a local or do nothing. A type that appears more than once
            ' overwrites the earlier value, except LB and METAINFO, which add to their lists.
            For Each item As SchedulerItemParameter In items
                Select Case item.ParamType
                    Case SchedulerParamTypes.EMPLOYEE
                        employeeId = iNull(item.ParamValue)
                    ' Each LB row becomes one ComboObj holding the lockbox number from ParamValue
                    ' and the extra value from ParamValue2.
                    Case SchedulerParamTypes.LB 'LOCKBOX Number(s), and addtl expansions
                        lockboxNumbers.Add(New ComboObj(iNull(item.ParamValue), "", iNull(item.ParamValue2)))
                    Case SchedulerParamTypes.METAINFO
                        metaInfos.Add(sNull(item.ParamValue))
                    Case SchedulerParamTypes.USECHECKDATE
                        usePaymentTypeAmounts = bNull(item.ParamValue)
                    Case SchedulerParamTypes.USECOUNTS
                        useCountsForSTOP = bNull(item.ParamValue)
                    Case SchedulerParamTypes.BATCHDATESTOP
                        BatchDateStop = bNull(item.ParamValue)
                    Case SchedulerParamTypes.PAYMENT_TYPE_AMOUNTS

                    Case SchedulerParamTypes.RECON_NUMBER 'Could be VersaNet or Atica
                        Dim versaNetRecon = sNull(item.ParamValue)
                        Dim aticaRecon = sNull(item.ParamValue)
                    Case SchedulerParamTypes.ATICA_FILENAME
                        AticaNumber = sNull(item.ParamValue)
                    Case SchedulerParamTypes.VERSANET_FILENAME
                        VersaNet = sNull(item.ParamValue)
                    Case SchedulerParamTypes.LOCKBOXOUTPUTTYPES
                        ' This row holds two settings. ParamValue is the output type and
                        ' ParamValue2 is a number that is also used as the custom file ID when the
                        ' type is CUSTOMFILE.
                        printChoice = iNull(item.ParamValue)
                        auditNumberStart = iNull(item.ParamValue2)
                    Case SchedulerParamTypes.POSTDIR
                        Dim _checkPostDir = sNull(item.ParamValue)

                    Case SchedulerParamTypes.UPDATEAUDIT
                        showValidationFileSTOP = bNull(item.ParamValue)
                    Case SchedulerParamTypes.TEMPLATE
                        Dim template = sNull(item.ParamValue)

                    Case SchedulerParamTypes.SELECTEDGROUPS

                    Case SchedulerParamTypes.ESCROWREFID

                    Case SchedulerParamTypes.EXPFOLDER
                        Dim expFolder = sNull(item.ParamValue)

                    Case SchedulerParamTypes.INCLUDEPOSTAGE
                        incPostage = bNull(item.ParamValue)

                    Case SchedulerParamTypes.INCLUDECHECKDIGIT
                        incCheckDigit = bNull(item.ParamValue)

                    Case SchedulerParamTypes.FIVEBANDREPORT

                    Case SchedulerParamTypes.BOOLEAN_YESNO
                        ' Stored values may be the text "True"/"False", so they are turned into
                        ' "1"/"0" before the integer conversion.
                        If item.ParamValue = "True" Then
                            item.ParamValue = CStr(1)
                        ElseIf item.ParamValue = "False" Then
                            item.ParamValue = CStr(0)
                        End If
                        Dim metadataenable As Integer = iNull(item.ParamValue)

                    Case SchedulerParamTypes.EMAIL_ERROR_ADDRESS

                    Case SchedulerParamTypes.FILE_LOCATION
                        Dim fileLocation = sNull(item.ParamValue)

                    Case SchedulerParamTypes.IMPORT_LOCATION
                        Dim importLocation = sNull(item.ParamValue)

                    Case SchedulerParamTypes.EMAIL_REFID

                    Case SchedulerParamTypes.SUITENO
                        Dim suiteNo As Integer = iNull(item.ParamValue)

                    Case SchedulerParamTypes.TEMPNAME

                    Case SchedulerParamTypes.EMAILTO

                    Case SchedulerParamTypes.UPEACHF

                    Case SchedulerParamTypes.SKIPCONFIRMATIONSCREEN

                    Case SchedulerParamTypes.UPDATECONVERSIONRATES

                    Case SchedulerParamTypes.TASKAGENTEXECUTE

                    Case SchedulerParamTypes.PATH
                    Case SchedulerParamTypes.OUTPUT_PATH

                    Case SchedulerParamTypes.OUTPUT_BATCH_FILE_PATH

                    Case SchedulerParamTypes.CHART_TEMPLATE

                    Case SchedulerParamTypes.ACTIVATEWORKFLOW
                        activateWorkflow = bNull(item.ParamValue)

                    Case SchedulerParamTypes.CUSTOMER_SCHEMA

                    Case SchedulerParamTypes.CUSTOMER_SCHEMA_TEXT

                    Case SchedulerParamTypes.LOCATE_LETTER_ARCHIVE
                        Dim locateLetterArchive = sNull(item.ParamValue)

                End Select
            Next
            ' For STANDARD output that uses counts, with workflow and check digit both off,
            ' workflow is always switched on, and check digit is also switched on when neither
            ' BatchDateStop nor incPostage is set. Example: STANDARD, counts True, BatchDateStop
            ' False, postage False gives workflow True and check digit True. The same case with
            ' postage True gives only workflow True.
            If (printChoice = LockboxOutputTypes.STANDARD) AndAlso useCountsForSTOP AndAlso Not activateWorkflow AndAlso Not incCheckDigit Then
                If BatchDateStop Then
                    activateWorkflow = True
                Else
                    ' Both branches set workflow on. They differ only in that the no-postage
                    ' branch also turns on the check digit.
                    If incPostage Then
                        activateWorkflow = True
                    Else
                        activateWorkflow = True
                        incCheckDigit = True
                    End If
                End If
            End If
            'Below uses the DirectoryInfo class to gather information about the directory/files in the directory
            Dim validationFilePath As String = $"{directoryPath}\lockbox\ValidationFile.txt"
            ' Both paths sit in the lockbox folder that is emptied below, so a file left from a
            ' previous run with a different output type cannot be mistaken for this run's output.
            Dim validationWithSTOPFilePath As String = $"{directoryPath}\lockbox\ValidationFileSTOP.txt"
            ' Get a reference to the directory.
            Dim di As New DirectoryInfo($"{directoryPath}\lockbox")

            ' Get a reference to each file in that directory.
            Dim fiArr As FileInfo() = di.GetFiles()

            ' Delete any files in the lockbox directory to avoid duplicate files if we changed the output file type
            For Each fri As FileInfo In fiArr
                ' Every file in the folder is deleted, not only the two validation files. A file
                ' that is locked throws out of the method before any export is done.
                fri.Delete()
            Next

            Dim _errmsg As String = ""
            Dim customOutput As CustomFile = Nothing

            ' Only CUSTOMFILE output needs a column layout. For all other output types
            ' customOutput stays Nothing when it reaches BuildFile.
            If printChoice = LockboxOutputTypes.CUSTOMFILE Then
                Dim setCustomWS As Boolean = False
                Try
                    Dim ds38 As New DataSet
                    ' auditNumberStart is sent as the custom file ID. It comes from ParamValue2 of
                    ' the LOCKBOXOUTPUTTYPES parameter.
                    Dim params12() As OleDb.OleDbParameter = New ArrayList(
                        {
                            BuildParam(OleDb.OleDbType.Integer, auditNumberStart, "@CustomFileID", ParameterDirection.Input)
                        }).ToArray(GetType(OleDb.OleDbParameter))
                    If Not DT.ExecuteSPFill("[LoadCustomOutputWithID]", params12, "CF", ds38, _errmsg) Then
                        AddToLog("Failure Loading Custom File Output: " & _errmsg, LogEntryTypes.ERR, "")
                        XtraMessageBox.Show(_errmsg, "Error [LoadCustomOutputWithID]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        ' customOutput is replaced on each row, so if the procedure returns
                        ' several rows, the last one wins. If it returns none, customOutput stays
                        ' Nothing.
                        For Each dr11 As DataRow In ds38.Tables("CF").Rows
                            'custom file
                            Dim cdp As New CaliberDataProperties(DT.ConnectionString, DT.URL, ConnectionTypes.Other)
                            ' The -1 and the connection properties are passed through unchanged.
                            ' Their meaning sits inside CustomFile.
                            customOutput = New UtilityClasses.CustomFile(dr11, -1, cdp)
                            'Load CustomFile Columns
                            Dim _errormsg As String = ""
                            ' The columns must load before BuildFile can use the layout. A failure
                            ' is logged and shown, and the export stops.
                            If customOutput.loadColumns(_errormsg) = False Then
                                AddToLog("Failure Loading Custom File Columns: " & _errormsg, LogEntryTypes.ERR, "")
                                XtraMessageBox.Show(_errormsg, "Error in loadcolumns Method", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' An exception here is logged and shown, and the validation file is not built.
                    AddToLog(ex.Message, LogEntryTypes.ERR, "")
                    XtraMessageBox.Show(ex.Message, "Error [LoadCustomOutputWithID]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            End If

            Dim replacedPostOfficeDeliveryFileNameSTOP = BuildSchedulerFilename(AticaNumber, "TEST")
            Dim replacedVersaNetSchedulerFileNameSTOP = BuildSchedulerFilename(VersaNet, "TEST")

            ' Lockboxes and output type are given to the constructor, and the output type is
            ' passed again to BuildFile. BuildFile writes both the plain and the STOP file paths,
            ' and a False return comes with the reason in _errmsg.
            Dim vf As New LockboxValidationFile(employeeId, lockboxNumbers, printChoice)
            If Not vf.BuildFile(validationFilePath,
                                    validationWithSTOPFilePath,
                                    usePaymentTypeAmounts,
                                    useCountsForSTOP,
                                    BatchDateStop,
                                    showValidationFileSTOP,
                                    printChoice,
                                    DT.ConnectionString,
                                    DT.URL,
                                    ConnectionTypes.CaliberDataService,
                                    incPostage,
                                    incCheckDigit,
                                    activateWorkflow,
                                    customOutput,
                                    _errmsg
                                    ) Then
                XtraMessageBox.Show(_errmsg, "Error Building Validation File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                Exit Sub
            End If
        End If


    End Sub

#End Region 'Misc Stuff That Can Be Deleted

#Region "Imported Task Agent"

    ''' <summary>
    ''' Fills placeholder tokens in a scheduler file-name pattern from the current time and a
    ''' company name, with spaces in the name turned into underscores. Example: "LB_[MGMTCO].txt"
    ''' with "North Side" gives "LB_North_Side.txt". Now is read once, so every token uses the same
    ''' moment. Because each token ends in "]", "[D]" never matches inside "[DD]" and "[YY]" never
    ''' matches inside "[YYYY]", so the order of the Replace calls does not change the result.
    ''' </summary>
    Private Function BuildSchedulerFilename(inputSTR As String, mgmtCoName As String) As String
        Dim d As DateTime = Now
        Return inputSTR.Replace("[MGMTCO]", mgmtCoName.Replace(" ", "_")).
            Replace("[D]", d.Day).
            Replace("[DD]", Ensure2Digits(d.Day)).
            Replace("[M]", d.Month).
            Replace("[MM]", Ensure2Digits(d.Month)).
            Replace("[YY]", Ensure2DigitYear(d.Year)).
            Replace("[YYYY]", d.Year).
            Replace("[H]", d.Hour).
            Replace("[HH]", Ensure2Digits(d.Hour)).
            Replace("[MIN]", d.Minute).
            Replace("[M2]", Ensure2Digits(d.Minute))
    End Function

#End Region 'Could Be Removed, But Copied From Caliber Scheduler

#Region "Task Agent Integrations"

    ''' <summary>
    ''' Opens the Task Agent login form modally for this application's partner ID.
    ''' </summary>
    Private Sub bbiTaskAgentConfiguration_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiTaskAgentConfiguration.ItemClick
        Dim tsc As New frmTaskAgentLogin(TASK_AGENT_PARTNER_ID)
        tsc.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the Task Agent job list modally, centred on the main form, for the same partner ID.
    ''' </summary>
    Private Sub TaskAgentBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles TaskAgentBarButtonItem.ItemClick
        Dim taskAgentJobs As New Telmevia.frmTaskAgentJobs(TASK_AGENT_PARTNER_ID)
        taskAgentJobs.StartPosition = FormStartPosition.CenterParent
        taskAgentJobs.ShowDialog()
    End Sub

#End Region

#Region "Charts: Load Viewers"

    ''' <summary>
    ''' Used when a maintenance chart segment is clicked. It docks the viewer, clears every status
    ''' filter, turns on only the one matching the segment label and reloads.
    ''' </summary>
    Friend Sub LoadMaintenanceForCharts(state As String)
        mAdmin.ShowDockPanel("Maintenance Viewer")
        mAdmin.fMV.vs.StatusClosed = False
        mAdmin.fMV.vs.StatusPastDue = False
        mAdmin.fMV.vs.StatusAll = False
        mAdmin.fMV.vs.StatusMonitored = False
        mAdmin.fMV.vs.StatusOpen = False
        mAdmin.fMV.vs.StatusServiceRequests = False

        'Clear Status filters
        mAdmin.fMV.vs.StatusAll = False
        ' The labels must match the chart text exactly. An unknown label leaves all filters off,
        ' including StatusAll.
        Select Case state
            Case "Open"
                mAdmin.fMV.vs.StatusOpen = True
            Case "Past Due"
                mAdmin.fMV.vs.StatusPastDue = True
            Case "Monitored"
                mAdmin.fMV.vs.StatusMonitored = True
            Case "Service Request"
                mAdmin.fMV.vs.StatusServiceRequests = True
        End Select
        ' The filters are set before LoadViewer, because the load reads them.
        mAdmin.fMV.LoadViewer(False)
    End Sub

    ''' <summary>
    ''' Same flow as the maintenance loader, for the violation viewer.
    ''' </summary>
    Friend Sub LoadViolationsForCharts(state As String)
        mAdmin.ShowDockPanel("Violation Viewer")

        ''Clear Status filters
        mAdmin.fV.vs.StatusClosed = False
        mAdmin.fV.vs.StatusPastDue = False
        mAdmin.fV.vs.StatusAll = False
        mAdmin.fV.vs.StatusMonitored = False
        mAdmin.fV.vs.StatusOpen = False
        mAdmin.fV.vs.StatusServiceRequests = False
        mAdmin.fV.vs.StatusAll = False
        ' The service-request segment is matched here by the label "Request", while the
        ' maintenance loader uses "Service Request".
        Select Case state
            Case "Open"
                mAdmin.fV.vs.StatusOpen = True
            Case "Past Due"
                mAdmin.fV.vs.StatusPastDue = True
            Case "Monitored"
                mAdmin.fV.vs.StatusMonitored = True
            Case "Request"
                mAdmin.fV.vs.StatusServiceRequests = True
        End Select
        mAdmin.fV.LoadViewer(False)
    End Sub

    ''' <summary>
    ''' Clears the general status filters and the three architectural status flags, then sets one
    ''' architectural flag from the chart label.
    ''' </summary>
    Friend Sub LoadArchitectureForCharts(state As String)
        mAdmin.ShowDockPanel("Architectural Viewer")

        ''Clear Status filters
        mAdmin.fAV.vs.StatusClosed = False
        mAdmin.fAV.vs.StatusPastDue = False
        mAdmin.fAV.vs.StatusAll = False
        mAdmin.fAV.vs.StatusMonitored = False
        mAdmin.fAV.vs.StatusOpen = False
        mAdmin.fAV.vs.StatusServiceRequests = False
        mAdmin.fAV.vs.StatusAll = False

        ' Architectural requests are filtered by these separate flags. The label "In Process" maps
        ' to ArchStatusOpen.
        mAdmin.fAV.vs.ArchStatusOpen = False
        mAdmin.fAV.vs.ArchStatusApproved = False
        mAdmin.fAV.vs.ArchStatusRejected = False
        Select Case state
            Case "In Process"
                mAdmin.fAV.vs.ArchStatusOpen = True
            Case "Approved"
                mAdmin.fAV.vs.ArchStatusApproved = True
            Case "Rejected"
                mAdmin.fAV.vs.ArchStatusRejected = True
        End Select
        ' The day range from the shared chart settings is passed so the viewer shows the same
        ' period as the chart.
        mAdmin.fAV.LoadViewer(False, ChartsSettings.Instance.Days)
    End Sub

    ''' <summary>
    ''' The invoice viewer handles the label itself through SetSelectedStatus, and then loads using
    ''' its own day range, DaysIV.
    ''' </summary>
    Friend Sub LoadInvoicesForCharts(state As String)
        mAdmin.ShowDockPanel("Invoice Viewer")
        ' The status is set before LoadInvoices so the load uses it.
        mAdmin.fIV.SetSelectedStatus(state)
        mAdmin.fIV.LoadInvoices(True, ChartsSettings.Instance.DaysIV)
    End Sub

#End Region

#Region "Community Manager, Suite Manager and TechCollect Button Handlers"

    Private Sub mniCommunityQRCode_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mniCommunityQRCode.ItemClick
        Dim frmQRCodes As New frmCommunityManagerQRCode
        frmQRCodes.StartPosition = FormStartPosition.CenterParent
        frmQRCodes.ShowDialog()

    End Sub

    ''' <summary>
    ''' Swaps the stored refresh token for a new access/refresh token pair. The call blocks on the
    ''' HTTP result. It does nothing when no refresh token is stored.
    ''' </summary>
    Private Shared Sub GetRefreshToken()
        If Not String.IsNullOrWhiteSpace(gSuiteManagerRefreshToken) Then
            ' The request body is hand-built JSON holding only the refresh token. The current
            ' access token goes in the Bearer header.
            Dim req = "{ ""refreshToken"": """ & gSuiteManagerRefreshToken & """ }"
            Using client As New HttpClient()
                client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", gSuiteManagerToken)
                Dim c = New StringContent(req, Encoding.UTF8, "application/json")
                Try
                    ' .Result blocks the calling thread until the POST finishes. Any exception,
                    ' including a network failure, lands in the Catch below.
                    Dim t As Task(Of HttpResponseMessage) = client.PostAsync(gSuiteManagerRefreshTokenUrl, c)
                    Dim res = t.Result
                    If res.IsSuccessStatusCode Then
                        Dim jsonDoc = JsonDocument.Parse(res.Content.ReadAsStringAsync().Result)
                        Dim accessToken As String = jsonDoc.RootElement.GetProperty("accessToken").GetString()
                        Dim refreshToken As String = jsonDoc.RootElement.GetProperty("refreshToken").GetString()
                        ' Both globals are replaced together from the response, so the pair always
                        ' comes from the same refresh.
                        gSuiteManagerToken = accessToken
                        gSuiteManagerRefreshToken = refreshToken
                    Else
                        ' A non-success status means the session cannot be renewed. The user is
                        ' told, and both tokens are cleared so callers fall back to the payload
                        ' without tokens.
                        MsgBox("Unable to use existing session. You will have to log into Manager again.", MsgBoxStyle.Exclamation, "Session expired")
                        gSuiteManagerToken = String.Empty
                        gSuiteManagerRefreshToken = String.Empty
                    End If
                Catch ex As Exception
                    ' A failure here clears the tokens without showing a message, with the same
                    ' effect on callers as a rejected refresh.
                    gSuiteManagerToken = String.Empty
                    gSuiteManagerRefreshToken = String.Empty
                End Try
            End Using
        End If
    End Sub


    ''' <summary>
    ''' On-premises installs open a fixed upgrade page. Cloud-hosted installs open the manager URL
    ''' with the user's payload and, when a session exists, a refreshed token.
    ''' </summary>
    Private Sub SuiteManagerButtonHandler()
        If gUserLoggedIn Then
            If gisCloudHosted = False Then
                Dim myurl = "https://suitemanager.example/suitemanager-upgrade?utm_source=vendor_products&utm_medium=caliber&utm_campaign=on-prem"
                Dim url = New Uri(myurl)
                Process.Start(url.AbsoluteUri)
            Else
                ' New Uri throws here if the text is not an absolute URI. The checks below decide
                ' whether the browser is opened or the error message is shown.
                Dim myurl As String = gSuiteManagerUrl & "?payload=" & GenerateSuiteManagerPayloadWithToken(True)
                Dim url = New Uri(myurl)

                ' Requires an absolute, well-formed http or https address before passing it to
                ' Process.Start, so no other scheme is handed to the shell.
                If (Uri.TryCreate(myurl, UriKind.Absolute, url) AndAlso (url.Scheme = Uri.UriSchemeHttp OrElse url.Scheme = Uri.UriSchemeHttps)) AndAlso Uri.IsWellFormedUriString(myurl, UriKind.Absolute) AndAlso (url.Scheme = Uri.UriSchemeHttp Or url.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(url.AbsoluteUri)
                Else
                    MessageBox.Show("Unable to construct SuiteManager URL.  Please contact Caliber Support.")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serializes the user's name, email, mobile, customer ID and user ID to JSON. It RSA-encrypts
    ''' the UTF-8 bytes when the decoded public key is not blank, then Base64- and URL-encodes the
    ''' result so it can go in a query string.
    ''' </summary>
    Public Shared Function GenerateSuiteManagerPayload() As String
        Dim usr As Employee = New Employee(Globals.gUsr.RefID)
        Dim payload As String
        ' The property names in this anonymous type become the JSON keys the receiving site reads,
        ' so renaming them changes the payload.
        payload = JsonConvert.SerializeObject(New With {
                                                        Key .firstName = Globals.gUsr.FirstName,
                                                        Key .lastName = Globals.gUsr.LastName,
                                                        Key .email = usr?.Email,
                                                        Key .mobile = usr?.Mobile,
                                                        Key .pmcId = Globals.gMgmtCO.CustomerID,
                                                        Key .userId = Globals.gUsr.RefID
                                                        })
        ' Without encryption these UTF-8 bytes are only Base64-encoded, not encrypted.
        Dim data As Byte() = Encoding.UTF8.GetBytes(payload)

        '''Encrypt
        Dim e As String = ""
        'decode base64
        Dim chars() As Char = Encoding.UTF8.GetString(Convert.FromBase64String(e))
        Dim pubkey As String = New String(chars)
        If Not String.IsNullOrWhiteSpace(pubkey) Then
            data = Encryption.AsymmetricRSA.RSAEncrypt(data, pubkey)
        End If

        ' URL encoding is needed because Base64 can contain "+", "/" and "=", which have meaning
        ' in a query string.
        Return WebUtility.UrlEncode(Convert.ToBase64String(data))
    End Function

    ''' <summary>
    ''' Returns the encoded user payload, with "&amp;token=" and "&amp;refreshToken=" added after it
    ''' when a session exists. When refreshToken is True, the session is refreshed first.
    ''' </summary>
    Public Shared Function GenerateSuiteManagerPayloadWithToken(refreshToken As Boolean) As String
        Dim payload = GenerateSuiteManagerPayload()
        ' With no session there is nothing to refresh, so the plain payload is returned without
        ' any network call.
        If String.IsNullOrEmpty(gSuiteManagerToken) OrElse String.IsNullOrEmpty(gSuiteManagerRefreshToken) Then
            Return payload
        End If

        If refreshToken Then
            GetRefreshToken()
        End If

        ' Checked again because GetRefreshToken clears both tokens when the refresh fails.
        If String.IsNullOrEmpty(gSuiteManagerToken) OrElse String.IsNullOrEmpty(gSuiteManagerRefreshToken) Then
            Return payload
        Else
            ' The tokens are added as extra query parameters after the payload value. Callers put
            ' this whole string after "payload=".
            payload &= "&token=" & gSuiteManagerToken
            payload &= "&refreshToken=" & gSuiteManagerRefreshToken
            Return payload
        End If
    End Function

    ''' <summary>
    ''' Open Suite Manager URL in the default web browser
    ''' </summary>
    Public Shared Sub OpenSuiteManagerURL(url As String, parent As Object)

        ' Opens the given URL with the payload in the default browser. Any failure, from building
        ' the payload to starting the browser, is shown to the user instead of being thrown.
        Try
            Dim webBrowserURL As String = url
            Dim payload As String

            ' With no access token, the payload is sent without a token. Otherwise the token is
            ' refreshed and added.
            If String.IsNullOrWhiteSpace(gSuiteManagerToken) Then
                payload = GenerateSuiteManagerPayload()
            Else
                payload = GenerateSuiteManagerPayloadWithToken(True)
                ' If the refresh cleared the session, no "&token=" is present, and the plain
                ' payload is built again so the user and customer IDs are still sent.
                If payload = String.Empty OrElse (Not payload.Contains("&token=")) Then
                    'Not signed in - must pass UserId and CustomerId parameters
                    payload = GenerateSuiteManagerPayload()
                End If
            End If

            ' Adds payload as a further parameter when the URL already has a query string, or
            ' starts a new query string otherwise.
            If webBrowserURL.Contains("?") Then
                webBrowserURL &= "&payload=" & payload
            Else
                webBrowserURL &= "?payload=" & payload
            End If

            Dim psi As New System.Diagnostics.ProcessStartInfo(webBrowserURL)
            ' UseShellExecute must be True for Process.Start to open a URL with the default
            ' browser on .NET Core and later.
            psi.UseShellExecute = True
            System.Diagnostics.Process.Start(psi)
        Catch ex As Exception
            XtraMessageBox.Show("Unable to open MELRIBEX Manager in your default web browser. Please check your default browser settings and try again. If this persists please contact Caliber Support. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the user's company and name to the TechCollect URL, using the same encrypt, Base64 and
    ''' URL-encode steps as the manager payload, under the query name "params".
    ''' </summary>
    Private Sub TechCollectButtonHandler()
        If gUserLoggedIn Then
            Try
                Dim usr As Employee = New Employee(Globals.gUsr.RefID)
                Dim payload As String
                ' The snake_case keys here differ from the manager payload's camelCase keys. Each
                ' one is the name the receiving site reads.
                payload = JsonConvert.SerializeObject(New With {
                                                        Key .company_id = Globals.gMgmtCO.CustomerID,
                                                        Key .company_name = Globals.gMgmtCO.Name,
                                                        Key .first_name = Globals.gUsr.FirstName,
                                                        Key .last_name = Globals.gUsr.LastName,
                                                        Key .email = usr?.Email,
                                                        Key .utm_source = "Caliber"
                                                        })
                Dim data As Byte() = Encoding.UTF8.GetBytes(payload)

                '''Encrypt
                Dim e As String = ""
                'decode base64
                Dim chars() As Char = Encoding.UTF8.GetString(Convert.FromBase64String(e))
                Dim pubkey As String = New String(chars)
                ' The payload is encrypted only when the decoded key is not blank. Otherwise the
                ' plain JSON is just encoded.
                If Not String.IsNullOrWhiteSpace(pubkey) Then
                    data = Encryption.AsymmetricRSA.RSAEncrypt(data, pubkey)
                End If

                ' The encoded result is safe to add to the URL as the value of the "params"
                ' parameter.
                Dim request = WebUtility.UrlEncode(Convert.ToBase64String(data))

                Dim myurl As String = TechCollectURL & "?params=" & request
                Dim url = New Uri(myurl)

                ' The same absolute http/https check as the manager launcher, run before the URL
                ' is handed to the shell.
                If (Uri.TryCreate(myurl, UriKind.Absolute, url) AndAlso (url.Scheme = Uri.UriSchemeHttp OrElse url.Scheme = Uri.UriSchemeHttps)) AndAlso Uri.IsWellFormedUriString(myurl, UriKind.Absolute) AndAlso (url.Scheme = Uri.UriSchemeHttp Or url.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(url.AbsoluteUri)
                Else
                    MessageBox.Show("Unable to construct TechCollect URL. Please contact Caliber Support.")
                End If
            Catch ex As Exception
                XtraMessageBox.Show("An error ocurred. If this persists please contact Caliber Support. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the chat window on a separate thread so its modal dialog does not block the main form.
    ''' Only an error in starting the thread is caught here.
    ''' </summary>
    Private Sub AlliButtonHandler()

        If gUserLoggedIn Then

            Try
                ' The thread runs ShowAlliChatForm. That method handles its own errors, because
                ' exceptions on this thread cannot reach the Try below.
                Dim chatThread As New Threading.Thread(AddressOf ShowAlliChatForm)
                ' Windows Forms windows need a single-threaded apartment, so this is set before
                ' Start. IsBackground lets the application exit while the chat is still open.
                chatThread.SetApartmentState(ApartmentState.STA)
                chatThread.IsBackground = True
                chatThread.Start()
            Catch ex As Exception
                XtraMessageBox.Show("An error ocurred. If this persists please contact Caliber Support. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs on the chat thread. It refreshes the session, gets the shared chat form with the
    ''' current URL and tokens, and shows it modally on this thread if it is not already visible.
    ''' </summary>
    Private Sub ShowAlliChatForm()

        Try

            Dim param As String = "#?appOrigin=caliber"
            ' The refresh runs first so the form gets current tokens. If the refresh fails, empty
            ' tokens are passed.
            GetRefreshToken()

            ' GetInstance returns a shared form, so the Visible check below stops a second dialog
            ' being opened over one that is already showing.
            Dim frmAlliChat As frmAlliChat = frmAlliChat.GetInstance(gSuiteManagerUrl & param, gSuiteManagerToken, gSuiteManagerRefreshToken)

            ' When the form is already visible, this thread ends without doing anything.
            If Not frmAlliChat.Visible Then
                frmAlliChat.ShowDialog()
            End If

        Catch ex As Exception

            ' Invoke moves the error message onto the main form's UI thread, because this code
            ' runs on the chat thread.
            Invoke(Sub() XtraMessageBox.Show("An error ocurred. If this persists please contact Caliber Support. " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error))

        End Try

    End Sub

    ''' <summary>
    ''' Menu entry for the manager portal. All the logic is in SuiteManagerButtonHandler.
    ''' </summary>
    Private Sub mniSuiteManager_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mniSuiteManager.ItemClick
        SuiteManagerButtonHandler()
    End Sub

#End Region

End Class
