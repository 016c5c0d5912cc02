' Builds the main window and prepares the application before its controls exist. After a crash
' restart it waits for the previous process to exit, optionally enforces a single instance, swaps
' in a pending config file, and writes embedded libraries and spell-check dictionaries next to the
' executable when they are missing. Only then are the skin, designer controls, theme button, menus
' and global event handlers set up. Most menu handlers pass an item's checked state to a toolbox
' toggle on mAdmin or one of its child views. GenerateNewAccountNumber asks a stored procedure for
' a number, and CreateFileFromEmbeddedResource copies one embedded resource to disk.
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Reflection
Imports AlmeVo

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        ' Parse reads the command-line arguments; a positive value is the process id of the
        ' instance that crashed (the log message names it PredecessorPid), and zero or less means
        ' a normal start.
        Dim crashRestart = CaliberData.CrashRestartArgs.Parse(My.Application.CommandLineArgs)
        If crashRestart > 0 Then
            Globals.gRestartedAfterCrash = True
            ' Waits at most 15 seconds for that process to exit; predecessorGone records whether
            ' it did, and startup continues either way.
            Dim predecessorGone = UtilityClasses.SingleInstanceHandler.WaitForPredecessorExit(crashRestart, TimeSpan.FromSeconds(15))
            ' The empty Catch keeps a logging failure from aborting construction of the main
            ' window.
            Try
                LoggingService.LogService.GetLogger(GetType(frmMain), Nothing).ForContext("eventName", "CrashRestartStarted", False).Information("Started as the crash restart of Caliber pid {PredecessorPid}; predecessor gone before we continued: {PredecessorGone}", crashRestart, predecessorGone)
            Catch
            End Try
        End If

        ' The override is read once and supplies both the single-instance switch and the
        ' garbage-collector setting below.
        Dim o = GetConfigOverride()
        If o.SingleInstance Then
            ' The callback given to IsSingleInstance only logs the reason and shuts the logger
            ' down; anything else that happens when another instance is found is decided inside
            ' IsSingleInstance.
            UtilityClasses.SingleInstanceHandler.IsSingleInstance(
                Sub(sReason)
                    Try
                        LoggingService.LogService.GetLogger(GetType(frmMain), Nothing).ForContext("eventName", "SingleInstanceExit", False).Warning("Exiting: {Reason}", sReason)
                        LoggingService.LogService.ShutDownLogger()
                    Catch
                    End Try
                End Sub
            )
        End If
        GCwrap.UseGarbageCollector = o.UseGarbageCollector

        ' Windows Forms and COM-based controls expect the UI thread to be single-threaded
        ' apartment. A running thread can only be set to the state it has (Mono refuses any
        ' set on a running thread), so it is set only when it is not STA yet.
        If Threading.Thread.CurrentThread.GetApartmentState() <> Threading.ApartmentState.STA Then Threading.Thread.CurrentThread.SetApartmentState(Threading.ApartmentState.STA)
        LoadCurrentTheme(False)
        Try
            ' A pending configuration file, when present, replaces the current one. The old file
            ' is deleted first because File.Copy without overwrite fails when the target exists,
            ' and the temporary copy is then removed so the swap happens only once. Any I/O error
            ' is swallowed, leaving whichever files exist.
            If File.Exists(gPrimaryAppPath & "tmp_Caliber.exe.config") Then
                If File.Exists(gPrimaryAppPath & "caliber.exe.config") Then
                    File.Delete(gPrimaryAppPath & "caliber.exe.config")
                End If
                File.Copy(gPrimaryAppPath & "tmp_caliber.exe.config", gPrimaryAppPath & "Caliber.exe.config")
                File.Delete(gPrimaryAppPath & "tmp_caliber.exe.config")
            End If
        Catch ex As Exception
        End Try

        Dim zipOut As FileStream = Nothing
        Try
            ' The embedded library is written only when no file of that name exists, so an
            ' existing copy is never overwritten.
            If Not File.Exists(gPrimaryAppPath & "ICSharpCode.SharpZipLib.dll") Then
                Dim out As New FileStream(gPrimaryAppPath & "ICSharpCode.SharpZipLib.dll", FileMode.Create, FileAccess.Write)
                zipOut = out
                ' The resource name is the application name, a dot and the file name. If no such
                ' resource exists the stream is Nothing and the loop below throws, which the Catch
                ' handles.
                Dim image = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".ICSharpCode.SharpZipLib.dll")

                ' Copies Length bytes one ReadByte at a time; for a 3-byte resource i runs 0, 1,
                ' 2.
                For i As Integer = 0 To image.Length - 1
                    out.WriteByte(image.ReadByte)
                Next i

                out.Flush()
                out.Close()
                out.Dispose()
                out = Nothing

                image.Flush()
                image.Close()
                image.Dispose()
                image = Nothing
            End If
        Catch ex As Exception
            ' zipOut is set only once the output file has been created, so cleanup runs only then.
            ' The partial file is closed and deleted; otherwise the File.Exists test above would
            ' find a truncated library on the next start and never rewrite it.
            If zipOut IsNot Nothing Then
                Try
                    zipOut.Dispose()
                Catch
                End Try
                Try
                    File.Delete(gPrimaryAppPath & "ICSharpCode.SharpZipLib.dll")
                Catch
                End Try
            End If
        End Try

        Dim coreOut As FileStream = Nothing
        Try
            ' Same extraction pattern as the library above, with coreOut in the role of zipOut.
            If Not File.Exists(gPrimaryAppPath & "DataCore.dll") Then
                Dim out As New FileStream(gPrimaryAppPath & "DataCore.dll", FileMode.Create, FileAccess.Write)
                coreOut = out
                Dim image = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".DataCore.dll")

                For i As Integer = 0 To image.Length - 1
                    out.WriteByte(image.ReadByte)
                Next i

                out.Flush()
                out.Close()
                out.Dispose()
                out = Nothing

                image.Flush()
                image.Close()
                image.Dispose()
                image = Nothing
            End If
        Catch ex As Exception
            If coreOut IsNot Nothing Then
                Try
                    coreOut.Dispose()
                Catch
                End Try
                Try
                    File.Delete(gPrimaryAppPath & "DataCore.dll")
                Catch
                End Try
            End If
        End Try

        ' Spell-check dictionaries are written out on the same start-up path, before the designer
        ' controls are built.
        SetupSpellChecker()

        DevExpress.LookAndFeel.Design.ApplicationSettingsHelper.LoadSettings(
            Sub()
                ' The skin blob is read from this form's own assembly and registered inside the
                ' LoadSettings callback.
                Dim skinCreator As New DevExpress.Skins.Info.SkinBlobXmlCreator("melribexskin", "Caliber", GetType(frmMain).Assembly, Nothing)
                DevExpress.Skins.SkinManager.Default.RegisterSkin(skinCreator)
            End Sub
        )

        '' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Runs after InitializeComponent because BarManager1 and its items exist only from then.
        ' It presses the first item whose string Tag equals the current theme name and stops at
        ' that match. Items with a non-string Tag are skipped, and a matching item that is not a
        ' BarButtonItem still ends the loop without pressing anything.
        For Each item As BarItem In Me.BarManager1.Items
            If item.Tag IsNot Nothing Then
                If TypeOf item.Tag Is String Then
                    If item.Tag = sCurrentThemeName Then
                        If TypeOf item Is BarButtonItem Then
                            CType(item, BarButtonItem).Down = True
                        End If
                        Exit For
                    End If
                End If
            End If
        Next

        SetInitialMenus(False)

        ' The handlers are attached for the life of this form; nothing in this file detaches them.
        AddHandler EventFactory.Factory.GlobalEvent, AddressOf GlobalEvent
        AddHandler EventFactory.Factory.UpgradedToCaliberCloud, AddressOf NotifyCaliberCloud

        RegisterCaliberUri()
    End Sub

