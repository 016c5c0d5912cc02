' Part of the main form that handles menu and toolbar commands: most handlers open a modal dialog,
' switch a named toolbox panel on the company or company-client admin view from the item's Checked
' state, or show and hide menu items based on settings and user lists. A second group of private
' helpers opens accounts-payable and central-disbursing dialogs and hands results back through
' ByRef parameters, setting them only on OK where the code checks the result. Invoice entry takes
' one of two paths, chosen by DT.UseNewAPProcess: the older invoice form, or a shared
' _apInvoiceEntry object. OpenNewInvoiceForm creates that object on first use, and the
' recurring-invoice, invoice-opening, GL viewer and background loaders all read it, so on the new
' path it must exist before they run. Three background-worker pairs load clients, GL accounts and
' cost centers into it, turn error-helper flags into exceptions that arrive as e.Error, and detach
' their own handlers when done.
Imports Caliber
Imports System.IO
Imports CalendarControl
Imports System.Reflection
Imports obs = Common_Objects
Imports App = Common_Objects.Application
Imports sttngs = Common_Objects.CommonFunctions
Imports DevExpress
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports NotesAndDocsExtractor.Forms
Imports System.Windows.Forms
Imports EmailFormsLibrary
Imports EmailLibrary
Imports APClasses
Imports APVendorManagement
Imports APVBCheckPrinting
Imports Serilog
Imports System.Linq

