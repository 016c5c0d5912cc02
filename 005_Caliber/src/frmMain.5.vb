' Handles the main form's startup and shutdown work. Startup loads the signed-in user's role
' properties and cost centers, adjusts a Word registry option, and clears stale temp and template
' files. The update path runs CheckForUpdates, then DownloadAndInstallUpdate, which uses
' GetConfigOverride and GetUpdateUrl (via GetUpdateUrls) and may end the process. Shutdown saves
' the window layout to XML, closes alerts and cleans up. The update and logging helpers reach
' shared state through gUsr, gMgmtCO and a cached last-known-user snapshot; the update and config
' readers fall back to empty or default values rather than throwing.
Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Imports APApplicationLayer.Common_Data_Access
Imports APApplicationLayer.Common_Objects
Imports APClasses
Imports DataCore
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json
Imports SharedObjects


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Initial Setup"

    Private Sub LoadUsr()
        Dim DS As New DataSet
        Dim RealSchema As String = ""
        Dim xDivisionID As Integer = 0
        Dim Sql As String = ""

        ' Fills gUsr from the employee row. If several rows come back, the last one wins. The
        ' RoleID column goes into xDivisionID, which then drives the role-property lookup below.
        Sql = "EXEC LoadEmployee " & iNull(gUsr.RefID, 1)
        DT.SelectFill(Sql, "E", DS, RealSchema)
        For Each dr As DataRow In DS.Tables("E").Rows
            gUsr.FirstName = sNull(dr("FirstName"))
            gUsr.LastName = sNull(dr("LastName"))
            gUsr.DivisionID = iNull(dr("DivisionID"))
            xDivisionID = iNull(dr("RoleID"))
            ' AllCostCenters is changed only when the procedure returns this column; otherwise
            ' gUsr keeps its earlier value, and that value decides whether cost centers are loaded
            ' below.
            If dr.Table.Columns.Contains("AssignByCostCenters") Then
                gUsr.AllCostCenters = Not (bNull(dr("AssignByCostCenters")))
            End If
        Next

        ' Clears old role properties first, so a user with no role (xDivisionID = 0) ends up with
        ' none rather than a previous user's.
        gUsr.ClearProperties()

        If xDivisionID > 0 Then
            Sql = "EXEC LoadRoleToRolePropertiesLookup " & iNull(xDivisionID, 1)
            ' DS is reused for every query; each result goes into its own named table ("E", "RP",
            ' "CC"), so earlier tables are not overwritten.
            DT.SelectFill(Sql, "RP", DS, RealSchema)

            For Each dr As DataRow In DS.Tables("RP").Rows
                ' Blank property names are skipped, so AddProp gets only non-empty names.
                If sNull(dr("RolePropertyName")) <> "" Then gUsr.AddProp(sNull(dr("RolePropertyName")))
            Next
        End If

        ' Cleared every time, so a user who may use all cost centers is left with an empty list.
        gUsr.AssignedCostCenters.Clear()

        If gUsr.AllCostCenters = False Then
            Sql = "SELECT * FROM LinkUserToCostCenter WHERE EmployeeID = " & iNull(gUsr.RefID, 1)
            ' The list is filled only when SelectFill reports success; a failed query leaves it
            ' empty.
            If DT.SelectFill(Sql, "CC", DS, RealSchema) Then
                For Each dr As DataRow In DS.Tables("CC").Rows
                    gUsr.AssignedCostCenters.Add(iNull(dr("CostCenterID")))
                Next
            End If
        End If
    End Sub

    Private Sub WordRTFRegistryFix()
        Try
            Dim intermediateregpath As String
            ' Turns the CurVer value into Word's version folder; for example,
            ' "Word.Application.16" becomes "16" and then "16.0".
            intermediateregpath = CType(Registry.ClassesRoot.OpenSubKey("Word.Application\\CurVer").GetValue(""), String).Replace("Word.Application.", "") + ".0"
            ' Opens the key writable. If Word or the key is absent, a call on Nothing throws, and
            ' the empty Catch below turns the whole routine into a silent no-op.
            Using regKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\\Microsoft\\Office\\" + intermediateregpath + "\\Word\\Options", True)
                'default '1 [or Nothing] = True
                'to-use  '0 = False

                If regKey.GetValue("ExportPictureWithMetafile") Is Nothing Then
                    Using subKey As Microsoft.Win32.RegistryKey = regKey.CreateSubKey("ExportPictureWithMetafile", RegistryKeyPermissionCheck.ReadWriteSubTree)
                    End Using
                    regKey.SetValue("ExportPictureWithMetafile", "0")
                Else
                    ' Writes the string "0" only when the stored value differs, so an already-set
                    ' value is left untouched.
                    If Not regKey.GetValue("ExportPictureWithMetafile").ToString = "0" Then
                        regKey.SetValue("ExportPictureWithMetafile", "0")
                    End If
                End If
            End Using

        Catch ex As Exception
        End Try

    End Sub

    Private Sub ClearLocalTemplateFiles()
        ' Deletes local templates only before a fixed cutoff date; after that date the method does
        ' nothing.
        If Now < New DateTime(2013, 7, 1) Then
            'to clear out the existing local template files
            'afterwards just doing it as a local system setting
            If IO.Directory.Exists(gUserSettingsPath & "Templates") Then
                Dim Files As String() = IO.Directory.GetFiles(gUserSettingsPath & "Templates")
                For i As Integer = 0 To Files.Length - 1
                    Try
                        ' Each delete has its own Try, so a locked file is skipped and the rest
                        ' are still removed.
                        IO.File.Delete(Files(i))
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If
    End Sub

    Private Function GetConfigOverride() As ConfigOverride
        ' The result is cached in configOverride. After the first call the field is never Nothing,
        ' so the file is read at most once per run.
        If (configOverride IsNot Nothing) Then
            Return configOverride
        End If

        Dim configOverridesPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", "dev-info.json")
        If IO.File.Exists(configOverridesPath) Then
            Try
                ' A malformed or unreadable file is ignored, and a default ConfigOverride is used
                ' instead.
                configOverride = JsonConvert.DeserializeObject(Of ConfigOverride)(System.IO.File.ReadAllText(configOverridesPath))
            Catch ex As Exception
                ' ignore
            End Try
        End If

        If (configOverride Is Nothing) Then
            configOverride = New ConfigOverride()
        End If

        Return configOverride
    End Function

    Private Function GetUpdateUrls() As UpdateUrls
        If (updateUrls IsNot Nothing) Then
            Return updateUrls
        End If

        ' EnsureExists is called before reading; its result decides whether the file is parsed and
        ' whether the built-in addresses are set.
        Dim updateUrlsExistAlready As Boolean = UpdateUrls.EnsureExists()

        Try
            If (updateUrlsExistAlready) Then
                updateUrls = JsonConvert.DeserializeObject(Of UpdateUrls)(System.IO.File.ReadAllText(UpdateUrls.FilePath))
            End If
        Catch ex As Exception
            ' A read failure is only logged. updateUrls stays Nothing and falls through to the
            ' default below.
            LoggingService.LogService.GetLogger(GetType(frmMain)).ForContext("eventName", "update.urls.unreadable").ForContext("FilePath", UpdateUrls.FilePath).Warning(ex, "update-urls.json exists but could not be read")
        End Try

        If (updateUrls Is Nothing) Then
            updateUrls = New UpdateUrls()
            ' Built-in addresses are set only when the file did not exist before. If the file
            ' existed but could not be read, the new instance keeps its own defaults, and an empty
            ' URL then surfaces as the ConfigurationException handled in CheckForUpdates.
            If Not updateUrlsExistAlready Then
                updateUrls.UpdateUrl = "https://updates.example/updates/desktop64/caliber-desktop-update.xml"
                updateUrls.UpdateUrl64 = "https://updates.example/updates/desktop64/caliber-desktop-update.xml"
            End If
        End If

        Return updateUrls
    End Function

    Private Sub DownloadAndInstallUpdate()
        Dim currentConfig As ConfigOverride = GetConfigOverride()
        ' Passes isMandatory = True on every update started through this path.
        DownloadAndInstallUpdate(currentConfig.AutoUpdate, True)
    End Sub

    Private Sub CheckForUpdates(ByVal trigger As String)
        Try
            DownloadAndInstallUpdate()
        Catch configException As Exceptions.ConfigurationException
            ' A missing endpoint gets its own log reason and message; every other failure falls to
            ' the general handler below. The trigger text goes into both log entries.
            LoggingService.LogService.GetLogger(GetType(frmMain)).ForContext("eventName", "update.check.failed").ForContext("Reason", "configuration").ForContext("Trigger", trigger).Error(configException, "Update check failed")
            XtraMessageBox.Show("Unable to check for updates because the endpoint has not been configured. Please contact Caliber Support immediately.", "Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LoggingService.LogService.GetLogger(GetType(frmMain)).ForContext("eventName", "update.check.failed").ForContext("Reason", "unexpected").ForContext("Trigger", trigger).Error(ex, "Update check failed")
            XtraMessageBox.Show("Error downloading or installing update. Please contact Caliber support immediately.", "Update Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DownloadAndInstallUpdate(autoUpdate As Boolean, isMandatory As Boolean)
        ' With auto-update off, it returns silently: nothing is logged or thrown.
        If (autoUpdate = False) Then
            Return
        End If

        Dim updateUrl As String = GetUpdateUrl()
        If String.IsNullOrEmpty(updateUrl) Then
            ' The message names the 64-bit or 32-bit key according to the running process,
            ' matching how GetUpdateUrl chooses the URL.
            Throw New Exceptions.ConfigurationException((If(Environment.Is64BitProcess, "update-url-64", "update-url")) & " is missing or empty in update-urls.json.")
        Else
            LoggingService.LogService.GetLogger(GetType(frmMain)).ForContext("eventName", "update.check.started").ForContext("UpdateUrl", updateUrl).Information("Update check started")

            Dim autoUpdateAspect As New AutoUpdaterWrapper(updateUrl) With {
                .IsMandatory = isMandatory,
                .CustomerId = GetUpdateCustomerId(),
                .UserId = GetUpdateUserId()
            }
            LoggingService.LogService.GetLogger(GetType(frmMain)).ForContext("eventName", "update.check.appcastRead").ForContext("LatestVersion", autoUpdateAspect.LatestVersionNumber).ForContext("InstalledVersion", autoUpdateAspect.InstalledVersionNumber).Information("Update appcast read")

            ' Lets UpdateAttemptState hold back a version that failed recently, so a broken update
            ' is not retried on every launch.
            If UpdateAttemptState.ShouldSkip(autoUpdateAspect.LatestVersionNumber) Then
                LoggingService.LogService.GetLogger(GetType(frmMain)).ForContext("eventName", "update.skipped.recentFailure").ForContext("ToVersion", autoUpdateAspect.LatestVersionNumber).Information("Update skipped after a recent failure")
                Return
            End If

            autoUpdateAspect.Update()
            ' Once an update is under way, the process ends with code 0. Environment.Exit skips
            ' FormClosing, so window layout is not saved on this path.
            If (autoUpdateAspect.UpdateInProgress = True) Then
                LoggingService.LogService.ShutDownLogger()
                Environment.Exit(0)
            End If
        End If
    End Sub

    Private Function GetUpdateCustomerId() As String
        Try
            ' Prefers the logged-in company. Before login, it falls back to the remembered
            ' snapshot, and a missing snapshot or a zero id gives an empty string.
            If gMgmtCO IsNot Nothing Then
                Return gMgmtCO.CustomerID.ToString()
            End If

            Dim ctx = LastKnownUser.Load()
            If ctx Is Nothing OrElse ctx.CustomerId = 0 Then
                Return String.Empty
            End If
            Return ctx.CustomerId.ToString()
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Private Function GetUpdateUserId() As String
        Try
            ' Same fallback order as GetUpdateCustomerId, but using gUsr.RefID and the snapshot's
            ' UserId.
            If gUsr IsNot Nothing Then
                Return gUsr.RefID.ToString()
            End If

            Dim ctx = LastKnownUser.Load()
            If ctx Is Nothing OrElse ctx.UserId = 0 Then
                Return String.Empty
            End If
            Return ctx.UserId.ToString()
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Pre-login: reads the "remember this user" snapshot and folds it into the log
    ''' enricher so events in the login form and the login itself (before gUsr/gMgmtCO
    ''' exist) are attributed to the last-known tenant. No-op on first launch.
    ''' </summary>
    Private Sub ApplyLastKnownUserToLogging()
        Try
            Dim ctx = LastKnownUser.Load()
            ' Nothing is remembered on first launch, so the logging enricher is left as it is.
            If ctx Is Nothing Then Return
            LoggingService.LogService.BeforeLoginFromLastKnownUser(ctx.UserName, ctx.MgmtCoId, ctx.CustomerId, ctx.MgmtCoName)
        Catch ex As Exception
            ' Cosmetic only — never block startup over it.
        End Try
    End Sub

    ''' <summary>
    ''' Post-login: refreshes the "remember this user" snapshot now that gUsr/gMgmtCO exist.
    ''' Best-effort; a failure here must never break the login flow.
    ''' </summary>
    Private Sub RememberThisUser()
        Try
            ' Both objects are needed, because the snapshot takes fields from each. Before login
            ' this returns without saving.
            If gUsr Is Nothing OrElse gMgmtCO Is Nothing Then Return
            ' Records process bitness as "x64" or "x86" along with gVersion, next to the user and
            ' company ids.
            LastKnownUser.Save(gUsr.Username, gUsr.UserType.ToString(), gUsr.RefID, gMgmtCO.MgmtCoID, gMgmtCO.Name, gMgmtCO.CustomerID, If(Environment.Is64BitProcess, "x64", "x86"), gVersion)
        Catch ex As Exception
            ' Cosmetic only — never block login over it.
        End Try
    End Sub

    Private Function GetUpdateUrl() As String
        ' On a 32-bit OS, a fixed address is returned and update-urls.json is never read.
        If Environment.Is64BitOperatingSystem = False Then
            Return "https://updates.example/updates/desktop/caliber-desktop-update.xml"
        End If

        Dim urls As UpdateUrls = GetUpdateUrls()
        ' On a 64-bit OS, a 32-bit process still uses UpdateUrl; only a 64-bit process uses
        ' UpdateUrl64.
        If Environment.Is64BitProcess Then
            Return urls.UpdateUrl64
        Else
            Return urls.UpdateUrl
        End If
    End Function

#End Region

    Private Function ActivateKillSwitch() As Boolean
        Dim dKill As Boolean = False

        ' Uses a strict "greater than", so the app still runs on gKillSwitchDate itself and stops
        ' from the next day.
        If Date.Today > gKillSwitchDate Then dKill = True

        If dKill = False Then
            ' DT.IsKilled is asked only when the date has not passed.
            If DT.IsKilled = True Then dKill = True
        End If

        Return dKill
    End Function

    Private Function BuildCommandLine(ByVal RestartFile As String, ByVal arNewFiles As ArrayList) As String
        Dim cLine As String = ""
        Dim ProcID As Integer = Process.GetCurrentProcess.Id

        ' Quotes each argument. For example, RestartFile "C:\a\r.exe", process 1234 and one file
        ' "x.dll" give "C:\a\r.exe" "1234" "x.dll", each wrapped in double quotes.
        cLine = """" & RestartFile & """ """ & ProcID.ToString & """"

        For Each FilePath As String In arNewFiles
            cLine &= " """ & FilePath & """"
        Next

        Return cLine
    End Function

    Private Function ClearOutTempFiles() As Boolean
        Dim dirMain As New DirectoryInfo(gPrimaryAppPath)
        Return RecurseDirectoriesForClear(dirMain)
    End Function

    Private Function RecurseDirectoriesForClear(ByVal parDir As DirectoryInfo) As Boolean
        Try
            For Each FileInDir As FileInfo In parDir.GetFiles
                ' Matching trims the name and ignores case, so "TMP_log.txt" is removed as well.
                If FileInDir.Name.Trim.ToLower.StartsWith("tmp_") Then
                    FileInDir.Delete()
                End If
            Next

            For Each dirSubDirectory As DirectoryInfo In parDir.GetDirectories
                ' Walks depth-first. The first failure stops the walk and returns False all the
                ' way up; files already deleted stay deleted, and later ones are left.
                If Not RecurseDirectoriesForClear(dirSubDirectory) Then Return False
            Next
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Private Function ValidateCertificate(sender As Object,
                                certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
                                chain As System.Security.Cryptography.X509Certificates.X509Chain,
                                sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        ' Accepts a certificate only when the SSL policy check reports no errors at all.
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None

    End Function

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Save the various settings for the app
        Try
            ' Skips saving while minimized, so the last normal size and position stay on disk.
            If Me.WindowState <> FormWindowState.Minimized Then
                Try
                    Dim xmlDoc As New System.Xml.XmlDocument

                    Dim xEle As System.Xml.XmlElement
                    Dim xEleNew As System.Xml.XmlNode

                    xEle = xmlDoc.CreateElement("FormLayout")
                    xmlDoc.AppendChild(xEle)
                    xmlDoc.InsertBefore(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xmlDoc.DocumentElement)

                    xEleNew = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Height", "")
                    ' Height, Width, Left and Top come from fMain, while the maximized flag and
                    ' screen below come from Me.
                    xEleNew.InnerXml = fMain.Height
                    xEle.AppendChild(xEleNew)

                    xEleNew = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Width", "")
                    xEleNew.InnerXml = fMain.Width
                    xEle.AppendChild(xEleNew)

                    xEleNew = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Left", "")
                    xEleNew.InnerXml = fMain.Left
                    xEle.AppendChild(xEleNew)

                    xEleNew = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Top", "")
                    xEleNew.InnerXml = fMain.Top
                    xEle.AppendChild(xEleNew)

                    xEleNew = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Maximized", "")
                    xEleNew.InnerXml = IIf(Me.WindowState = FormWindowState.Maximized, "True", "False")
                    xEle.AppendChild(xEleNew)


                    Dim Scr As Screen
                    ' A point 10 pixels inside the top-left corner picks the monitor that holds
                    ' the window's corner.
                    Scr = Screen.FromPoint(New Point(Me.Left + 10, Me.Top + 10))

                    xEleNew = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Screen", "")

                    xEleNew.InnerXml = Scr.DeviceName
                    xEle.AppendChild(xEleNew)


                    ' FileMode.Create overwrites any earlier layout file.
                    Dim secFile As New System.IO.FileStream(gUserSettingsPath & "MainScrConfig.xml", System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)

                    xmlDoc.Save(secFile)

                    secFile.Flush()
                    secFile.Close()
                    secFile.Dispose()

                Catch ex As Exception

                End Try
            End If

            ' Runs even when saving the layout failed, because that failure is caught by the inner
            ' Try. If raising the alerts throws, CleanUpOnExit is skipped.
            EventFactory.Factory.RaiseCloseOpenAlerts()

            CleanUpOnExit()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Keeps mReferenceLocation current on every move, and hides the floating search results so
        ' they do not stay behind at the old position.
        mReferenceLocation = Me.Location
        HideAdvancedSearchResultsWindow()
    End Sub

    Private Sub HideAdvancedSearchResultsWindow()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing also closes the toolbox panel; restoring does not reopen it.
        If Me.WindowState = FormWindowState.Minimized Then
            CloseToolboxPanel()
        End If
    End Sub

    Private Sub frmMain_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        HideAdvancedSearchResultsWindow()
    End Sub

    Private Sub frmMain_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

    End Sub

    ''' <summary>
    ''' Reads the database-side master switch (Settings.EnableQos, already in dtSettings)
    ''' and overlays it onto the build-time value.
    ''' </summary>
    Private Sub ApplyQosDatabaseSetting(dtSettings As DataTable)
        Try
            Dim rawValue As Object = CommonFunctions.GetSettingFromDataTable("EnableQos", dtSettings)
            ' Both Nothing and DBNull become Nothing, which appears in the logs as "(absent)".
            Dim dbValue As String = If(rawValue Is Nothing OrElse rawValue Is DBNull.Value, Nothing, rawValue.ToString())
            ' The database value is applied to the method-timing logger, which returns the
            ' resolved on/off state used in both log entries.
            Dim resolved As Boolean = LoggingService.MethodTimeLogger.ApplyDatabaseSetting(dbValue)

            _logger.ForContext("event", "qos-database-setting").ForContext("EnableQos", If(dbValue, "(absent)")).ForContext("QosEnabled", resolved).
                Information("QoS master switch resolved from database: Settings.EnableQos={EnableQos}, QoS enabled={QosEnabled}",
                            If(dbValue, "(absent)"), resolved)

            ' A case-sensitive string comparison; only the exact text "false" triggers the
            ' warning.
            If LoggingService.QosConfig.DatabaseEnabled = "false" Then
                ' Falls back to 0 and "(unknown)" when no company is loaded yet, so the warning
                ' can still be written.
                Dim customerId As Integer = If(gMgmtCO Is Nothing, 0, gMgmtCO.CustomerID)
                Dim customerName As String = If(gMgmtCO Is Nothing, "(unknown)", gMgmtCO.Name)
                _logger.ForContext("event", "qos-disabled-by-database").ForContext("EnableQos", dbValue).
                    ForContext("CustomerID", customerId).ForContext("MgmtCoName", customerName).
                    ForContext("QosEnabled", resolved).
                    Warning("QoS turned off at the database level (Settings.EnableQos={EnableQos}) for CustomerID {CustomerID} ({MgmtCoName}); QoS enabled={QosEnabled}",
                            dbValue, customerId, customerName, resolved)
            End If
        Catch ex As Exception
            ' Overlay is cosmetic — never block over it.
        End Try
    End Sub

    Private Sub DataConnectionTypeChanged(ByVal cnType As CaliberData.Data.CurrentConnectionTypes)
        ' Only forwards the new connection type to SetConnectionImage.
        SetConnectionImage(cnType)
    End Sub

End Class
