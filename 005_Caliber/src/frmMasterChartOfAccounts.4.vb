' Shows a chart of accounts, either as the master chart or for the current client, and lets the
' user open the general-ledger viewer for the selected account. The constructor sets the mode,
' toolbar buttons and search-panel placement, then restores the toolbox settings that SaveSettings
' writes. LoadForm cancels any running background load, covers the grid with a progress label and
' starts a new worker. Its DoWork calls LoadAccounts, which fills dsA and then runs
' LoadAccountData to bind the grid, and then LoadPermissions. RunWorkerCompleted then applies the
' inactive-account filter, fits the columns, loads the search grid and removes the progress label.
#Region " Imports "

Imports Common_Objects
Imports System.ComponentModel
Imports System.Reflection
Imports ControlsLib
Imports System.IO
Imports SharedObjects
Imports AlmeVo

#End Region

Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Controls "

#End Region

#Region " Variables "

    Dim bIsFirst As Boolean = True
    ''' <summary>
    ''' Passed as the read-only flag to the GL viewer that View opens.
    ''' </summary>
    Dim bReadonly As Boolean = False

    ' Settings

    ' High volume data grab

    Private listAllowTransferBankIDs As New List(Of ListItem)

    ' Used to prevent the search function from executing when it's initialized to suppress the function
    Private bSuspendSearch As Boolean = False

    ' Shrink/grow the search box based on the TAB key
    Dim pnlSearchHeight As Integer = 55
    Private bSearchTextboxIsFocused As Boolean = False

    ' Trying to fix the "non-hidden accounts disappearing during search" bug... Yeah I know, I made this mess, but I have to fix it darn it...
    Private Accounts As New List(Of Account)

#End Region

#Region " Methods "

    ''' <summary>
    ''' bMaster chooses between the master layout and the per-client layout, and only the per-client
    ''' layout listens for account-open requests.
    ''' </summary>
    Public Sub New(bMaster As Boolean)

        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon

        bIsMaster = bMaster
        ' Master mode hides the View, Hide/Show Inactive and Zero By Fiscal Year buttons and pins
        ' the search results to the grid's top-right corner.
        If bIsMaster = True Then
            Me.Text = "Master Chart of Accounts"

            tsbView.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            tsbHideShow.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            tsbZeroByFiscalYear.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            ' The panel's right edge lines up with the grid's right edge: with gcMain.Right = 800
            ' and a panel width of 250, the panel starts at x = 550.
            pnlSearchResults.Location = New Point(gcMain.Right - pnlSearchResults.Width, gcMain.Top)
            pnlSearchResults.Anchor = AnchorStyles.Top + AnchorStyles.Right
        Else
            Me.Text = "Chart of Accounts"
            tsbView.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

            ' In client mode the panel sits in the grid's bottom-right corner and is anchored
            ' there, so it follows that corner when the form resizes.
            pnlSearchResults.Location = New Point(gcMain.Right - pnlSearchResults.Width, gcMain.Bottom - pnlSearchResults.Height)
            pnlSearchResults.Anchor = AnchorStyles.Bottom + AnchorStyles.Right

            ' Only client-mode forms subscribe, so a master chart never reacts to this event.
            AddHandler EventFactory.Factory.OpenAccountFromUCAdmin, AddressOf OpenAccountFromUCAdmin
        End If

        ' Runs after InitializeComponent, because it writes captions and glyphs to toolbar items
        ' that must already exist.
        LoadSettings()

    End Sub

    ''' <summary>
    ''' Restores settings from coatoolbox.ini with BinaryFormatter. A missing, locked or unreadable
    ''' file leaves mSettings as Nothing, and the defaults are used instead.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)

        Dim swTimer = Stopwatch.StartNew()

        Try
            ' Any failure here is swallowed by the empty inner Catch, so the outer handler never
            ' logs it and the form still opens.
            Try

                Dim fs As FileStream = Nothing
                Dim bFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

                ' Reset first, so that a failed deserialize is recognised below and replaced with
                ' defaults.
                mSettings = Nothing

                If File.Exists(Globals.gUserSettingsPath & "coatoolbox.ini") = True Then
                    Try
                        fs = New System.IO.FileStream(Globals.gUserSettingsPath & "coatoolbox.ini", System.IO.FileMode.Open)
                        mSettings = DirectCast(bFormatter.Deserialize(fs), COAToolboxSettings)

                        fs.Flush()
                        fs.Close()
                    Catch ex As System.Exception
                        If Not fs Is Nothing Then
                            fs.Flush()
                            fs.Close()
                        End If
                    End Try
                End If

                If mSettings Is Nothing Then
                    mSettings = New COAToolboxSettings
                    mSettings.HideInactiveAccounts = False
                End If

                ' The caption names the action a click would take: while inactive accounts are
                ' hidden the button offers to show them, and the image changes to match (index 0
                ' versus 1).
                If mSettings.HideInactiveAccounts = True Then
                    tsbHideShow.Caption = "Show Inactive Accounts"
                    tsbHideShow.Glyph = ImageCollection1.Images(0)
                Else
                    tsbHideShow.Caption = "Hide Inactive Accounts"
                    tsbHideShow.Glyph = ImageCollection1.Images(1)
                End If

                tsbZeroByFiscalYear.Checked = mSettings.ZeroBalanceByFiscalYear
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the event from the admin screen. It waits for any running load to finish by pumping
    ''' messages, so the grid holds the current rows before it is searched.
    ''' </summary>
    Private Sub OpenAccountFromUCAdmin(iAccountID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {iAccountID}, False)

        Dim swTimer = Stopwatch.StartNew()

        Try
            Try

                While bwLoad.IsBusy
                    Application.DoEvents()
                End While

                ' Scans only the rows the view currently exposes, so an account removed by the
                ' "Active = 1" filter is never found and nothing happens.
                For i = 0 To gvMain.RowCount - 1
                    If CType(gvMain.GetRow(i), Common_Objects.Account).AccountID = iAccountID Then
                        gvMain.ClearSelection()
                        ' Focuses the matching row before clicking View, so the button acts on
                        ' that account.
                        gvMain.FocusedRowHandle = i
                        tsbView.PerformClick()
                    End If
                Next

            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Writes mSettings to coatoolbox.ini. FileMode.Create replaces any existing file, and write
    ''' errors are swallowed by the inner Catch.
    ''' </summary>
    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)

        Dim swTimer = Stopwatch.StartNew()

        Try
            Try
                Using fs As New System.IO.FileStream(Globals.gUserSettingsPath & "coatoolbox.ini", FileMode.Create)
                    Dim bFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    bFormatter.Serialize(fs, mSettings)
                End Using
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a fresh load for clnt. Any earlier load is cancelled and waited for before dsA and
    ''' the grid are rebuilt, so two workers never fill them at once.
    ''' </summary>
    Public Sub LoadForm(ByRef clnt As Client)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {clnt}, False)

        Dim swTimer = Stopwatch.StartNew()

        Try

            mCurrentClient = clnt

            If bwLoad IsNot Nothing Then

                If bwLoad.IsBusy = True Then
                    If bwLoad.CancellationPending = False Then
                        bwLoad.CancelAsync()
                    End If
                    ' DoEvents keeps the UI thread pumping while waiting, which lets the old
                    ' worker's RunWorkerCompleted run before the new worker replaces it.
                    While bwLoad.IsBusy
                        Application.DoEvents()
                    End While
                End If

            End If

            ' Sizes the progress label to cover the grid exactly while the data loads.
            With lblProgress
                .Location = gcMain.Location
                .Size = gcMain.Size
                .Visible = True
                .BringToFront()
            End With
            ' Forces the label to paint now, before the grid is cleared and the worker starts.
            lblProgress.Refresh()

            gcMain.DataSource = Nothing

            ' Assigning to bwLoad attaches the Handles clauses below to the new worker, because
            ' the handlers are bound to whatever object the field holds.
            bwLoad = New BackgroundWorker

            bwLoad.WorkerSupportsCancellation = True

            bwLoad.RunWorkerAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Accounts are loaded before permissions, and any exception is
    ''' logged and rethrown to the worker.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, True)

        Dim swTimer = Stopwatch.StartNew()

        Try
            Me.LoadAccounts()

            Me.LoadPermissions()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread, because the worker was started from it, so grid members can be set
    ''' directly here.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)

        Dim swTimer = Stopwatch.StartNew()

        Try

            ' "Active = 1" hides inactive accounts; an empty string removes the filter.
            gvMain.ActiveFilterString = IIf(mSettings.HideInactiveAccounts = True, "Active = 1", "")

            gvMain.BestFitColumns()

            LoadSearchDataGrid()

            lblProgress.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the LoadChartOfAccountsWithFY procedure into a new DataSet for the current client. The
    ''' client ID stays 0 when no client is set.
    ''' </summary>
    Private Sub LoadAccounts()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", True)

        Dim swTimer = Stopwatch.StartNew()

        Try

            Dim sError As String = ""
            Dim iClientID As Integer = 0
            Dim sSQL As String = ""

            dsA = New DataSet

            If Not (mCurrentClient Is Nothing) Then iClientID = mCurrentClient.ClientID

            sSQL = "EXEC LoadChartOfAccountsWithFY " & xNullFunctions.iNull(iClientID, 1, True)

            DT.SelectFill(sSQL, "Accounts", dsA, sError)

            LoadAccountData()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds Accounts as a flat list: each top-level account in AccountNumber order, followed at
    ''' once by its direct children, also in AccountNumber order. Rows whose parent is itself a
    ''' child are never added. It also counts how many accounts link to each bank.
    ''' </summary>
    Private Sub LoadAccountData()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)

        Dim swTimer = Stopwatch.StartNew()

        Try
            ' Cancellation is checked only once, here. A cancelled load binds nothing and leaves
            ' the grid with the Nothing data source that LoadForm set.
            If bwLoad.CancellationPending = False Then
                ' New lists are created rather than cleared, so the list the grid is bound to is
                ' never changed while it is being rebuilt.
                Accounts = New List(Of Account)
                listAllowTransferBankIDs = New List(Of ListItem)
                ' Top-level rows are those with a ParentID of 0 or NULL.
                For Each dr As DataRow In dsA.Tables("Accounts").Select("ParentID = 0 OR ParentID IS NULL", "AccountNumber")
                    Dim account As New Account(dr, DT.ConnectionString, DT.URL, DT.ConnectionType)

                    ' For bank-linked accounts, Tag counts how many accounts share each BankID:
                    ' three accounts on bank 7 give one item with Value 7 and Tag 3.
                    If xNullFunctions.iNull(dr("BankID"), 0, True) > 0 AndAlso account.IsBankLink Then
                        account.LoadBank(xNullFunctions.iNull(dr("BankID"), 0, True))

                        Dim bFound = False
                        For Each xliAllowTransferBankID In listAllowTransferBankIDs
                            If xliAllowTransferBankID.Value = account.Bank.BankID Then
                                xliAllowTransferBankID.Tag = xNullFunctions.iNull(xliAllowTransferBankID.Tag, 0, True) + 1
                                bFound = True
                                Exit For
                            End If
                        Next
                        If Not bFound Then
                            Dim liAllowTransferBankID = New ListItem("", account.Bank.BankID)
                            liAllowTransferBankID.Tag = 1
                            listAllowTransferBankIDs.Add(liAllowTransferBankID)
                        End If
                    End If

                    Accounts.Add(account)

                    For Each drSub As DataRow In dsA.Tables("Accounts").Select("ParentID = " & account.AccountID, "AccountNumber")
                        ' Set on the parent as soon as its first child row is seen; a parent with
                        ' no children keeps its default.
                        account.HasSubAccounts = True
                        Dim accountChild As New Account(drSub, DT.ConnectionString, DT.URL, DT.ConnectionType)

                        ' Same bank counting as for top-level accounts, so parents and children
                        ' add to the same per-bank totals.
                        If xNullFunctions.iNull(drSub("BankID"), 0, True) > 0 AndAlso accountChild.IsBankLink Then
                            accountChild.LoadBank(xNullFunctions.iNull(drSub("BankID"), 0, True))

                            Dim bFound = False
                            For Each xliAllowTransferBankID In listAllowTransferBankIDs
                                If xliAllowTransferBankID.Value = accountChild.Bank.BankID Then
                                    xliAllowTransferBankID.Tag = xNullFunctions.iNull(xliAllowTransferBankID.Tag, 0, True) + 1
                                    bFound = True
                                    Exit For
                                End If
                            Next
                            If Not bFound Then
                                Dim liAllowTransferBankID As New ListItem("", accountChild.Bank.BankID)
                                liAllowTransferBankID.Tag = 1
                                listAllowTransferBankIDs.Add(liAllowTransferBankID)
                            End If
                        End If

                        Accounts.Add(accountChild)
                    Next
                Next

                ' The thread-safe helpers are needed because this code runs on the worker thread
                ' and must not touch the grid directly.
                SetGridControlDataSource_THREADSAFE(gcMain, Accounts)

                Dim lstVisible = {"AccountNumber", "AccountName", "CategoryName", "AccountTypeName"}

                ' Turn on the columns that we are interested in displaying
                For Each gcColumn As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                    SetGridColumnVisible_THREADSAFE(gcMain, gcColumn, lstVisible.Contains(gcColumn.FieldName))
                    ' IndexOf returns -1 for columns that are not in lstVisible, which also hides
                    ' them; the others take their list order, for example AccountName becomes
                    ' column 1.
                    SetGridColumnVisibleIndex_THREADSAFE(gcMain, gcColumn, lstVisible.ToList.IndexOf(gcColumn.FieldName))

                    SetGridColumnCaption_THREADSAFE(gcMain, gcColumn, FixColumnHeader(gcColumn.FieldName))
                Next

                ' Removed any AllowTransferBankID's that aren't present on any accounts
                Dim aryRemoveTheseBanks = New ArrayList
                ' Keeps only banks linked to two or more accounts: bank 7 with Tag 3 stays, bank 9
                ' with Tag 1 is dropped.
                For Each xliAllowTransferBankID In listAllowTransferBankIDs
                    If xNullFunctions.iNull(xliAllowTransferBankID.Tag, 0, True) < 2 Then
                        aryRemoveTheseBanks.Add(xliAllowTransferBankID)
                    End If
                Next
                ' Removal happens in a second pass, because removing items from the list while a
                ' For Each loop runs over it would throw.
                For Each xliAllowTransferBankID As ListItem In aryRemoveTheseBanks
                    listAllowTransferBankIDs.Remove(xliAllowTransferBankID)
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

    ''' <summary>
    ''' Maps the four displayed field names to short captions, for example "CategoryName" to
    ''' "Category". Any other name is returned unchanged.
    ''' </summary>
    Public Function FixColumnHeader(fn As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {fn}, False)

        Dim swTimer = Stopwatch.StartNew()

        Dim sReturn As String

        Try
            Select Case fn
                Case "AccountNumber"
                    sReturn = "Code"
                Case "AccountName"
                    sReturn = "Name"
                Case "CategoryName"
                    sReturn = "Category"
                Case "AccountTypeName"
                    sReturn = "Type"
                Case Else
                    sReturn = fn
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' Opens the GL viewer for the focused account, but only when the user has at least one of the
    ''' three journal or administrator roles. Nothing happens when no data row is focused (handle
    ''' below 0).
    ''' </summary>
    Public Sub View()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)

        Dim swTimer = Stopwatch.StartNew()

        Try

            If SharedObjects.Globals.gUsr.CheckRoleProperty("View Journal Entries") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Journal Entries") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") Then
                If gvMain.FocusedRowHandle >= 0 Then
                    ' DoEvents lets the wait cursor appear before the viewer starts loading.
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()

                    Dim acc As Account = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Account)
                    Using frmGL As New frmGLViewer
                    ' Exit Sub inside Using still disposes frmGL, so leaving early here does not
                    ' leak the viewer.
                    If gcMain.IsDisposed Then Exit Sub
                    ' The viewer gets the account, the client and the read-only flag, and is sized
                    ' to cover the main window. ShowDialog blocks until it closes.
                    frmGL.LoadForm(acc, mCurrentClient, bReadonly, fMain.Location, fMain.Size)
                    frmGL.Location = fMain.Location
                    frmGL.Size = fMain.Size
                    frmGL.ShowDialog()
                    End Using
                End If
            Else
                MsgBox("The current user lacks sufficient permissions to access this area.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, swTimer.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try

    End Sub

#End Region

End Class
