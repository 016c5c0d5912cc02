' Menu handlers for the main form open tools, reports and support links, and build the Positive
' Pay submenu from the database each time it opens. Each bank row is stored in its submenu item's
' Tag, and the shared click handler reads it to pick a start date and output folder before
' generating the file. Errors are mostly shown in message boxes rather than thrown. Several helper
' functions query the database and the application folder's access rules and return
' newline-separated "Key|value" text lines.
Imports System.IO
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Data
Imports System.Net.Mail
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraBars.Docking
Imports Caliber.Classes
Imports APClasses
Imports ARClasses
Imports CaliberData
Imports EO.Pdf
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports Newtonsoft.Json
Imports OpenTTDPubClasses
Imports CommonObjects
Imports SharedObjects
Imports DevExpress.Services
Imports System.Data.Common
Imports APClasses.apclsEPayment
Imports System.Reflection
Imports Serilog

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Mail Resolution "

    Private Sub MailMatrixResetToolToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MailMatrixResetToolToolStripMenuItem.ItemClick
        Dim frm As New frmMMResetTool
        frm.ShowDialog()
    End Sub

    Private Sub FactSheetSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FactSheetSettingsToolStripMenuItem.ItemClick
        Dim frm As New frmFactSheetMaster
        frm.Show()
        Return
    End Sub

    Private Sub AccountingMainToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountingMainToolStripMenuItem.ItemClick

    End Sub

    Private Sub OutputOwnerLedgersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutputOwnerLedgersToolStripMenuItem.ItemClick
        Dim frm As New Common_Objects.frmOutputLedgers

        ' The report is built only when the dialog returns OK, and every filter the user chose
        ' (client, current or prior periods, date and account ranges, selected accounts) is passed
        ' to the report's constructor.
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Report As New Reports.OwnerLedgerOutput(cp, frm.ClientID, frm.ClientName, frm.IncludeCurrent, frm.AllCurrent,
                                   frm.IncludePrior, frm.AllPrior, frm.BeginDateRange, frm.EndDateRange,
                                   frm.BeginAccountNumber, frm.EndingAccountNumber, frm.CombineTAccts, frm.SelectedTAccts, frm.HasActivity, frm.IncludePosting, frm.SelectedUnitAccounts)
            Dim sError As String = ""
            Try
                ' RunReport returns False and fills sError instead of throwing for expected
                ' failures, so the message is shown and the viewer is never opened.
                If Report.RunReport(sError) = False Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Return
                End If
                ' Lets the closed dialog repaint before the report viewer loads.
                Application.DoEvents()
                ReportGenUtility.Functions.ShowReportViewer(Report)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        End If
    End Sub

    Private Sub mniSchedule_Click(sender As Object, e As EventArgs) Handles mniSchedule.ItemClick
        Dim frm As New frmScheduleItems(Caliber.Globals.gMgmtCO.UsePaylease)
        frm.ShowDialog()
    End Sub

    Private Sub CreatePositivePayFileToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles CreatePositivePayFileToolStripMenuItem.DropDownOpening
        Try
            Dim sError As String = ""
            Dim sSQL As String = ""
            ' Clearing the cached table forces the bank list to be reloaded from LoadBanksForPP
            ' every time the submenu opens, so newly added banks appear without a restart.
            mDTPPTypes = Nothing
            If mDTPPTypes Is Nothing Then
                sSQL = "EXEC [LoadBanksForPP]"
                If DT.SelectFillTable(sSQL, mDTPPTypes, sError) = False Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Return
                End If
                ' Both the link collection and the drop-down collection are emptied so that
                ' repeated openings do not add duplicate bank entries.
                CreatePositivePayFileToolStripMenuItem.ItemLinks.Clear()
                CreatePositivePayFileToolStripMenuItem.DropDownItems.Clear()
                For Each r As DataRow In mDTPPTypes.Rows
                    ' The caption is the bank name, with the branch in parentheses when one
                    ' exists; for example, Name "First Bank" with Branch "Main" gives "First Bank
                    ' (Main)", and a blank branch gives just "First Bank".
                    Dim iItem As New BarButtonItem(BarManager1, sNull(r("Name"), , True) & IIf(sNull(r("Branch"), , True) = "", "", " (" & sNull(r("Branch"), , True) & ")"))
                    CreatePositivePayFileToolStripMenuItem.ItemLinks.Add(iItem)
                    ' The whole DataRow rides on the item so the shared click handler can read
                    ' BankID and PPOutputType without another query.
                    iItem.Tag = r
                    AddHandler iItem.ItemClick, AddressOf PositivePayToolStripMenuItemClickHandler
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub PositivePayToolStripMenuItemClickHandler(sender2 As Object, e As ItemClickEventArgs)
        ' Entry, fault and elapsed time are logged under "AP.Positive Pay". The inner Try shows
        ' errors to the user, so only exceptions that escape it reach the outer Catch, are logged
        ' as faults and rethrown. Finally logs the elapsed milliseconds on every exit, including
        ' the early Return.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Positive Pay", New Object() {sender2, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sError As String = ""
            Dim sSQL As String = ""
            Try
                Dim rBank As DataRow = CType(e.Item.Tag, DataRow)

                Dim frm As New frmSelectDate("Select starting date to generate Positive Pay file.")

                'Get last run date
                sSQL = "SELECT MAX(RunDate) FROM PositivePayFiles WHERE BankID = " & iNull(rBank("BankID"), 0) & " AND IsDeleted = 0 AND RolledBack = 0"
                Dim dtLast As Date = "1/1/1900"
                DT.SelectScalarObject(sSQL, dtLast, "d", sError)

                ' A last-run date on or before 1/1/2001, such as the 1/1/1900 default if the
                ' scalar read leaves it unchanged, makes the user choose the start date. The
                ' picker opens on the first of the current month, for example 1 March when today
                ' is 17 March.
                If dtLast <= "1/1/2001" Then
                    frm.SelectedDate = New Date(Date.Today.Year, Date.Today.Month, 1)
                    frm.ShowDialog()
                    dtLast = frm.SelectedDate
                End If

                Dim fbdialog As New FolderBrowserDialog
                fbdialog.Description = "Choose a folder location in which to create the positive pay file."
                ' Cancelling the folder dialog skips generation silently, and the cursor is still
                ' reset below.
                If fbdialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The generator receives the bank ID, start date, the bank's output type and
                    ' the chosen folder. BuildFile reports failure through its return value and
                    ' sError, and GetWrittenFileName supplies the final path for the success
                    ' message.
                    Dim pp As New BelteLin.PositivePayFileGeneration(iNull(rBank("BankID"), 0), dtLast, iNull(rBank("PPOutputType"), 0), fbdialog.SelectedPath)
                    If pp.BuildFile(DT.ConnectionString, DT.URL, DT.ConnectionType, sError) = False Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Return
                    End If
                    MsgBox("The file has been successfully generated and placed at " & pp.GetWrittenFileName)
                End If

                Me.Cursor = Cursors.Default
                Application.DoEvents()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swTimer.ElapsedMilliseconds, "AP.Positive Pay")
        End Try
    End Sub


    Private Sub ViewPastPositivePayOperationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewPastPositivePayOperationsToolStripMenuItem.ItemClick
        Try
            Dim TALBERO As New frmPosPayBatches(gUsr)
            TALBERO.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub ReconstituteSetOfPrintedDocsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReconstituteSetOfPrintedDocsToolStripMenuItem.ItemClick
        Try
            Dim sError As String = ""

            Dim fbd As New FolderBrowserDialog
            fbd.Description = "Choose the folder of printed documents to combine."
            ' Cancelling either dialog ends the operation before anything is read or written.
            If fbd.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
            Dim sfd As New SaveFileDialog
            sfd.Filter = "PDF files (*.pdf)|*.pdf"
            If sfd.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
            Dim sourceFile As String = sfd.FileName

            'Write the rest of the coupon library
            Dim alSources As New ArrayList
            Dim damn2 As New DirectoryInfo(fbd.SelectedPath)
            ' Every file directly in the chosen folder is included, whatever its extension, and
            ' subfolders are not searched.
            For Each n As IO.FileInfo In damn2.GetFiles
                alSources.Add(n.FullName)
            Next

            Dim m As New ReportGenUtility.MassReportGenerator
            ' CombinePages merges the listed source files into the single PDF chosen in the save
            ' dialog.
            If m.CombinePages(alSources, sourceFile, sError) = False Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If

            If File.Exists(sourceFile) Then
                For Each sName As String In alSources
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub APToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles APToolStripMenuItem.DropDownOpening
        ' Invoice creation is enabled or disabled each time the AP menu opens, based on the
        ' current user's "Create Invoices" role property.
        NewInvoiceEntryToolStripMenuItem.Enabled = gUsr.CheckRoleProperty("Create Invoices")
    End Sub

    Private Sub SendEmailToTelleVanSupportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendEmailToTelleVanSupportToolStripMenuItem.ItemClick
        Dim bEmailBeta As Boolean = False
        Dim usr As New UserLibrary.User
        Dim sError As String = ""
        ' bEmailBeta is False just above, so the condition is False and the mailto branch runs.
        ' Because VB's And does not short-circuit, IsEmailBeta and UseDefaultEmailClient are still
        ' evaluated.
        If bEmailBeta And EmailLibrary.Email.IsEmailBeta(cp) And usr.UseDefaultEmailClient(cp, gUsr.RefID, sError) = False Then
            'Send through Caliber Email
            Dim frm As New EmailFormsLibrary.Forms.frmMain("Caliber Support <support@vendor.example>", EmailLibrary.Email.EmailProviders.Provider_NotSet, cp,
                                            EmailLibrary.Email.EmailSettingTypes.EmailType_Manager, False, Nothing, "Caliber Support - " & gMgmtCO.Name, "")
            frm.Show()
        Else
            'Send through Outlook
            Try
                ' The mailto URI is handed to the system's default mail client, with the
                ' management company name in the subject.
                Process.Start("mailto:Caliber%20Support<support@vendor.example>?Subject=Caliber Support - " & gMgmtCO.Name)
            Catch ex As Exception
                ' If no client can be started, the support address is shown so the user can write
                ' manually.
                MsgBox("Email client failed to start, please send correspondence to support@vendor.example", MsgBoxStyle.Information, gBrandName)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Prefers the logged-in user's employee email. If that is empty, it falls back to the
    ''' FromAddress of the first Manager-type setting on the given email object, and it returns ""
    ''' when neither exists.
    ''' </summary>
    Private Function GetFromEmail(curEmail As EmailFactory.Email) As String
        'Get current user email
        Dim sError As String = ""
        Dim sFromEmail As String = ""
        Dim sSQL As String = ""
        sSQL = "SELECT Email FROM Employees WHERE EmployeeID = " & xNullFunctions.iNull(gUsr.RefID)
        DT.SelectScalarString(sSQL, sFromEmail, sError)
        If sFromEmail = "" Then
            For Each em As EmailFactory.Email.Setting In curEmail.Settings
                If em.Type = EmailFactory.Email.Setting.EmailSettingTypes.EmailType_Manager Then
                    sFromEmail = em.FromAddress
                    Exit For
                End If
            Next
        End If
        Return sFromEmail
    End Function

    Private Function GetApplicationFolderPermissions() As String
        ' Describes the access rules on the folder the application runs from, one line per rule.
        Dim info As DirectoryInfo = New DirectoryInfo(Application.StartupPath)
        Dim accessRules As System.Security.AccessControl.AuthorizationRuleCollection
        ' Explicit and inherited rules are both included, with identities resolved to account
        ' names.
        accessRules = info.GetAccessControl().GetAccessRules(True, True,
                                            Type.GetType("System.Security.Principal.NTAccount"))
        Dim sRet As String = ""
        For Each rule As System.Security.AccessControl.FileSystemAccessRule In accessRules
            ' Reset for each rule, so rights never carry over from the previous line.
            Dim sFullControl As String = ""
            ' Each line has the form "FolderPermission|identity;Allow|Deny", followed by ";rights"
            ' when any of the checked rights are present.
            sRet = sRet & "FolderPermission|" & rule.IdentityReference.Value & ";" & IIf(rule.AccessControlType = Security.AccessControl.AccessControlType.Allow, "Allow", "Deny")

            ' Each check requires all bits of the right to be set. A FullControl rule contains all
            ' the others and yields "FullControl,ReadData,WriteData,ListDirectory,ExecuteFile".
            If (rule.FileSystemRights And System.Security.AccessControl.FileSystemRights.FullControl) = System.Security.AccessControl.FileSystemRights.FullControl Then
                If sFullControl = "" Then
                    sFullControl = "FullControl"
                Else
                    sFullControl = sFullControl & ",FullControl"
                End If
            End If

            If (rule.FileSystemRights And System.Security.AccessControl.FileSystemRights.ReadData) = System.Security.AccessControl.FileSystemRights.ReadData Then
                If sFullControl = "" Then
                    sFullControl = "ReadData"
                Else
                    sFullControl = sFullControl & ",ReadData"
                End If
            End If

            If (rule.FileSystemRights And System.Security.AccessControl.FileSystemRights.WriteData) = System.Security.AccessControl.FileSystemRights.WriteData Then
                If sFullControl = "" Then
                    sFullControl = "WriteData"
                Else
                    sFullControl = sFullControl & ",WriteData"
                End If
            End If

            'ListDirectory (Read Folder)
            If (rule.FileSystemRights And System.Security.AccessControl.FileSystemRights.ReadData) = System.Security.AccessControl.FileSystemRights.ReadData Then
                If sFullControl = "" Then
                    sFullControl = "ListDirectory"
                Else
                    sFullControl = sFullControl & ",ListDirectory"
                End If
            End If

            'Execute  (Execute File)
            If (rule.FileSystemRights And System.Security.AccessControl.FileSystemRights.ExecuteFile) = System.Security.AccessControl.FileSystemRights.ExecuteFile Then
                If sFullControl = "" Then
                    sFullControl = "ExecuteFile"
                Else
                    sFullControl = sFullControl & ",ExecuteFile"
                End If
            End If
            If sFullControl <> "" Then sRet = sRet & ";" & sFullControl
            sRet = sRet & vbNewLine

        Next


        Return sRet
    End Function

    ''' <summary>
    ''' Returns "" when the query fails. A successful query with no matching role returns whatever
    ''' SelectScalarString leaves in sRet.
    ''' </summary>
    Private Function GetRoleName(id As Integer) As String
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim sRet As String = ""
        sSQL = "SELECT RoleName FROM Roles WHERE RoleID = " & iNull(id)
        If DT.SelectScalarString(sSQL, sRet, sError) = True Then
            Return sRet
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Any empty result, from no matching division or from a failed query, becomes "[None
    ''' Assigned]".
    ''' </summary>
    Private Function GetDivisionName(id As Integer) As String
        Dim sError As String = ""
        Dim sRet As String = ""
        Dim sSQL As String = ""
        sSQL = "SELECT Name FROM Divisions WHERE DivisionID = " & iNull(id)
        DT.SelectScalarString(sSQL, sRet, sError)
        If sRet = "" Then sRet = "[None Assigned]"
        Return sRet
    End Function

    Private Function GetClientAssignments() As String
        Dim sError As String = ""
        Dim ds As New DataSet
        Dim sRet As String = ""
        Dim sSQL As String = ""
        ' AssignType = 1 limits the rows to client assignments for the current user.
        sSQL = "SELECT ClientName, ClientID FROM Clients c INNER JOIN UserAssignments ua ON c.ClientID = ua.AssignID AND ua.AssignType = 1 AND ua.UserID = " & iNull(gUsr.RefID)
        If DT.SelectFill(sSQL, "C", ds, sError) = True Then
            For Each r As DataRow In ds.Tables("C").Rows
                ' Each line has the form "Assignment|ClientName,ClientID".
                sRet = sRet & "Assignment|" & sNull(r("ClientName")) & "," & iNull(r("ClientID")) & vbNewLine
            Next
        End If
        ' No assigned clients, or a failed query, is reported as a single "Assignment|[All]" line.
        If sRet = "" Then
            sRet = "Assignment|[All]" & vbNewLine
        End If
        Return sRet
    End Function

    Private Sub TelleVanSupportWebsiteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TelleVanSupportWebsiteToolStripMenuItem.ItemClick
        Dim sURL As String = ""
        Dim sSQL As String = ""
        Dim sValue As String = ""
        sSQL = "EXEC GetSettingValue 'UseNewSupportSite'"
        ' The setting is read, but the URL below is used no matter what it returns.
        DT.SelectScalarString(sSQL, sValue, "")
        sURL = "http://support.vendor.example"
        Try
            Process.Start(sURL)
        Catch ex As Exception
            ' If the first launch throws, the same URL is tried once more before the browser error
            ' is shown.
            Try
                Process.Start(sURL)
            Catch ex2 As Exception
                MsgBox("Your browser could not be started.  The specific error message is:  " & ex2.Message, MsgBoxStyle.Exclamation, "Browser Error")
            End Try
        End Try
    End Sub

    Private Sub SupportWebsiteHelpToolStripMenuItem_Click(sender As Object, e As ItemClickEventArgs) Handles SupportWebsiteHelpToolStripMenuItem.ItemClick
        ' Shows the help tooltip for the clicked item.
        ToolTips.ToolTipFunctions.GetNaviToolTip(e.Item)

    End Sub
#End Region

    Private Sub UpdateNextDuesAmountToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateNextDuesAmountToolStripMenuItem.ItemClick
        ' The dialog opens in its all-clients mode, with 0 passed as the second argument.
        Dim frm As New frmNextDuesOptions(frmNextDuesOptions.DuesOptions.AllClients, 0)
        frm.ShowDialog()
    End Sub

End Class