#Region "Class Level Vars"
    Private bIsClosing As Boolean = False
    Private bStartUp As Boolean = True
    Private mReferenceLocation As Drawing.Point = Drawing.Point.Empty
    Private bUpgradeRestartRequired As Boolean = False
    Private UpdateFolderURL As String = ""
    Private bUpdaterWasUpdated As Boolean = False
    Private bCanceled As Boolean = False
    Private mStatusText As String = ""
    Private mPBMaxValue As Int32 = 0
    Private bUpgradePackageProcessCanceled As Boolean = False
    Private mPBValue As Int32 = 0
    Private TechCollectURL As String = ""
    Private AlliEnabled As Boolean = False
    Private mSSOLoginDone As Boolean = False
    Private mFirstLoginDone As Boolean = False
#End Region

#Region "Refresh threads"
    Private runClientIDs As New List(Of Integer)
#End Region

#Region "mniAlerts_Click"

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.ItemClick
        Dim Frm As New frmAbout(True)
        Frm.bIsLoading = False
        Frm.ShowDialog()
    End Sub

    Private Sub ClientListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientListToolStripMenuItem.ItemClick
        ' A view-level toolbox is toggled only when that child view exists; with no view loaded
        ' the click does nothing. mAdmin itself is not checked, here or in the handlers below.
        If Not (mAdmin.uDiv Is Nothing) Then
            mAdmin.uDiv.ToggleToolbox1("Client List", ClientListToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub DataHierarchyToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles DataHierarchyToolStripMenuItem.ItemClick
        ' Admin-level toolboxes are toggled directly on mAdmin with the item's current checked
        ' state.
        mAdmin.ToggleToolbox1("Data Hierarchy", DataHierarchyToolStripMenuItem.Checked)

    End Sub


    Private Sub SearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SearchToolStripMenuItem.ItemClick
        ' The Using block times the toggle; the first argument names the log entry as area and
        ' toolbox.
        Using LoggingService.MethodTimeLogger.LogDuration("Toolboxes.Search", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            mAdmin.ToggleToolbox1("Search", SearchToolStripMenuItem.Checked)
        End Using
    End Sub

    Private Sub AdvancedSearchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdvancedSearchToolStripMenuItem.ItemClick
        Using LoggingService.MethodTimeLogger.LogDuration("Toolboxes.Advanced Search", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            mAdmin.ToggleToolbox1("Advanced Search", AdvancedSearchToolStripMenuItem.Checked)
        End Using
    End Sub

    Private Sub mniAlerts_Click(sender As Object, e As EventArgs) Handles mniAlerts.ItemClick
        Using LoggingService.MethodTimeLogger.LogDuration("Toolboxes.Alerts", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            mAdmin.ToggleToolbox1("Alerts", mniAlerts.Checked)
        End Using
    End Sub

    Private Sub mniTasks_click(sender As Object, e As EventArgs) Handles mniTasks.ItemClick
        Using LoggingService.MethodTimeLogger.LogDuration("Toolboxes.Daily Tasks", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            mAdmin.ToggleToolbox1("Daily Tasks", mniTasks.Checked)
        End Using
    End Sub

    ''' <summary>
    ''' This handler and the two group handlers below are bound to DownChanged rather than
    ''' ItemClick, so they respond to changes of the item's down state.
    ''' </summary>
    Private Sub ClientInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientInfoToolStripMenuItem.DownChanged
        If Not (mAdmin.uClient Is Nothing) Then
            ' uClient is toggled through ToggleToolbox while the other views use ToggleToolbox1.
            mAdmin.uClient.ToggleToolbox("Client Info", ClientInfoToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub GroupInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GroupInfoToolStripMenuItem.DownChanged
        If Not (mAdmin.uGroup Is Nothing) Then
            mAdmin.uGroup.ToggleToolbox1("Group Settings", GroupInfoToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub GroupPlatMapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GroupPlatMapToolStripMenuItem.DownChanged
        If Not (mAdmin.uGroup Is Nothing) Then
            mAdmin.uGroup.ToggleToolbox1("Plat Map", GroupPlatMapToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub GroupUnitListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GroupUnitListToolStripMenuItem.ItemClick
        If Not (mAdmin.uGroup Is Nothing) Then
            mAdmin.uGroup.ToggleToolbox1("Unit List", GroupUnitListToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub AccountPlatMapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountPlatMapToolStripMenuItem.ItemClick
        If Not (mAdmin.uAcct Is Nothing) Then
            mAdmin.uAcct.ToggleToolbox1("Plat Map", AccountPlatMapToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub AccountUnitListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountUnitListToolStripMenuItem.ItemClick
        If Not (mAdmin.uAcct Is Nothing) Then
            mAdmin.uAcct.ToggleToolbox1("Unit List", AccountUnitListToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub OwnerAccountsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OwnerAccountsToolStripMenuItem.ItemClick
        Using LoggingService.MethodTimeLogger.LogDuration("Account Dashboard.Owner Accounts", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            If Not (mAdmin.uAcct Is Nothing) Then
                mAdmin.uAcct.ToggleToolbox1("Owner Accounts", OwnerAccountsToolStripMenuItem.Checked)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Exposes the form's lock image list to other code without exposing the control field itself.
    ''' </summary>
    Public ReadOnly Property LockImageList As ImageList
        Get
            Return imglLocks
        End Get
    End Property

    Private Sub mniEnableSnapping_Click(sender As Object, e As EventArgs) Handles mniEnableSnapping.ItemClick
        ' Mirrors the menu item's checked state into the global gEnableSnapping flag.
        If mniEnableSnapping.Checked Then
            gEnableSnapping = True
        Else
            gEnableSnapping = False
        End If
    End Sub

    Private Sub MasterTransactionAccountsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MasterTransactionAccountsToolStripMenuItem.ItemClick
        ' The Using block encloses ShowDialog, so the timed span lasts until the modal dialog
        ' closes.
        Using LoggingService.MethodTimeLogger.LogDuration("AR.Master Transaction Accounts", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            Dim f As New frmTransactionAccounts
            f.ShowDialog()
        End Using
    End Sub

    Private Sub TransactionAccountsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TransactionAccountsToolStripMenuItem1.DownChanged
        Using LoggingService.MethodTimeLogger.LogDuration("Client Dashboard.Transaction Accounts", System.Reflection.MethodInfo.GetCurrentMethod(), sender, e)
            If Not (mAdmin.uClient Is Nothing) Then
                mAdmin.uClient.ToggleToolbox("Transaction Accounts", TransactionAccountsToolStripMenuItem1.Checked)
            End If
        End Using
    End Sub

    Private Sub UnitTransactionAccountsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitTransactionAccountsToolStripMenuItem.DownChanged
        ' Logged under "Accounting Summary", the same toolbox name passed below, even though the
        ' menu item's name differs.
        Using LoggingService.MethodTimeLogger.LogDuration("Account Dashboard.Accounting Summary", MethodInfo.GetCurrentMethod(), sender, e)
            If Not (mAdmin.uAcct Is Nothing) Then
                mAdmin.uAcct.ToggleToolbox1("Accounting Summary", UnitTransactionAccountsToolStripMenuItem.Checked)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns the account number produced for uID by the GenerateNewAccountNumber procedure; any
    ''' error text is collected in sErMsg but not returned to the caller.
    ''' </summary>
    Public Function GenerateNewAccountNumber(uID As Int32) As String
        Dim sErMsg As String = ""
        Dim sReturnResult As String = ""

        ' The id goes through xNullFunctions.iNull and is concatenated into the command text
        ' together with an empty second argument.
        Dim sSQl As String = "EXEC GenerateNewAccountNumber " & xNullFunctions.iNull(uID, 1, True) & ", ''"
        Call Globals.DT.SelectScalarString(sSQl, sReturnResult, sErMsg)

        ' The result is split on "|" and the first part is kept when there are one or two parts:
        ' "1001|x" gives "1001", and "1001" stays "1001". With three or more parts the whole text
        ' is returned unchanged, so "a|b|c" comes back as is. An empty result yields one empty
        ' part and returns "".
        Dim sReturnResultDelinSplit As String() = sReturnResult.Split(New Char() {"|"c})
        If sReturnResultDelinSplit.Length = 2 Then
            sReturnResult = sReturnResultDelinSplit(0)
        ElseIf sReturnResultDelinSplit.Length = 1 Then
            sReturnResult = sReturnResultDelinSplit(0)
        End If

        Return sReturnResult
    End Function

    Private Sub ContactsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ContactsToolStripMenuItem1.ItemClick
        If Not (mAdmin.uAcct Is Nothing) Then
            mAdmin.uAcct.ToggleToolbox1("Contacts", ContactsToolStripMenuItem1.Checked)
        End If
    End Sub


    Private Sub ACHDefinitionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ACHDefinitionsToolStripMenuItem.ItemClick
        If Not (mAdmin.uAcct Is Nothing) Then
            mAdmin.uAcct.ToggleToolbox1("ACH Definitions", ACHDefinitionsToolStripMenuItem.Checked)
        End If
    End Sub

#End Region

#Region "QUAVENO"
    Private AllianceReturnCode As String
    Private AllianceReturnMessage As String
    ''' <summary>
    ''' Declared WithEvents so that handlers with a Handles clause on it attach whenever an instance
    ''' is assigned; it starts as Nothing.
    ''' </summary>
    Friend WithEvents oCheckPrintingWrapper As APCheckPrinting.OldWrapper = Nothing

    ''' <summary>
    ''' All three date fields start from the value returned by xNullFunctions.dNull(Nothing, 0,
    ''' True).
    ''' </summary>
    Private talberoLastRunDate As Date = xNullFunctions.dNull(Nothing, 0, True)
    Private talberoCutoffDate As Date = xNullFunctions.dNull(Nothing, 0, True)
    Private talberoCutoff As Boolean = False
    Private talberoDescription As String = ""
    Private talberoUseSpecifiedPostingDate As Boolean = False
    Private talberoSpecifiedPostingDate As Date = xNullFunctions.dNull(Nothing, 0, True)

#End Region

#Region "Alerts"
    Friend oAlertsWrapper As New AlertEngine.OldWrapper

#End Region

#Region "BackGround Worker Agents"
    Dim bwLoadClients As New System.ComponentModel.BackgroundWorker
    Dim bwLoadAccounts As New System.ComponentModel.BackgroundWorker
    Dim bwLoadCostCenters As New System.ComponentModel.BackgroundWorker
    Dim bwLoadPayees As New System.ComponentModel.BackgroundWorker
#End Region


#Region "Pay One non-AP Active Items "


    Private WithEvents Thread1 As Threading.Thread
    Private WithEvents Thread2 As Threading.Thread
    Private WithEvents Thread3 As Threading.Thread
    Private WithEvents Thread4 As Threading.Thread
    Private thrdArray() As Threading.Thread

    Private bThreadCancelled As Boolean = False
#End Region

#Region "File Download"
    Dim sCurrentThemeName As String = ""

    Private bAlreadyLoggedUsageOnExit As Boolean = False

#End Region

#Region "BCH Upgrade and Maintenance"
    Dim bNeedToRestart As Boolean = False
    Dim RestartFile As String = ""
#End Region


    ''' <summary>
    ''' The whole set is written only when the Dictionaries folder is missing; if the folder exists,
    ''' no file is checked or rewritten, even one that is absent. Each
    ''' CreateFileFromEmbeddedResource call catches its own errors, so a failed file reports itself
    ''' and the next file is still attempted.
    ''' </summary>
    Private Sub SetupSpellChecker()
        Try
            If Not Directory.Exists(gPrimaryAppPath & "Dictionaries") Then
                CreateFileFromEmbeddedResource("Dictionaries", "CustomEnglish.dic")
                CreateFileFromEmbeddedResource("Dictionaries", "CustomSpanish.dic")
                CreateFileFromEmbeddedResource("Dictionaries", "EnglishAlphabet.txt")
                CreateFileFromEmbeddedResource("Dictionaries", "SpanishAlphabet.txt")

                ' Only the file name selects the resource, so "en_US.aff" is read from gAppName &
                ' ".en_US.aff" whatever folder it is written to.
                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\en_US", "en_US.aff")
                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\en_US", "en_US.dic")
                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\en_US", "README_en_US.txt")
                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\en_US", "WordNet_license.txt")

                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\es_ES", "es_ANY.aff")
                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\es_ES", "es_ANY.dic")
                CreateFileFromEmbeddedResource("Dictionaries\Hunspell\es_ES", "README_es_ANY.txt")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one embedded resource to a file under the application folder, creating the folder
    ''' chain first; errors are shown in a message box instead of being thrown, so the caller
    ''' continues with the next file.
    ''' </summary>
    Private Sub CreateFileFromEmbeddedResource(sDirectory As String, sFileName As String)
        Try
            ' The folders are written with backslashes; on a system whose separator is another
            ' character they are turned into it, so the nested folders are really made.
            sDirectory = sDirectory.Replace("\"c, IO.Path.DirectorySeparatorChar)
            ' sDirectory is a relative path, so it resolves against the application folder.
            If Not Directory.Exists(gPrimaryAppPath & sDirectory) Then
                Directory.CreateDirectory(gPrimaryAppPath & sDirectory)
            End If

            ' FileMode.Create truncates an existing file, so a rerun replaces its contents rather
            ' than appending to them.
            Using out As New FileStream(gPrimaryAppPath & sDirectory & "\" & sFileName, FileMode.Create, FileAccess.Write)
                Using image = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & "." & sFileName)
                    ' Same byte-by-byte copy as in the constructor; the Using blocks close both
                    ' streams even when the copy throws.
                    For i As Integer = 0 To image.Length - 1
                        out.WriteByte(image.ReadByte)
                    Next i
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub


End Class
