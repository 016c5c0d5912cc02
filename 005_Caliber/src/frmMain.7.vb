' Keeps the main form's menus and session in step with the login state, and tears down and
' rebuilds the session on log in, log out and exit. Dashboard and login changes flip menu items on
' or off, and role checks can disable single items and their toolbox entries. The login menu and
' accepted connection settings both record an EmployeeUsage call and then run LogInOut. LogInOut
' refreshes the title and, if a user was logged in, clears the SSO state, closes the admin control
' and releases each module's data connection before calling LogUserIn. The shared flag
' bAlreadyLoggedUsageOnExit keeps the usage call from being written twice.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports Microsoft.VisualBasic.ApplicationServices
Imports CaliberData.Data
Imports AlmeVo
Imports EO.Internal
Imports APApplicationLayer
Imports CaliberPrinting
Imports DevExpress.Utils
Imports Caliber.Base
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Dashboard Support"


    ''' <summary>
    ''' Every dashboard-specific item is disabled first, then only the item for dshbrd is enabled,
    ''' so switching dashboards never leaves an old item on; a value not listed in the Select leaves
    ''' all of them disabled.
    ''' </summary>
    Public Sub SetMenusForCurrentDashboard(dshbrd As Enums.Dashboards)

        Me.HomeToolStripMenuItem.Enabled = False
        Me.DivisionToolStripMenuItem.Enabled = False
        Me.ClientToolStripMenuItem.Enabled = False
        Me.GroupToolStripMenuItem.Enabled = False
        Me.AccountToolStripMenuItem.Enabled = False
        Me.RentalGroupToolboxMenuItem.Enabled = False
        Me.ApplicationsToolStripMenuItem.Enabled = False
        Me.CompMgmtToolStripMenuItem.Enabled = False:
        Me.bbiCOMgmtClient.Enabled = False:

        Select Case dshbrd
            Case Enums.Dashboards.Home
                Me.HomeToolStripMenuItem.Enabled = True

            Case Enums.Dashboards.Division
                Me.DivisionToolStripMenuItem.Enabled = True

            Case Enums.Dashboards.Client
                Me.ClientToolStripMenuItem.Enabled = True
                If gCore.CurrentClient IsNot Nothing Then
                    ' Applications is enabled only when rental is in use and the current client's
                    ' main module is MCB; with no current client it stays disabled from the reset
                    ' above.
                    Me.ApplicationsToolStripMenuItem.Enabled = (gMgmtCO.UseRental And gCore.CurrentClient.MainModule = Enums.CaliberMainModules.MCB)
                End If

            Case Enums.Dashboards.Group
                Me.GroupToolStripMenuItem.Enabled = True

            Case Enums.Dashboards.Account
                Me.AccountToolStripMenuItem.Enabled = True

            Case Enums.Dashboards.RentalGroup
                Me.RentalGroupToolboxMenuItem.Enabled = True

            Case Enums.Dashboards.CompanyManagement
                Me.CompMgmtToolStripMenuItem.Enabled = True

            Case Enums.Dashboards.ClientManagement_COMgmt
                Me.bbiCOMgmtClient.Enabled = True

        End Select


    End Sub


#End Region


    ''' <summary>
    ''' Top-level menus follow LoggedIn directly, so calling this with False after logout disables
    ''' them all again.
    ''' </summary>
    Public Sub SetInitialMenus(ByVal LoggedIn As Boolean)

        Me.ViewToolStripMenuItem.Enabled = LoggedIn
        Me.AdminToolStripMenuItem.Enabled = LoggedIn
        Me.ManagementToolStripMenuItem.Enabled = LoggedIn
        Me.mniChangePassword.Enabled = LoggedIn
        Me.mniRunUpgradePackage.Enabled = LoggedIn

        Me.ReportsToolStripMenuItem.Enabled = LoggedIn
        Me.mniCommunityQRCode.Enabled = LoggedIn
        Me.mniSuiteManager.Enabled = LoggedIn
        Me.mniTechCollect.Enabled = LoggedIn
        Me.mniAlli.Enabled = LoggedIn

        ' In express mode the accounting, alerts and web settings menus are hidden whatever
        ' LoggedIn is; otherwise accounting and alerts follow LoggedIn, and web settings
        ' visibility is left as it was.
        If gCaliberExpress Then
            'Caliber Express
            Me.AccountingMainToolStripMenuItem.Visible = False
            Me.AlertsMainToolstripMenuItem.Visible = False
            Me.CaliberWebSettingsToolStripMenuItem.Visible = False
        Else
            Me.AccountingMainToolStripMenuItem.Visible = LoggedIn
            Me.AlertsMainToolstripMenuItem.Visible = LoggedIn
        End If

    End Sub


    ''' <summary>
    ''' The item is re-enabled first so a denial left over from an earlier user is undone; when the
    ''' role lacks the property the item is disabled and the mAdmin toolbox entry matching the menu
    ''' item's Name is switched off.
    ''' </summary>
    Private Sub CheckUserRoleProperty(ByVal RoleProperty As String, ByVal mni As System.Windows.Forms.ToolStripMenuItem, Optional ByVal Accounting As Boolean = False)
        mni.Enabled = True
        If Not gUsr.CheckRoleProperty(RoleProperty, Accounting) Then
            mni.Enabled = False
            mAdmin.ToggleToolbox1(mni.Name, False)
        End If
    End Sub

    ''' <summary>
    ''' Same check for DevExpress bar items, but the toolbox entry is matched by Caption rather than
    ''' Name, so changing an item's caption changes which entry is toggled.
    ''' </summary>
    Private Sub CheckUserRoleProperty(ByVal RoleProperty As String, ByVal mni As DevExpress.XtraBars.BarItem, Optional ByVal Accounting As Boolean = False)
        mni.Enabled = True
        If Not gUsr.CheckRoleProperty(RoleProperty, Accounting) Then
            mni.Enabled = False
            mAdmin.ToggleToolbox1(mni.Caption, False)
        End If
    End Sub

    ''' <summary>
    ''' Lets other forms run the same role check without reaching gUsr themselves.
    ''' </summary>
    Public Function CheckRolePropertyForForm(ByVal RoleProperty As String, ByVal Accounting As Boolean) As Boolean
        Return gUsr.CheckRoleProperty(RoleProperty, Accounting)
    End Function

    'Routines/Events used by the form:
    Private Sub MakeJournalEntriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeJournalEntriesToolStripMenuItem.ItemClick
        ' Either role property grants access; Or is not short-circuiting, so both checks always
        ' run.
        If gUsr.CheckRoleProperty("Manage Journal Entries") Or gUsr.CheckRoleProperty("Accounting Administrator") Then
            Dim frm As New frmJournalEntryDX
            frm.LoadForm()
            frm.ShowDialog()
            frm.Dispose()
        Else
            MsgBox("The current user lacks sufficient permissions to access this area.", MsgBoxStyle.Information, gBrandName)
        End If
    End Sub

    Private Sub MakeDepositToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ConnectionSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectionSettingsToolStripMenuItem.ItemClick
        Dim f As New CaliberData.frmDXConnectionSettings
        Dim strSQL As String = ""

        ' Only an OK result records usage for the current user and restarts the session through
        ' LogInOut, so the new settings take effect for the next login.
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' And evaluates both sides; the flag stops a second EmployeeUsage call once one has
            ' succeeded, and it is set only when ExecuteSQL reports success.
            If gUsr IsNot Nothing And Not bAlreadyLoggedUsageOnExit Then
                strSQL = "EXEC EmployeeUsage " & xNullFunctions.iNull(gUsr.RefID, 1, True) & ", 1"
                If DT.ExecuteSQL(strSQL, "", Nothing) Then
                    bAlreadyLoggedUsageOnExit = True
                End If
            End If
            DT = Nothing
            LogInOut()
        End If

    End Sub

    Private Sub CorporateAccountingChargesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CorporateAccountingCharges.ItemClick
        Dim oFrm As New CalveNix.frmMCBCreateCharge(DT, gUsr)
        oFrm.ShowDialog()
        oFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Two separate Try blocks mean a failure while killing viewers or logging usage still lets the
    ''' timer stop and the Word processes close; all exceptions are swallowed.
    ''' </summary>
    Private Sub CleanUpOnExit()
        Try
            Dim strSQL As String = ""

            'For Exiting via the X not using the Exit Button.
            'For EXIT via Exit Button, this won't get executed because it is already done
            For Each p As Process In Process.GetProcessesByName("PDFReportViewer")
                ' Every process named PDFReportViewer on the machine is killed, not only ones this
                ' form started.
                p.Kill()
            Next

            ' This uses gUserLoggedIn rather than a gUsr check, so nothing is logged when no
            ' session is active.
            If gUserLoggedIn And Not bAlreadyLoggedUsageOnExit Then
                strSQL = "EXEC EmployeeUsage " & xNullFunctions.iNull(gUsr.RefID, 1, True) & ", 1"
                If DT.ExecuteSQL(strSQL, "", Nothing) Then
                    bAlreadyLoggedUsageOnExit = True
                End If
            End If
        Catch ex As Exception

        End Try



        Try
            If mTimer IsNot Nothing Then
                mTimer.Enabled = False
            End If

            ' Each tracked Word process is killed and the list is then cleared, so a later call
            ' does not try to kill the same processes again.
            For Each w As Common_Objects.WordProcess In wordProcesses
                w.Process.Kill()
            Next

            wordProcesses.Clear()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' CleanUpOnExit runs before Application.Exit so usage is logged while DT is still usable;
    ''' exceptions from either are ignored.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.ItemClick
        Try
            CleanUpOnExit()
            Windows.Forms.Application.Exit()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Acts as a toggle: usage is recorded for any current user, then LogInOut logs out if needed
    ''' and shows the login again.
    ''' </summary>
    Private Sub LoginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginToolStripMenuItem.ItemClick
        Dim strSQL As String = ""

        If gUsr IsNot Nothing And Not bAlreadyLoggedUsageOnExit Then
            strSQL = "EXEC EmployeeUsage " & xNullFunctions.iNull(gUsr.RefID, 1, True) & ", 1"
            If DT.ExecuteSQL(strSQL, "", Nothing) Then
                bAlreadyLoggedUsageOnExit = True
            End If
        End If

        LogInOut()

    End Sub

    ''' <summary>
    ''' Updates the Caliber version text at the top of the main form.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateMainFormText()

        'Adding MELRIBEX (x64) to the title bar
        If Environment.Is64BitProcess Then
            ' With gBrandName "Caliber" and gVersion "1.0" this gives "MELRIBEX Caliber x64 v1.0".
            Text = "MELRIBEX " & gBrandName & " x64" & " v" & gVersion
        Else
            ' The base title is assigned afresh here, so the connection text appended below
            ' replaces the old suffix instead of piling up on each call.
            Me.Text = gBrandName & " Classic x86" & " v" & gVersion
        End If

        Dim ConnectionTypeText As String
        ' The branches overlap: TwoTierFatClient gets both the D and W segments,
        ' ThreeTierThinClient both B and W, giving for example " | D - server | db | W - wsserver
        ' | vdir" for a two-tier client.
        If DT.ConnectionType = Enums.ConnectionTypes.DirectDBAccess Or DT.ConnectionType = Enums.ConnectionTypes.TwoTierFatClient Then
            ConnectionTypeText = " | D - " & DT.ConnectionSettings.DatabaseServerName & " | " & DT.ConnectionSettings.DatabaseName
        End If
        If DT.ConnectionType = Enums.ConnectionTypes.BinaryWebServiceAccess Or DT.ConnectionType = Enums.ConnectionTypes.ThreeTierThinClient Then
            ConnectionTypeText = ConnectionTypeText & " | B  - " & DT.ConnectionSettings.BinaryServer
        End If
        If DT.ConnectionType = Enums.ConnectionTypes.WebServiceAccess Or DT.ConnectionType = Enums.ConnectionTypes.TwoTierFatClient Or DT.ConnectionType = Enums.ConnectionTypes.ThreeTierThinClient Then
            ConnectionTypeText = ConnectionTypeText & " | W - " & DT.ConnectionSettings.WSServer & " | " & DT.ConnectionSettings.WSVirtualDir
        End If
        Text &= ConnectionTypeText
    End Sub

    'Shared Routines
    Private Sub LogInOut()
        ' The title is built from the current DT before any teardown below.
        UpdateMainFormText()

        Dim errorsList As String = ""
        'Log out
        If gUserLoggedIn Then

            ' Hiding the admin panel and restoring the default brand name happens before its
            ' controls are closed, so the form no longer shows the old session.
            mAdmin.Visible = False
            gBrandName = "Caliber"

            gUserLoggedIn = False
            LoginToolStripMenuItem.Text = "Log In"

            ' SSO flags and tokens are cleared so the LogUserIn call below cannot reuse the
            ' previous user's tokens.
            mSSOLoginDone = False

            gSSOTokenFound = False
            gSSOAccessToken = ""
            gSSORefreshToken = ""

            ' Every teardown step has its own Try, and its message is added to errorsList under a
            ' label, so one failure does not stop the remaining cleanup.
            Try
                CloseControls()
            Catch ex As Exception
                errorsList &= "CloseControls: " & ex.Message & vbCrLf
            End Try

            '"Not Initializing" Errors
            If gCore IsNot Nothing Then
                gCore = Nothing
            End If

            Try
                ' KillDT runs before DT.Dispose; an exception from either skips the rest of this
                ' block only.
                KillDT()
                DT.Dispose()
            Catch ex As Exception
                errorsList &= "DT.Dispose: " & ex.Message & vbCrLf
            End Try
            Try
                ' Each module's KillDT is created only for what its constructor does; the object
                ' itself is not kept.
                Dim aDT As New Alerts.KillDT
            Catch ex As Exception
                errorsList &= "Alerts: " & ex.Message & vbCrLf
            End Try

            Try
                Dim ap As New AP___Invoice_Entry.KillDT
            Catch ex As Exception
                errorsList &= "AP Invoice Entry: " & ex.Message & vbCrLf
            End Try
            Try
                Dim apv As New AP___Vendor_Management.KillDT
            Catch ex As Exception
                errorsList &= "AP Vendor Management: " & ex.Message & vbCrLf
            End Try
            Try
                Dim coa As New Common_Objects.KillDT
            Catch ex As Exception
                errorsList &= "Common_Objects: " & ex.Message & vbCrLf
            End Try
            Try
                Dim imp As New DataImport.KillDT
            Catch ex As Exception
                errorsList &= "DataImport: " & ex.Message & vbCrLf
            End Try
            Try
                Dim del As New Delinquency.KillDT
            Catch ex As Exception
                errorsList &= "Delinquency: " & ex.Message & vbCrLf
            End Try
            Try
                Dim njb As New Notes.KillDT
            Catch ex As Exception
                errorsList &= "Notes: " & ex.Message & vbCrLf
            End Try
            Try
                Dim orp As New Reports.KillDT
            Catch ex As Exception
                errorsList &= "Reports: " & ex.Message & vbCrLf
            End Try
            Try
                Dim rgu As New ReportGenUtility.KillDT
            Catch ex As Exception
                errorsList &= "Reports: " & ex.Message & vbCrLf
            End Try
            Try
                Dim ar As New BelteLin.KillDT
            Catch ex As Exception
                errorsList &= "BelteLin: " & ex.Message & vbCrLf
            End Try
            Try
                Dim dc As New DataCore.KillDT
            Catch ex As Exception
                errorsList &= "DataCore: " & ex.Message & vbCrLf
            End Try
            Try
                Dim cp As New CaliberPrinting.KillDT
            Catch ex As Exception
                errorsList &= "CaliberPrinting: " & ex.Message & vbCrLf
            End Try
            Try
                ' A failure here is swallowed and, unlike the other modules, is not added to
                ' errorsList.
                Dim tpp As New ThirdPartyPrinting.KillDT
            Catch ex As Exception

            End Try

            'ThirdPartyPrinting.KillDT - Only Globals.DT should be called to set DT = Nothing
            Try
                ' DT is cleared only after every module's KillDT has run.
                DT = Nothing
            Catch ex As Exception
                errorsList &= "DT = Nothing: " & ex.Message & vbCrLf
            End Try

            Try
                ' gUserLoggedIn is already False here, so this disables the logged-in menus.
                SetInitialMenus(gUserLoggedIn)
            Catch ex As Exception

            End Try

            Try
                _apInvoiceEntry = Nothing
            Catch ex As Exception
                errorsList &= "ApplicationLayer: " & ex.Message & vbCrLf
            End Try
            userStatus.Caption = "   Not Logged In"
        End If

        ' The error log is written only when some step failed; if writing it also fails, the
        ' exception text from LogKillDTError is shown instead.
        If errorsList <> "" Then
            Dim sResult As String = ""
            If Not LogKillDTError(errorsList, sResult) Then
                MsgBox(sResult, MsgBoxStyle.Exclamation, gBrandName)
            End If
        End If

        ' gCore is cleared on both paths, so LogUserIn never starts with a core object from an
        ' earlier session.
        If gCore IsNot Nothing Then
            gCore = Nothing
        End If

        ' Runs whether or not a logout happened, so the login prompt always follows.
        LogUserIn(True)
    End Sub

    ''' <summary>
    ''' Writes a separator stamped with the current time (month/day/year, 12-hour clock with AM/PM),
    ''' then the message; if the logger returns a file path it is opened. Returns True on success,
    ''' or False with the full exception text in erMsg.
    ''' </summary>
    Private Function LogKillDTError(ByVal sMessage As String, ByRef erMsg As String) As Boolean
        Try
            Dim rFuncs As New ErrorReporting.Functions
            rFuncs.LogSeparator(DateTime.Now.ToString("MM/dd/yyyy hh:mm:ss tt"))

            Dim strFile As String = ""
            rFuncs.LogFileSingleLine(sMessage, strFile)
            If strFile <> "" Then
                ' Process.Start on a file path opens it with the program the system associates
                ' with that file type.
                Diagnostics.Process.Start(strFile)
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Acts only when mAdmin is one of this form's controls; if it is not, mAdmin keeps its
    ''' reference. The child forms go first, then the control is removed and disposed, each step in
    ''' its own Try.
    ''' </summary>
    Private Sub CloseControls()
        'Close all forms
        If mAdmin IsNot Nothing Then
            If Me.Controls.Contains(mAdmin) Then
                If mAdmin.fV IsNot Nothing Then
                    Try
                        mAdmin.fV.Dispose()
                    Catch ex As Exception

                    End Try
                End If
                If mAdmin.fIV IsNot Nothing Then
                    Try
                        mAdmin.fIV.Dispose()
                    Catch ex As Exception

                    End Try
                End If
                Try
                    Me.Controls.Remove(mAdmin)
                Catch ex As Exception

                End Try
                Try
                    mAdmin.Dispose()
                Catch ex As Exception

                End Try
                ' Clearing the field before GCwrap.Collect and WaitForPendingFinalizers means this
                ' form no longer holds the disposed control while those calls run.
                mAdmin = Nothing
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End If
        End If
    End Sub

    ''' <summary>
    ''' frmL raises this event with the connection type it reports; the status bar icon is updated
    ''' to match.
    ''' </summary>
    Private Sub frmL_GotConnectionType(ByVal cnType As CaliberData.Data.CurrentConnectionTypes) Handles frmL.GotConnectionType
        SetConnectionImage(cnType)
    End Sub

    ''' <summary>
    ''' The glyph is picked by index: 0 for DirectDB, 1 for WebService, 2 for NoConnection. Any
    ''' other value, or a missing image collection, leaves the glyph unchanged and the hint empty.
    ''' </summary>
    Private Sub SetConnectionImage(ByVal cnType As CaliberData.Data.CurrentConnectionTypes)
        Try
            Dim hintText As String = ""
            If ImageCollection1 IsNot Nothing Then
                Select Case cnType
                    Case CurrentConnectionTypes.DirectDB
                        hintText = "A direct connection to the database is being used."
                        bbConnImage.Glyph = ImageCollection1.Images(0)
                    Case CurrentConnectionTypes.WebService
                        hintText = "A connection to the database via the Caliber web service is being used."
                        bbConnImage.Glyph = ImageCollection1.Images(1)
                    Case CurrentConnectionTypes.NoConnection
                        hintText = "There is no connection to the database."
                        bbConnImage.Glyph = ImageCollection1.Images(2)
                End Select
            End If

            ' Caption and hint are set even when no case matched, which blanks a previous hint.
            bbConnImage.Caption = "Connection Status:"
            bbConnImage.Hint = hintText

        Catch ex As Exception

        End Try
    End Sub

    Private Sub UsersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsersToolStripMenuItem.ItemClick
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Show()
        StatusText = "Loading Users..."
        ' DoEvents lets the wait cursor and status text paint before the form loads, which may
        ' take a while.
        System.Windows.Forms.Application.DoEvents()
        ' fUsers is kept between opens and rebuilt only when it is Nothing or has been disposed;
        ' LoadForm runs on every open either way.
        If fUsers Is Nothing Then
            fUsers = New frmUsers
        End If
        If fUsers.IsDisposed Then
            fUsers = New frmUsers
        End If
        fUsers.LoadForm()

        Cursor = Cursors.Default
        System.Windows.Forms.Cursor.Show()
        StatusText = ""

        ' Closing the users form with Cancel clicks the login menu item, which records usage and
        ' runs the logout and login cycle.
        If fUsers.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            LoginToolStripMenuItem.PerformClick()
        End If

    End Sub

    Private Sub UserRolesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserRolesToolStripMenuItem.ItemClick
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Show()
        StatusText = "Loading User Roles..."
        System.Windows.Forms.Application.DoEvents()
        ' Unlike fUsers, the roles form is created fresh on each open and disposed after its
        ' dialog closes.
        Dim f As New frmRoles
        f.LoadForm()

        Cursor = Cursors.Default
        System.Windows.Forms.Cursor.Show()
        StatusText = ""

        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub SaveLayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveLayoutToolStripMenuItem.ItemClick
        ' Calls into mAdmin with no null check; after a logout mAdmin is Nothing until the admin
        ' control is built again.
        mAdmin.SaveLayout()
    End Sub

    ''' <summary>
    ''' The alert control is created only once and added to components, so the form's container
    ''' disposes it. AutoFormDelay of 12000 ms closes the notice after 12 seconds, and any failure
    ''' showing it is ignored.
    ''' </summary>
    Private Sub ShowCrashRestartNotice()
        Try
            If mCrashRestartNotice Is Nothing Then
                mCrashRestartNotice = New DevExpress.XtraBars.Alerter.AlertControl(components)
                mCrashRestartNotice.AutoFormDelay = 12000
                mCrashRestartNotice.FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.BottomRight
            End If

            mCrashRestartNotice.Show(Me, New DevExpress.XtraBars.Alerter.AlertInfo("Caliber restarted", "Caliber ran into a problem and restarted itself. Your previous session was closed." & vbCrLf & "If you sent a diagnostic report, thank you - it has been recorded."))
        Catch
        End Try
    End Sub

End Class