Namespace Global.Caliber
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Writes an embedded resource to the user settings folder under the same file name. The
    ''' resource name is gAppName, a dot, then prefix and source joined directly, so a prefix must
    ''' carry its own trailing dot; for example gAppName "App", prefix "Res." and source "a.xml"
    ''' read resource "App.Res.a.xml" and write gUserSettingsPath &amp; "a.xml". gUserSettingsPath
    ''' must likewise end with a separator.
    ''' </summary>
    Private Sub CopyFileFromSource(source As String, prefix As String)
        Try
            ' The old copy is removed before the resource is looked up, so when no resource
            ' matches, the file is gone and nothing replaces it.
            If File.Exists(gUserSettingsPath & source) Then File.Delete(gUserSettingsPath & source)

            ' GetManifestResourceStream returns Nothing rather than throwing when no resource has
            ' that name, which the next check relies on.
            Dim s As Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & "." & prefix & source)
            If s IsNot Nothing Then
                Dim fl As New FileStream(gUserSettingsPath & source, FileMode.Create)
                ' Copies one byte per iteration for s.Length iterations, so the stream must report
                ' its length, which embedded resource streams do.
                For i As Integer = 0 To s.Length - 1
                    fl.WriteByte(CType(s.ReadByte(), Byte))
                Next
                fl.Flush()
                fl.Close()
                fl.Dispose()
                fl = Nothing
                s.Flush()
                s.Close()
                s.Dispose()
                s = Nothing
            End If
        Catch ex As Exception
            ' Any failure, such as a locked target file or missing folder, is shown to the user
            ' and the method returns normally, so callers get no signal of whether the copy
            ' happened.
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the batch journal-entry dialog modally; OpenMultiJEsForm does the same for callers
    ''' outside the menu.
    ''' </summary>
    Private Sub tsbJournalEntriesBatch_Click(sender As Object, e As EventArgs) Handles tsbJournalEntriesBatch.ItemClick
        Dim f As New frmMultiJEs
        f.ShowDialog()
    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.ItemClick


    End Sub

    Private Sub ManageDefaultMailMatrixToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageDefaultMailMatrixToolStripMenuItem.ItemClick
        Dim dlg As New Common_Objects.frmMailingMatrixDefaults
        dlg.ShowDialog()
    End Sub

    Private Sub NotesAndDocsExtractorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotesAndDocsExtractorToolStripMenuItem.ItemClick
        ' The extractor receives the settings path and the current user's RefID from the shared
        ' globals.
        Dim f As New frmNADEMain(gUserSettingsPath, SharedObjects.Globals.gUsr.RefID)
        f.ShowDialog()
    End Sub

    Private Sub ChangeDXTheme_Click(sender As Object, e As EventArgs) Handles mniDevExpress_Style.DownChanged,
        mniDevExpress_Dark_Style.DownChanged,
        mniVS2010.DownChanged,
        mniSeven_Classic.DownChanged,
        mniOffice_2010_Blue.DownChanged,
        mniOffice_2010_Black.DownChanged,
        mniOffice_2010_Silver.DownChanged,
        mniOffice_2013.DownChanged,
        mniOffice_2013_Light_Gray.DownChanged,
        mniVisual_Studio_2013_Blue.DownChanged,
        mniVisual_Studio_2013_Light.DownChanged,
        mniVisual_Studio_2013_Dark.DownChanged,
        mniOffice_2016_Colorful.DownChanged,
        mniOffice_2019_White.DownChanged,
        mniWxi.DownChanged,
        mniMelribexCustomTheme.DownChanged,
        mniBezier.DownChanged,
        mniOffice_2016_Dark.DownChanged,
        mniLiquid_Sky.DownChanged,
        mniLondon_Liquid_Sky.DownChanged,
        mniGlass_Oceans.DownChanged,
        mniStardust.DownChanged,
        mniXmas_2008_Blue.DownChanged,
        mniValentine.DownChanged,
        mniMcSkin.DownChanged,
        mniSummer_2008.DownChanged,
        mniPumpkin.DownChanged,
        mniDark_Side.DownChanged,
        mniSpringtime.DownChanged,
        mniFoggy.DownChanged,
        mniHigh_Contrast.DownChanged,
        mniSeven.DownChanged,
        mniSharp.DownChanged,
        mniSharp_Plus.DownChanged,
        mniThe_Asphalt_World.DownChanged,
        mniWhiteprint.DownChanged,
        mniCaramel.DownChanged,
        mniLilian.DownChanged,
        mniiMaginary.DownChanged,
        mniBlack.DownChanged,
        mniOffice_2007_Blue.DownChanged,
        mniOffice_2007_Black.DownChanged,
        mniOffice_2007_Silver.DownChanged,
        mniOffice_2007_Green.DownChanged,
        mniOffice_2007_Pink.DownChanged,
        mniBlue.DownChanged,
        mniDarkroom.DownChanged,
        mniBlueprint.DownChanged,
        mniMetropolis_Dark.DownChanged,
        mniMetropolis.DownChanged,
        bbiCaliberDefaultTheme.DownChanged,
        tsbMoneyTwins.DownChanged
        ' One handler serves every theme item. DownChanged fires both when an item is pressed and
        ' when it is released, so only the item whose Down is now True applies its theme; its Tag
        ' holds the theme name passed to ChangeTheme with False as the second argument. Any
        ' exception, including a NullReferenceException from an item with no Tag, is discarded, so
        ' such an item does nothing.
        Try
            If TypeOf (sender) Is DevExpress.XtraBars.BarButtonItem AndAlso CType(sender, BarButtonItem).Down Then
                ChangeTheme(CType(sender, BarItem).Tag.ToString, False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BackgroundWorker4_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork

    End Sub

    ''' <summary>
    ''' Resets saved grid layouts by deleting every file in the ViewSettings folder under the
    ''' roaming application-data directory, but only after the user answers Yes.
    ''' </summary>
    Private Sub ClearDXGridEditColumnSettings()
        Try
            Dim userChoice As DialogResult = MessageBox.Show("Are you sure you wish to restore these settings to their default values?", "Restore Default Column Headers", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If (userChoice = DialogResult.Yes) Then
                ' GetFiles lists only the folder's top-level files, so subfolders and their
                ' contents are left in place.
                Dim appDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Telmevia\ViewSettings\"
                If Directory.Exists(appDataPath) Then
                    For Each Item As String In Directory.GetFiles(appDataPath)
                        ' With AllDialogs the shell may show its own progress and confirmation
                        ' dialogs and moves each file to the Recycle Bin; if the user cancels, an
                        ' OperationCanceledException ends the loop and is shown by the Catch
                        ' below, leaving the remaining files.
                        My.Computer.FileSystem.DeleteFile(Item, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.SendToRecycleBin)
                    Next
                End If
                ' Reruns the login handler with empty EventArgs only while a user is logged in;
                ' with nobody logged in the deletion stands alone and nothing is reloaded.
                If gUserLoggedIn Then LoginToolStripMenuItem_Click(Me, EventArgs.Empty)
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub mniDeleteColumnSettings_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mniDeleteColumnSettings.ItemClick
        ClearDXGridEditColumnSettings()
    End Sub

    Private Sub bbiValidationSetup_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiValidationSetup.ItemClick
        ' The custom-outputs dialog gets the same connection string, URL, connection type and user
        ' RefID that the AP forms below use.
        Dim _UI As New UtilityForms.frmCustomOutputs(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
        _UI.ShowDialog()
    End Sub

    Private Sub mniAccountingSetupToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles mniAccountingSetupToolStripMenuItem.DropDownOpening
        ' Checked each time the menu opens, so changes to authUsers apply without a restart. The
        ' Windows user name is lower-cased before the lookup, so authUsers is expected to hold
        ' lower-case names.
        If authUsers.Contains(My.User.Name.ToLower) Then
            bbiValidationSetup.Visibility = BarItemVisibility.Always
        Else
            bbiValidationSetup.Visibility = BarItemVisibility.Never
        End If
    End Sub

    Private Sub mniAccountingSetupToolStripMenuItem_Popup(sender As Object, e As EventArgs) Handles mniAccountingSetupToolStripMenuItem.Popup
    End Sub

    ''' <summary>
    ''' The panel name is passed as a literal, and every CompMgmt handler below does the same with
    ''' its own name, so these strings must stay in step with the names ToggleToolbox accepts.
    ''' </summary>
    Private Sub CompMgmtBillingToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtBillingToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Billing Records", CompMgmtBillingToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtBillingMatrixToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtBillingMatrixToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Billing Matrix", CompMgmtBillingMatrixToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtBillingMatrixTemplateToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtBillingMatrixTemplateToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Billing Matrix Template", CompMgmtBillingMatrixTemplateToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtChartOfAccountsToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtChartOfAccountsToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Chart Of Accounts", CompMgmtChartOfAccountsToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtPostingCodesToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtPostingCodesToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Posting Codes", CompMgmtPostingCodesToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtCostCentersToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtCostCentersToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Cost Centers", CompMgmtCostCentersToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtDocumentsToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtDocumentsToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Documents", CompMgmtDocumentsToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtNotesToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtNotesToolStripMenuItem.ItemClick
        mAdmin.uCompany.ToggleToolbox("Notes", CompMgmtNotesToolStripMenuItem.Checked)
    End Sub

    Private Sub CompMgmtReportingToolStripMenuItem2_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtReportingToolStripMenuItem2.ItemClick
        mAdmin.uCompany.ToggleToolbox("Reporting", CompMgmtReportingToolStripMenuItem2.Checked)
    End Sub

    Private Sub CompMgmtTransactionAccountsToolStripMenuItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles CompMgmtTransactionAccountsToolStripMenuItem1.ItemClick
        ' Timing wrapper: Enter logs the call with its arguments and a label, Fault logs any
        ' exception before it is rethrown, and Finally logs elapsed milliseconds under the same
        ' label whether or not the toggle failed. Each MethodInfo is looked up by name and exact
        ' parameter types, so renaming this method or changing its parameters makes GetMethod
        ' return Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmMain).GetMethod("CompMgmtTransactionAccountsToolStripMenuItem1_ItemClick",
                                                    Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                    Nothing, {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), "Corporate Accounting Dashboard.Transaction Accounts", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            mAdmin.uCompany.ToggleToolbox("Transaction Accounts", CompMgmtTransactionAccountsToolStripMenuItem1.Checked)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmMain).GetMethod("CompMgmtTransactionAccountsToolStripMenuItem1_ItemClick",
                                                    Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                    Nothing, {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), ex)
            ' Throw without an argument keeps the original stack trace and lets the exception
            ' continue past the logging.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmMain).GetMethod("CompMgmtTransactionAccountsToolStripMenuItem1_ItemClick",
                                                    Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                                    Nothing, {GetType(Object), GetType(ItemClickEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Wired to mniMCBBillingTypes even though its own name is spelled differently; the Handles
    ''' clause, not the method name, decides which item triggers it.
    ''' </summary>
    Private Sub mniCMBBillingTypes_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mniMCBBillingTypes.ItemClick

        mAdmin.uCompany.ToggleToolbox("Billing Types", mniMCBBillingTypes.Checked)
    End Sub

    Private Sub bbiAPPaymentAccounts_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiAPPaymentAccounts.ItemClick
        Dim dlg As New frmAPPaymentAccounts
        dlg.ShowDialog()
    End Sub

    Private Sub barSupportHelp_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barSupportHelp.ItemClick
        Dim _URL As String = ""

        _URL = "http://support.vendor.example"

        Try
            ' Opens the support site in the default browser through the shell.
            Process.Start(_URL)
        Catch ex As System.Exception
            ' A failed first start is tried once more with the same address; only a second failure
            ' reaches the user, with that second exception's message.
            Try
                Process.Start(_URL)
            Catch ex3 As System.Exception
                MsgBox("Your browser could not be started.  The specific error message is:  " & ex3.Message, MsgBoxStyle.Exclamation, "Browser Error")
                Exit Sub
            End Try
        End Try
    End Sub

    Private Sub bbiClientList_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiClientList.ItemClick
        ' Same toggle pattern for the corporate client list panel on the company view.
        mAdmin.uCompany.ToggleToolbox("Corporate Client List", bbiClientList.Checked)
    End Sub

    ''' <summary>
    ''' Sets the transition-email button from a setting value and reports success through the return
    ''' value and erMsg. The button is hidden first and shown only for exactly "1": Nothing or ""
    ''' returns False and leaves it hidden, "1" shows it and returns True, and any other value such
    ''' as "0" or "true" returns True with the button still hidden. erMsg is written only when an
    ''' exception occurs.
    ''' </summary>
    Private Function ShowTransitionEmailButton(settingValue As String, ByRef erMsg As String) As Boolean

        Try

            btnTransition.Visibility = BarItemVisibility.Never

            If String.IsNullOrEmpty(settingValue) Then
                Return False
            ElseIf settingValue = "1" Then
                btnTransition.Visibility = BarItemVisibility.Always
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try


        Return True

    End Function

    ''' <summary>
    ''' Sends a message to the transition team, either through the built-in email form or,
    ''' otherwise, through a mailto link in the default mail client.
    ''' </summary>
    Private Sub btnTransition_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnTransition.ItemClick
        Dim useEmailBeta As Boolean = False
        Dim uC As New UserLibrary.User
        Dim msg As String = ""

        ' And, unlike AndAlso, evaluates all three operands, so IsEmailBeta and
        ' UseDefaultEmailClient are called whatever useEmailBeta holds.
        If useEmailBeta And Email.IsEmailBeta(cp) And Not uC.UseDefaultEmailClient(cp, SharedObjects.Globals.gUsr.RefID, msg) Then

            ' This form's subject carries the current management company's name; the mailto
            ' fallback below has a fixed subject without it.
            Dim _eF As New EmailFormsLibrary.Forms.frmMain("Transition Team <transition@vendor.example>", Nothing, cp, Nothing, False, Nothing, "ATTN: Transition Team - " & gMgmtCO.Name, "", False, -1, 0, Nothing)
            _eF.Show()
        Else
            Try
                ' Spaces in the recipient are written as %20 so the shell gets one well-formed
                ' URI; when no mail client is registered, Process.Start throws and the user is
                ' told where to write instead.
                System.Diagnostics.Process.Start("mailto:" & "Transition%20Team<transition@vendor.example>" & "?Subject=" & "ATTN: Transition Team")
            Catch ex As Exception
                MsgBox("Your email client failed to start, please send correspondence to support@vendor.example", MsgBoxStyle.Information, gBrandName)
            End Try
        End If
    End Sub

    Private Sub MasterAPWorkflowToolStripMenuItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles MasterAPWorkflowToolStripMenuItem.ItemClick
        Dim _ConnectionString As String = DT.ConnectionString
        Dim _URL As String = DT.URL
        Dim _ConnectionType As Integer = DT.ConnectionType

        ' The workflow master form receives the data connection plus the current user's ID,
        ' credentials and display name.
        Dim dlg As New APForms.Forms.frmAPWorkFlowMaster(_ConnectionString, _URL, _ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)

        dlg.ShowDialog()

    End Sub

    Private Sub bbiMCBCAcctSumm_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles bbiMCBCAcctSumm.ItemClick
        ' The company-client view has its own set of toolbox panels; these bbiMCBC handlers drive
        ' it as the CompMgmt handlers drive the company view, though two are named CheckedChanged
        ' while wired to ItemClick.
        mAdmin.uCompanyClient.ToggleToolbox("Accounting Summary", bbiMCBCAcctSumm.Checked)
    End Sub

    Private Sub bbiMCBCClientList_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles bbiMCBCClientList.ItemClick
        mAdmin.uCompanyClient.ToggleToolbox("Client List", bbiMCBCClientList.Checked)
    End Sub

    Private Sub bbiMCBCBillMatrix_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiMCBCBillMatrix.ItemClick
        mAdmin.uCompanyClient.ToggleToolbox("Billing Matrix", bbiMCBCBillMatrix.Checked)
    End Sub

    Private Sub bbiMCBCContacts_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiMCBCContacts.ItemClick
        mAdmin.uCompanyClient.ToggleToolbox("Contacts", bbiMCBCContacts.Checked)
    End Sub

    Private Sub ViewOutstandingCharges_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ViewOutstandingCharges.ItemClick
        mAdmin.uCompany.ToggleToolbox("Outstanding Charges", ViewOutstandingCharges.Checked)
    End Sub

    Private Sub ViewOutstandingCharges_DownChanged(sender As Object, e As ItemClickEventArgs) Handles ViewOutstandingCharges.DownChanged
    End Sub

    Private Sub barViewEmailBounceReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barViewEmailBounceReport.ItemClick
        ' Boolean.Parse accepts only "True" or "False" in any letter case and throws on anything
        ' else; the admin popup below hides this item unless the setting parses as True.
        If Boolean.Parse(obs.CommonFunctions.GetSetting("email_bounce_report")) = True Then
            Dim er As New EmailFormsLibrary.Classes.Reports
            Dim erMsg As String = ""

            ' FailureReport signals failure by returning False and may fill erMsg; the text is
            ' appended to the message only when it is not empty.
            If Not er.FailureReport(gMgmtCO.CustomerID, erMsg) Then
                MessageBox.Show("There was an error generating the requested Bounce Report." & If(String.IsNullOrEmpty(erMsg), "", "  The error was:  " & erMsg), "Report Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the setting each time the admin menu is about to open, so a changed value takes
    ''' effect on the next popup. Nothing or empty hides the item; a value other than True or False
    ''' makes Boolean.Parse throw out of this handler.
    ''' </summary>
    Private Sub AdminMenuPopup_BeforePopup(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles AdminMenuPopup.BeforePopup

        Dim s = obs.CommonFunctions.GetSetting("email_bounce_report")
        If Not String.IsNullOrEmpty(s) Then
            ' IIf evaluates both branches and returns Object, which is converted back to
            ' BarItemVisibility on assignment.
            barViewEmailBounceReport.Visibility = IIf(Boolean.Parse(s) = True, BarItemVisibility.Always, BarItemVisibility.Never)
        Else
            barViewEmailBounceReport.Visibility = BarItemVisibility.Never
        End If

    End Sub

    Private Sub AccountingMainToolStripMenuItem_DownChanged(sender As Object, e As ItemClickEventArgs) Handles AccountingMainToolStripMenuItem.DownChanged
    End Sub
    ''' <summary>
    ''' On the older path a new frmInvoiceEntry replaces fInvEntry and is shown without blocking;
    ''' gGuid and iClientID are not used there. On the new path the shared _apInvoiceEntry is built
    ''' once from the current connection and user, and Reset runs every time before the modal form
    ''' opens, including right after creation.
    ''' </summary>
    Private Sub OpenNewInvoiceForm(gGuid As System.Guid, Optional iClientID As Integer = 0)
        'Based on the setting that determines whether to use the new process, open 0 and call new process 
        If Not DT.UseNewAPProcess Then
            'Try to open new invoice entry at index 0 of the loaded clients collection
            fInvEntry = New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, gUsr, False, Nothing)

            fMain.fInvEntry.Show()
            fMain.fInvEntry.BringToFront()
        Else
            ' Created only when missing and never replaced in this method, so an existing instance
            ' keeps the connection and user values it was built with.
            If _apInvoiceEntry Is Nothing Then
                _apInvoiceEntry = New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
            End If

            _apInvoiceEntry.Reset()


            ' gGuid and iClientID, 0 when omitted, are passed through to the form.
            Dim _apInvoiceEntryForm = New APForms.Forms.frmAPInvoiceEntry(_apInvoiceEntry, gGuid, iClientID)
            _apInvoiceEntryForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a GL account and returns its ID through iAccountID. The viewer is built
    ''' on _apInvoiceEntry when that exists and with no arguments otherwise. oAccount must be a
    ''' Common_Objects.Account or Nothing, since the implicit conversion throws for any other type.
    ''' </summary>
    Private Sub GetAccountIDFromGlViewer(oAccount As Object, ByRef iAccountID As Integer)

        Dim f As frmGLViewer
        If Not _apInvoiceEntry Is Nothing Then
            f = New frmGLViewer(_apInvoiceEntry)
        Else
            f = New frmGLViewer
        End If
        Dim acct As Common_Objects.Account = oAccount

        Dim mCl As Common_Objects.Client
        mCl = New Common_Objects.Client(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
        ' The viewer is loaded with a Client whose ID is -1 and whose name, legal name and code
        ' are set here rather than read from the data source.
        mCl.ClientID = -1
        mCl.Name = "Central Dispursing"
        mCl.LegalName = mCl.Name
        mCl.Code = "CD"

        f.LoadForm(acct, mCl, False, fMain.Location, fMain.Size)

        f.ShowDialog()
        ' Read after the dialog closes whatever button ended it, so a cancel still returns the
        ' viewer's current account ID.
        iAccountID = f.Account.AccountID
    End Sub

    ''' <summary>
    ''' iDialogResult receives the dialog result as an Integer, and arSelectedPayments is replaced
    ''' only on OK; otherwise the caller's list is left as it was. ds is ByRef but never reassigned
    ''' here.
    ''' </summary>
    Private Sub GetSelectedPaymentsFromPostedTransfersForm(ByRef iDialogResult As Integer, ByRef arSelectedPayments As ArrayList, ByRef ds As DataSet)
        Dim f As New frmPostedTransfers(ds)
        iDialogResult = f.ShowDialog
        If iDialogResult = DialogResult.OK Then
            arSelectedPayments = f.SelectedPayments
        End If
    End Sub

    Private Sub NeedReloadForProcessedTransfers(ByRef bNeedReload As Object)
        ' bNeedReload receives the viewer's NeedReload flag after the dialog closes, whatever
        ' result it closed with.
        Dim f As New frmCDPaymentViewer
        f.ShowDialog()
        bNeedReload = f.NeedReload
    End Sub

    Private Sub OpenPriorReconReports(iAccountID As Integer)
        Dim f As New frmPriorReconReports(iAccountID)
        f.ShowDialog()
    End Sub

    Private Sub ReconcileCDTransactions(iAccountID As Integer, iBankID As Integer, iClientID As Integer, sClientName As String, sAccountNumber As String, sBankName As String, ByRef iDialogResult As Integer)
        ' The names and account number go to the form alongside the IDs, and the dialog result
        ' comes back in iDialogResult.
        Dim f As New frmReconciliation(iAccountID, iBankID, iClientID, sClientName, sAccountNumber, sBankName)
        iDialogResult = f.ShowDialog()
    End Sub

    ''' <summary>
    ''' On OK both the payment date and the selected payments are returned; on any other result
    ''' dtPaymentDate and arSelectedPayments keep the caller's values, so callers should check
    ''' iDialogResult before using them.
    ''' </summary>
    Private Sub OpenCDPaymentForm(ByRef ds As DataSet, ByRef arSelectedPayments As ArrayList, ByRef dtPaymentDate As Date, ByRef iDialogResult As Integer)
        Dim f As New frmCDPayments(ds)
        iDialogResult = f.ShowDialog
        If iDialogResult = DialogResult.OK Then
            dtPaymentDate = f.PaymentDate
            arSelectedPayments = f.SelectedPayments
        End If
    End Sub

    Private Sub OpenCheckReprintsForm(arPayments As ArrayList, arAppliedPayments As ArrayList, arAccounts As ArrayList, ByRef arSelected As ArrayList, ByRef iDialogResult As Integer)
        ' arSelected is overwritten with the form's SelectedIndeces only when the dialog ends with
        ' OK.
        Dim f As New frmCheckReprints(arPayments, arAppliedPayments, arAccounts)
        iDialogResult = f.ShowDialog()
        If iDialogResult = DialogResult.OK Then
            arSelected = f.SelectedIndeces
        End If
    End Sub

    ''' <summary>
    ''' On OK three results come back together: transfer objects, transfer date and report HTML; on
    ''' any other result none of them is touched.
    ''' </summary>
    Private Sub OpenCDTransferPreviewForm(ds As DataSet, iGLExpenseAccountID As Integer, ByRef arTransferObjects As ArrayList, ByRef dtTransferDate As Date, ByRef iDialogResult As Integer, ByRef sReportHTML As String)
        Dim f As New frmCDTransferPreview(ds, iGLExpenseAccountID)
        iDialogResult = f.ShowDialog()
        If iDialogResult = DialogResult.OK Then
            arTransferObjects = f.TransferObjects
            dtTransferDate = f.TransferDate
            sReportHTML = f.ReportHTML
        End If
    End Sub

    ''' <summary>
    ''' These small openers show a modal form and return when it closes, passing nothing in and
    ''' nothing back.
    ''' </summary>
    Private Sub OpenCDReportsForm()
        Dim f As New frmCDReports
        f.ShowDialog()
    End Sub

    Private Sub OpenCDVendorClientAccountNumbersForm()
        Dim f As New frmCDVendorClientAccountNumbers
        f.ShowDialog()
    End Sub

    Private Sub OpenCentralDisbursementSettingsForm()
        Dim f As New frmCentralDisbursingSettings
        f.ShowDialog()
    End Sub

    Private Sub OpenMultiJEsForm()
        Dim f As New frmMultiJEs
        f.ShowDialog()
    End Sub

    Private Sub bbiNewCentralDispersing_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiNewCentralDispersing.ItemClick
        ' The newer central-disbursing form comes from a separate library and is opened without
        ' arguments.
        Dim f As New APVBCentralDispersing.frmCentralDisbursing()
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Converts the Integer basis to the AccountingBasis enum and asks for a void date and reason.
    ''' Unlike the other helpers, the date and text are copied back whatever the dialog result, so a
    ''' cancelled dialog still overwrites dtVoidDate and sReasonText. CType to an enum accepts any
    ''' Integer, even one with no named member.
    ''' </summary>
    Private Sub OpenVoidInvoiceReasonForm(iAPBasis As Integer, ByRef dtVoidDate As DateTime, ByRef sReasonText As String, ByRef iDialogResult As Integer)
        Dim _eBasis As AlmeVo.Enums.AccountingBasis = CType(iAPBasis, AlmeVo.Enums.AccountingBasis)

        Dim f As New APVBCheckPrinting.frmReason(APVBCheckPrinting.frmReason.ReasonCodes.Void_New_Entry, _eBasis)
        iDialogResult = f.ShowDialog()
        dtVoidDate = f.SelectedDate
        sReasonText = f.ReasonText
    End Sub

    ''' <summary>
    ''' On the older path oInvoice and gGuid are ignored and a blank older form opens, as in
    ''' OpenNewInvoiceForm. On the new path oInvoice is assigned to the shared _apInvoiceEntry and
    ''' the form opens modally without calling Reset first.
    ''' </summary>
    Public Sub OpenRecurringInvoice(oInvoice As Object, gGuid As System.Guid)
        'Based on the setting that determines whether to use the new process, open 0 and call new process 
        If Not DT.UseNewAPProcess Then
            'Try to open new invoice entry at index 0 or the loaded clients collection
            fInvEntry = New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, gUsr, False, Nothing)

            fMain.fInvEntry.Show()
            fMain.fInvEntry.BringToFront()
        Else
            _apInvoiceEntry.Invoice = oInvoice
            Dim _apInvoiceEntryForm = New APForms.Forms.frmAPInvoiceEntry(_apInvoiceEntry, gGuid)
            _apInvoiceEntryForm.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Opens an existing invoice by ID on the new path only; with UseNewAPProcess off it returns
    ''' without doing anything, and with no _apInvoiceEntry yet it throws so the caller can report
    ''' it.
    ''' </summary>
    Private Sub OpenInvoiceEntryForm(iInvoiceID As Integer, gGuid As System.Guid)
        If DT.UseNewAPProcess Then
            If Not _apInvoiceEntry Is Nothing Then
                Dim _apInvoiceEntryForm = New APForms.Forms.frmAPInvoiceEntry(_apInvoiceEntry, gGuid, False, iInvoiceID)
                _apInvoiceEntryForm.ShowDialog()
            Else
                Throw New Exception("Cannot open invoice because the application is unavailable (null).")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as OpenInvoiceEntryForm but also reports the dialog result; iDialogResult stays
    ''' unchanged when the new process is off.
    ''' </summary>
    Private Sub OpenInvoiceEntryFormAsDialog(iInvoiceID As Integer, gGuid As System.Guid, ByRef iDialogResult As Integer)
        If DT.UseNewAPProcess Then
            If Not _apInvoiceEntry Is Nothing Then
                Dim _apInvoiceEntryForm = New APForms.Forms.frmAPInvoiceEntry(_apInvoiceEntry, gGuid, False, iInvoiceID)
                iDialogResult = _apInvoiceEntryForm.ShowDialog()
            Else
                Throw New Exception("Cannot open invoice because the application is unavailable (null).")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads clients into the shared _apInvoiceEntry on a worker thread. These handlers have no
    ''' Handles clause, so they run only while attached with AddHandler; the completed handler
    ''' removes both. LoadClients reports failure through errHelper instead of throwing, so
    ''' SomethingWrong is turned into an exception, which BackgroundWorker catches and passes to
    ''' RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoadClients_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim errHelper As New Abstracts.General.ErrorHelperABS
        If _apInvoiceEntry Is Nothing Then
            Throw New Exception("Cannot open invoice because the application is unavailable (null).")
        End If

        Try
            _apInvoiceEntry.LoadClients(errHelper)
            If errHelper.SomethingWrong Then
                Throw New Exception(errHelper.Message)
            End If

        Catch ex As Exception
            ' Rethrows unchanged, so the exception reaches e.Error exactly as raised.
            Throw
        End Try
    End Sub

    Private Sub bwLoadClients_RunWorkderCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' RemoveHandler with a new delegate works because delegates to the same method on the same
        ' instance compare equal; removing both means a later AddHandler does not leave two
        ' subscriptions running the load twice.
        RemoveHandler bwLoadClients.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf bwLoadClients_DoWork)
        RemoveHandler bwLoadClients.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadClients_RunWorkderCompleted)
        ' Only failures are reported; a successful load shows nothing.
        If e.Error IsNot Nothing Then MessageBox.Show("The clients could not be loaded.  " & e.Error.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Same pattern as the client loader, for GL accounts: a missing _apInvoiceEntry or an
    ''' errHelper failure ends up in e.Error.
    ''' </summary>
    Private Sub bwLoadAccounts_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim errHelper As New Abstracts.General.ErrorHelperABS
        If _apInvoiceEntry Is Nothing Then
            Throw New Exception("Cannot open invoice because the application is unavailable (null).")
        End If
        Try
            _apInvoiceEntry.LoadGLAccounts(errHelper)
            If errHelper.SomethingWrong Then
                Throw New Exception(errHelper.Message)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub bwLoadAccounts_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Same detach-then-report step as the client loader, with a GL-specific message.
        RemoveHandler bwLoadAccounts.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf bwLoadAccounts_DoWork)
        RemoveHandler bwLoadAccounts.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadAccounts_RunWorkerCompleted)
        If e.Error IsNot Nothing Then MessageBox.Show("The GL accounts could not be loaded.  " & e.Error.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    ''' <summary>
    ''' Same pattern again, for cost centers.
    ''' </summary>
    Private Sub bwLoadCostCenters_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim errHelper As New Abstracts.General.ErrorHelperABS
        If _apInvoiceEntry Is Nothing Then
            Throw New Exception("Cannot open invoice because the application is unavailable (null).")
        End If
        Try
            _apInvoiceEntry.LoadCostCenters(errHelper)
            If errHelper.SomethingWrong Then
                Throw New Exception(errHelper.Message)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub bwLoadCostCenters_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Detaches both cost-center handlers before reporting any error, as the other completed
        ' handlers do.
        RemoveHandler bwLoadCostCenters.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf bwLoadCostCenters_DoWork)
        RemoveHandler bwLoadCostCenters.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadCostCenters_RunWorkerCompleted)
        If e.Error IsNot Nothing Then MessageBox.Show("The cost centers could not be loaded.  " & e.Error.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
End Namespace
