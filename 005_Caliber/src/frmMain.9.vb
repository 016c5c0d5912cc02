' These are the main form's handlers for the Client and Lockbox menus. Client items either open
' the master chart-of-accounts and posting-code dialogs or show and hide panels on the open client
' view (mAdmin.uClient). The Lockbox drop-down is rebuilt from two sources: the lockbox import
' definitions in the database and the active scheduled lockbox jobs from the Task Agent service.
' Each generated item stores its DataRow or ScheduledJob in Tag, and its click handler reads that
' back. A manual import runs in this order: a duplicate-risk warning, the bank's import process,
' file selection, loading and enrichment of the source rows, an optional preview, and finally
' PostLockbox.
Imports System.Data.SqlClient
Imports System.Reflection
Imports DevExpress.XtraBars
Imports AlmeVo
Imports Caliber.TaskAgent.Models

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Client Tab "
    ''' <summary>
    ''' Builds the master chart-of-accounts form, calls LoadForm with Nothing, then shows it
    ''' modally, so the menu is blocked until the dialog closes.
    ''' </summary>
    Private Sub MasterChartOfAccountsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterChartOfAccountsToolStripMenuItem.ItemClick
        Dim fClientChartOfAccounts As New frmMasterChartOfAccounts(True)

        fClientChartOfAccounts.LoadForm(Nothing)

        fClientChartOfAccounts.ShowDialog()
    End Sub

    Private Sub MasterPostingCodesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterPostingCodesToolStripMenuItem.ItemClick
        Dim fMasterPostingCodes As New Caliber.frmDXMasterPostingCodes()

        fMasterPostingCodes.ShowDialog()
    End Sub

    ''' <summary>
    ''' DownChanged fires both when the button is pressed and when it is released, so passing
    ''' Checked makes the "Chart of Accounts" panel follow the button. Nothing happens while no
    ''' client view is loaded.
    ''' </summary>
    Private Sub ClientChartOfAccountsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientChartOfAccountsToolStripMenuItem.DownChanged
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Chart of Accounts", ClientChartOfAccountsToolStripMenuItem.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Works like the chart-of-accounts toggle, but drives the "Posting Codes" panel of the open
    ''' client view.
    ''' </summary>
    Private Sub ClientPostingCodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientPostingCodesToolStripMenuItem.DownChanged
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Posting Codes", ClientPostingCodesToolStripMenuItem.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Works like the other toggles, driving the "Billing Records" panel from the button's checked
    ''' state.
    ''' </summary>
    Private Sub ClientBillingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientBillingToolStripMenuItem.DownChanged
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Billing Records", ClientBillingToolStripMenuItem.Checked)
        End If
    End Sub


#End Region

#Region " Lockbox Tab "

    Private Sub mniManageLockbox_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Drives the "Cost Centers" panel of the open client view in the same way as the Client tab
    ''' toggles.
    ''' </summary>
    Private Sub CostCentersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CostCentersToolStripMenuItem.DownChanged
        If mAdmin.uClient IsNot Nothing Then
            mAdmin.uClient.ToggleToolbox("Cost Centers", CostCentersToolStripMenuItem.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole Lockbox drop-down every time it opens. Because mDTLBTypes is set to
    ''' Nothing first, the If below is always taken and the list reflects the database and the Task
    ''' Agent at that moment.
    ''' </summary>
    Private Sub LockboxToolStripMenuItem_DropDownOpening(sender As Object, e As EventArgs) Handles LockboxToolStripMenuItem.DropDownOpening
        Try
            Dim xPath As String = ""
            Dim lSQL As String = ""
            'If the datatable does not already exist then attempt to read
            'the different lockbox types from the system
            mDTLBTypes = Nothing
            If mDTLBTypes Is Nothing Then
                ' On failure SelectFillTable returns False and leaves the reason in xPath, which
                ' is shown before the menu is left as it was.
                lSQL = "EXEC LoadLockboxImports " & xNullFunctions.iNull(DataImport.ImportTypes.Lockbox, 1, True)
                If Not DT.SelectFillTable(lSQL, mDTLBTypes, xPath, "") Then
                    MsgBox(xPath, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                ' Before the links are cleared, both possible click handlers are detached and
                ' every old item is removed from BarManager1 and disposed. Without this, each
                ' opening would leave orphaned items and stacked handlers in the bar manager. Each
                ' link is cast to BarButtonItemLink, so a link of another type would throw and end
                ' up in the Catch below.
                Dim oldItems As New List(Of BarItem)
                For Each link As Object In LockboxToolStripMenuItem.ItemLinks
                    RemoveHandler DirectCast(link, BarButtonItemLink).Item.ItemClick, New DevExpress.XtraBars.ItemClickEventHandler(AddressOf LockBoxMenuItemClick)
                    RemoveHandler DirectCast(link, BarButtonItemLink).Item.ItemClick, New DevExpress.XtraBars.ItemClickEventHandler(AddressOf TaskAgentLockboxMenuItemClick)
                    oldItems.Add(DirectCast(link, BarButtonItemLink).Item)
                Next

                LockboxToolStripMenuItem.ItemLinks.Clear()
                LockboxToolStripMenuItem.DropDownItems.Clear()
                For Each oldItem As BarItem In oldItems
                    Me.BarManager1.Items.Remove(oldItem)
                    oldItem.Dispose()
                Next

                'Now that we have the import types from the table then create a toolstrip
                For Each row As DataRow In mDTLBTypes.Select("", "ImportDefinitionID DESC")
                    Dim mnu As New BarButtonItem(Me.BarManager1, xNullFunctions.sNull(row("DefinitionName"), 0, True))
                    LockboxToolStripMenuItem.ItemLinks.Add(mnu)
                    mnu.Tag = row

                    AddHandler mnu.ItemClick, New ItemClickEventHandler(AddressOf LockBoxMenuItemClick)
                Next

                'connect to the task agent service to retrieve scheduled jobs
                Dim customerId = Common_Objects.CommonFunctions.GetMgmtCoSetting(DT).CustomerId
                Dim integrationPartner = Common_Objects.CommonFunctions.GetIntegrationPartner(3)
                Dim taskAgentClient = New TaskAgent.TaskAgentClient(integrationPartner.BaseUrl, integrationPartner.Token)

                'for each job marked with a type of "ProcessLockboxTransactions" add to the ui list
                Dim jobs = From j In taskAgentClient.GetScheduledJobs(customerId) Where j.JobType = "ProcessLockboxTransactions" And j.IsDeleted = False And j.Inactive = False
                For Each job As ScheduledJob In jobs
                    Dim mnu As New BarButtonItem(Me.BarManager1, $"{job.Name}")
                    LockboxToolStripMenuItem.ItemLinks.Add(mnu)
                    mnu.Tag = job

                    AddHandler mnu.ItemClick, New ItemClickEventHandler(AddressOf TaskAgentLockboxMenuItemClick)
                Next
            End If

        Catch ex As Exception
            MsgBox("Unable to retrieve import list from the Task Agent service. " & ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try


    End Sub

    ''' <summary>
    ''' Opens the import form for a scheduled Task Agent job. It takes the file template from the
    ''' job's first configuration, so a job with no configurations or no Lockbox section throws.
    ''' Such an exception is logged as a fault and rethrown, and the Finally always logs the elapsed
    ''' time.
    ''' </summary>
    Private Sub TaskAgentLockboxMenuItemClick(sender As Object, e As ItemClickEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", New Object() {sender, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try
            'obtain the schedule job and associated lockbox configuration
            Dim job = DirectCast(e.Item.Tag, ScheduledJob)
            Dim jobId = job.ScheduledJobId
            Dim fileTemplateId = job.JobConfigurations(0).Lockbox.FileTemplateId

            Using fLockbox As New frmImportLockboxFile(jobId, fileTemplateId)
                fLockbox.ShowDialog()
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the stored procedure whether the bank runs lockbox as a scheduled auto task. b starts
    ''' as False and is filled by SelectScalarObject. LockBoxMenuItemClick uses the result to warn
    ''' before a manual import.
    ''' </summary>
    Private Function ThisBankIsUsingTheAutoLockboxScheduledTaskFeature(BankID As Integer) As Boolean
        Dim b As Boolean = False
        Dim xPath As String = ""
        Dim lSQL As String = ""

        lSQL = "EXEC ThisBankIsUsingTheAutoLockboxScheduledTaskFeature " & xNullFunctions.iNull(BankID, 1, True)
        DT.SelectScalarObject(lSQL, b, "b", xPath)
        Return b
    End Function

    ''' <summary>
    ''' Runs a manual lockbox import for the bank definition stored in the clicked item's Tag. The
    ''' inner Catch shows any failure to the user, so errors inside it do not reach the outer Fault
    ''' log. Every exit, including each Exit Sub, still passes through the Finally that logs the
    ''' elapsed time.
    ''' </summary>
    Private Sub LockBoxMenuItemClick(ByVal sender2 As Object, ByVal e As ItemClickEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", New Object() {sender2, e}, False)
        Dim timer = System.Diagnostics.Stopwatch.StartNew()
        Try

            Dim xPath As String = ""
            Dim lSQL As String = ""
            Dim mvarImport As DataImport.Import
            Dim dtImportData As DataTable
            Dim lBankRow As DataRow = Nothing
            Dim postDate As Date
            Dim lBankID As Integer

            Try
                mvarImport = New DataImport.Import(gCore)
                dtImportData = Nothing

                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Cursor.Show()

                lBankRow = Nothing

                ' Tag holds the DataRow set when the drop-down was built, so BankID comes straight
                ' from the import definition row.
                lBankRow = e.Item.Tag

                lBankID = lBankRow("BankID")

                ' When the bank already imports automatically, a manual run could post the same
                ' deposits twice. Answering No restores the cursor and leaves without importing.
                If ThisBankIsUsingTheAutoLockboxScheduledTaskFeature(lBankID) Then

                    Dim keepGoing = MsgBox("This bank is set up to use the auto-lockbox feature (see Automated Scheduled Tasks).  Therefore, lockbox should not be run manually and could cause duplication of deposit entries.  " &
                                           "You should only proceed with this operation if you're absolutely certain the auto-lockbox feature didn't run for the date specified in the lockbox " &
                                           "file you're about to import.  Please contact Caliber Support if you have any questions." & vbCrLf & vbCrLf &
                                            "Are you sure you want to import a lockbox file for this bank?",
                                           MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "WARNING: Possible Duplication of Lockbox Data")

                    If keepGoing = vbNo Then

                        Me.Cursor = Cursors.Default
                        System.Windows.Forms.Cursor.Show()

                        Exit Sub

                    End If
                End If 'if auto run is on then confirm that they really want to run

                ' Loads the bank's import process definition, including its default
                ' ImportFileLocation. xPath receives the failure reason shown to the user.
                If Not mvarImport.LoadImportProcessForLockboxTransactions(lBankRow, xPath) Then

                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Cursor.Show()

                    MsgBox("The existing import process failed to load for the following reason: " & vbCrLf & xPath, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''
                ''''    Next we'll load the Import Type  '''''''
                ''''''''''''''''''''''''''''''''''''''''''''''''
                Dim sFileLocation As String = mvarImport.ImportFileLocation

                ''''''''''''''''''''''''''''''''''''''''''''''''
                ''''    Now we load the Import Data      '''''''
                ''''''''''''''''''''''''''''''''''''''''''''''''

                Dim fOpenWithPreview As New frmSimplePath("")

                ' The loop keeps showing the file dialog until a file is accepted or the user
                ' cancels. The options are read again on each OK, so the last confirmed choice is
                ' the one used.
                Dim bLoop As Boolean = True
                Dim bUsePreview As Boolean = False
                Dim desc As String = ""
                Dim bSpecificPostDate As Boolean = False
                Dim bRunApplications As Boolean = False
                Dim bAllowPriorAccountNumbers As Boolean = True

                Do While bLoop

                    If fOpenWithPreview.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        bUsePreview = fOpenWithPreview.ShowPreview
                        bAllowPriorAccountNumbers = fOpenWithPreview.AllowPriorAccountNumbers

                        desc = fOpenWithPreview.Description
                        bSpecificPostDate = fOpenWithPreview.SpecificPostDate
                        postDate = fOpenWithPreview.SelectedPostDate

                        bRunApplications = fOpenWithPreview.AutoRunApplications

                        Dim sNewFile As String = fOpenWithPreview.FilePath

                        If Not System.IO.File.Exists(sNewFile) Then
                            MsgBox("The selected file could not be found, please specify an existing file.", MsgBoxStyle.Information, gBrandName)
                        Else

                            Dim iCount As Integer = 0

                            ' The procedure counts earlier imports of this file path. If the query
                            ' fails, its message is shown and the dialog reappears. A positive
                            ' count asks for confirmation, and answering No also shows the dialog
                            ' again. Only an accepted file is written to ImportFileLocation.
                            lSQL = "EXEC CheckForUsedLockboxFile " & xNullFunctions.sNull(sNewFile, 1, True)
                            If Not DT.SelectScalarInteger(lSQL, iCount, xPath) Then
                                Me.Cursor = Cursors.Default
                                System.Windows.Forms.Cursor.Show()
                                MsgBox(xPath, MsgBoxStyle.Exclamation, gBrandName)
                            ElseIf iCount > 0 Then
                                Me.Cursor = Cursors.Default
                                System.Windows.Forms.Cursor.Show()

                                If MsgBox("The specified lockbox import file has previously been used, do you wish to continue importing the specified file?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = vbYes Then
                                    mvarImport.ImportFileLocation = sNewFile
                                    bLoop = False
                                End If
                            Else
                                mvarImport.ImportFileLocation = sNewFile
                                bLoop = False
                            End If
                        End If
                    Else
                        ' Cancelling the dialog disposes it and leaves before any data is read.
                        bLoop = False

                        Me.Cursor = Cursors.Default
                        System.Windows.Forms.Cursor.Show()
                        fOpenWithPreview.Dispose()
                        Exit Sub

                    End If


                Loop
                fOpenWithPreview.Dispose()


                ' Reads the file chosen above from ImportFileLocation and fills
                ' FilledImportDataTable. bAllowPriorAccountNumbers is passed through from the
                ' dialog.
                If Not mvarImport.LoadSourceDataForLockbox(xPath, bAllowPriorAccountNumbers) Then

                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Cursor.Show()

                    MsgBox("The source data failed to load for the following reason: " & vbCrLf & xPath, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                dtImportData = mvarImport.FilledImportDataTable

                'SPR 31765 added Import and some Helper table functions to support displaynames instead of AccountNumbers
                Dim dtUnitDisplay As DataTable = Nothing 'SPR 31812 make sure is Nothing to start
                Dim iLastClientID As Integer = 0
                ' DisplayName, PostingDate and ExtraData are added because the preview and posting
                ' steps use them. AcceptChanges keeps the column setup from counting as row
                ' changes.
                dtImportData.Columns.Add("DisplayName", GetType(String))
                If Not dtImportData.Columns.Contains("PostingDate") Then
                    dtImportData.Columns.Add("PostingDate", GetType(Date))
                End If
                If Not dtImportData.Columns.Contains("ExtraData") Then
                    dtImportData.Columns.Add("ExtraData", GetType(String))
                End If
                dtImportData.AcceptChanges()
                ' Rows are visited in ClientID order, so each client's display names are loaded
                ' once. For example, rows with ClientIDs 5, 5, 7 trigger two
                ' LoadUnitAccountDisplayNames calls. When the ClientID is 0, no lookup runs.
                For Each row As DataRow In dtImportData.Select("", "ClientID")
                    Try
                        'Continue to fill in the PostingDate if none was provided by the import
                        Dim dDate As Date = xNullFunctions.dNull(row.Item("PostingDate"), 0, True)
                        If bSpecificPostDate Then
                            row.Item("PostingDate") = postDate
                        Else
                            row.Item("PostingDate") = New Date(dDate.Year, dDate.Month, dDate.Day, 0, 0, 0).ToShortDateString
                        End If
                        row.Item("ExtraData") = "" 'LockBox doesn't have ExtraData for posting but it's required by the table on preview
                        If iLastClientID <> xNullFunctions.iNull(row.Item("ClientID"), 0, True) Then
                            iLastClientID = xNullFunctions.iNull(row.Item("ClientID"), 0, True)
                            If iLastClientID > 0 Then
                                'Load the DisplayNames for each RIClient
                                lSQL = "EXEC [LoadUnitAccountDisplayNames] " & xNullFunctions.iNull(iLastClientID, 1, True)
                                dtUnitDisplay = New DataTable 'SPR 31812 re-initialize
                                DT.SelectFillTable(lSQL, dtUnitDisplay, xPath, "")
                            End If
                        End If
                        If dtUnitDisplay IsNot Nothing Then
                            ' An AccountNumber is matched against UnitAccountID in the current
                            ' client's table. If more than one row matches, the last one sets
                            ' DisplayName.
                            For Each DRUnit As DataRow In dtUnitDisplay.Select("UnitAccountID = " & xNullFunctions.iNull(row.Item("AccountNumber"), 0, True))
                                row.Item("DisplayName") = DRUnit.Item("DisplayName")
                            Next
                        End If
                    Catch ex As Exception
                        Dim s As String
                        s = ex.Message
                    End Try

                Next

                Me.Cursor = Cursors.Default
                System.Windows.Forms.Cursor.Show()

                'SPR 35824 check for paylease transactions
                Dim listCalPayClientIDs = New List(Of Integer)
                ' IsCalPayData receives a copy, so DataTable.Copy keeps any change it makes away
                ' from dtImportData. It also fills listCalPayClientIDs.
                Dim isCalPayImport = IsCalPayData(dtImportData.Copy(), listCalPayClientIDs)
                Dim isPayLeaseImport As Boolean = False
                ' A PayLease import is recognised only by the exact caption "PayLease Lockbox
                ' Import" of the clicked item.
                If TypeOf e.Item Is DevExpress.XtraBars.BarItem Then
                    Dim selectedItem As DevExpress.XtraBars.BarItem = e.Item
                    isPayLeaseImport = selectedItem.Caption = "PayLease Lockbox Import"
                End If

                ' The client list is kept only when the data is CalPay and the item is the
                ' PayLease import. For example, CalPay data under another caption clears the list,
                ' but the preview is still forced by isCalPayImport.
                If Not isPayLeaseImport Or Not isCalPayImport Then
                    listCalPayClientIDs.Clear()
                End If

                If bUsePreview Or isCalPayImport Then
                    If isCalPayImport Then
                        'set up a unique id on each row
                        dtImportData.Columns.Add("Unique_ID", GetType(Integer))
                        For i As Integer = 1 To dtImportData.Rows.Count
                            dtImportData.Rows(i - 1)("Unique_ID") = i
                        Next
                        dtImportData.AcceptChanges()
                    End If

                    ' The preview gets a copy and the item's caption. OK continues to posting and
                    ' Cancel aborts.
                    Using fPreview As New DataImport.frmLockboxPreview(dtImportData.Copy(), e.Item.Caption, listCalPayClientIDs, False)
                        If fPreview.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            If isCalPayImport Then
                                'removes any unselected rows(unchecked) from the original datatable
                                Dim alRows As ArrayList = New ArrayList
                                ' Matching rows are collected first and removed afterwards,
                                ' because removing rows while enumerating dtImportData.Rows would
                                ' break the enumeration.
                                For Each row As Integer In fPreview.listUncheckedRows
                                    For Each importRow As DataRow In dtImportData.Rows
                                        If xNullFunctions.iNull(importRow.Item("Unique_ID"), 0, True) = row Then
                                            alRows.Add(importRow)
                                            Exit For
                                        End If
                                    Next
                                Next
                                'remove the rows
                                If alRows.Count > 0 Then
                                    For Each unSelect As DataRow In alRows
                                        Dim reason As String = "User unchecked item in Preview Screen"
                                        'Add the calpay to disposition note only
                                        If (listCalPayClientIDs.Contains(xNullFunctions.iNull(unSelect.Item("ClientID"), 0, True))) Then
                                            reason = "This is a CalPay transaction"
                                        End If
                                        ' Each dropped row is written to the did-not-process table
                                        ' before it is removed, so it stays on record.
                                        PostTo_LockboxDidNotProcessTable(unSelect, reason)
                                        dtImportData.Rows.Remove(unSelect)
                                    Next

                                    dtImportData.Columns.Remove("Unique_ID")
                                    dtImportData.AcceptChanges()
                                End If
                            End If

                            ' PostLockbox posts the remaining rows with the description, auto-run
                            ' flag and bank. When it returns False, the handler exits without
                            ' further messages here.
                            If Not PostLockbox(mvarImport, dtImportData, desc, bRunApplications, lBankID, xPath) Then
                                Exit Sub
                            End If
                        Else
                            ' Cancelling the preview posts nothing.
                            MsgBox("The lockbox process was aborted.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                    End Using
                Else
                    If Not PostLockbox(mvarImport, dtImportData, desc, bRunApplications, lBankID, xPath) Then
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                ' Any failure in the import steps restores the cursor and shows the exception
                ' message instead of rethrowing.
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Cursor.Show()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try

    End Sub
#End Region

End Class
