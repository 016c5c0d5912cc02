' Shows a chart of accounts in a read-only grid, in either a master mode or a client mode that
' adds balances, a view button and a handler for account-open requests. The constructor sets up
' the toolbar for the chosen mode and then calls LoadSettings, which reads the user's saved
' toggles from a binary file into mSettings and copies them onto the toolbar buttons. SaveSettings
' writes mSettings back to the same file. CreateDataSource builds the one-table DataSet that the
' grid binds to. Its hidden TAG column holds the Account object that OpenAccountFromUCAdmin
' searches by AccountID.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Collections.Concurrent
Imports Caliber.BankingIntegration.Models
Imports Caliber.BankingIntegration.Repositories
Imports DevExpress.XtraEditors

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Declared WithEvents so its DoWork and completion handlers can be bound with Handles clauses.
    ''' OpenAccountFromUCAdmin polls IsBusy on it.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker

    Private mCurrClientID As Integer = 0
    Private bIsFirst As Boolean = True
    Private bReadonly As Boolean = False
    Private listAllowTransferBankIDs As New List(Of Common_Objects.ListItem)
    Private bSuspendSearch As Boolean = False
    Private pnlSearchHeight As Integer = 55
    ''' <summary>
    ''' Keyed by a string, with sequences of bank statement responses as values.
    ''' ConcurrentDictionary allows adds and reads from several threads without outside locking.
    ''' </summary>
    Private _preloadAccountStatements As New ConcurrentDictionary(Of String, IEnumerable(Of BankStatementResponse))
    Private _prefetchingAccounts As New List(Of Common_Objects.Account)
    ''' <summary>
    ''' True only while LoadSettings copies saved values onto the toolbar toggles, which marks those
    ''' Checked changes as coming from code rather than from the user.
    ''' </summary>
    Private mIsLoading As Boolean = False

    ''' <summary>
    ''' Chains to New(bMaster) so the designer setup and the settings load finish before the invoice
    ''' entry is stored.
    ''' </summary>
    Public Sub New(bMaster As Boolean, oInvoiceEntry As APApplicationLayer.APInvoiceEntry)
        Me.New(bMaster)
        _invoiceEntry = oInvoiceEntry
    End Sub

    Public Sub New(bMaster As Boolean)
        InitializeComponent()
        bIsMaster = bMaster
        ' Master mode puts the toolbar on top, shows Close, and hides balances and both toggles.
        ' Client mode docks the toolbar at the bottom, shows View and Balance, and subscribes to
        ' external open-account requests.
        If bIsMaster Then
            Me.Text = "Master Chart of Accounts"
            ToolStrip1.Dock = DockStyle.Top
            tsbClose.Visible = True
            tsbView.Visible = False
            colBalance.Visible = False
            tsbHideShow.Visible = False
            tsbZeroByFiscalYear.Visible = False
        Else
            Me.Text = "Chart of Accounts"
            ToolStrip1.Dock = DockStyle.Bottom
            tsbClose.Visible = False
            tsbView.Visible = True
            colBalance.Visible = True
            AddHandler EventFactory.Factory.OpenAccountFromUCAdmin, AddressOf OpenAccountFromUCAdmin
        End If
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Limits deserialization to COAToolboxSettings. Any other type name in the stream throws, and
    ''' the catch in LoadSettings turns that into a fall-back to defaults.
    ''' </summary>
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            If typeName = GetType(COAToolboxSettings).FullName Then
                Return GetType(COAToolboxSettings)
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file.")
        End Function
    End Class

    Private Sub LoadSettings()
        Dim Method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Chart of Accounts", False)
        Dim _stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim fs As IO.FileStream = Nothing
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bf.Binder = New SettingsBinder()
                mSettings = Nothing

                ' The path is a plain concatenation, so gUserSettingsPath must end with a
                ' directory separator. If the file is missing, the method goes straight to the
                ' defaults.
                If IO.File.Exists(Globals.gUserSettingsPath & "coatoolbox.ini") Then
                    Try
                        fs = New IO.FileStream(Globals.gUserSettingsPath & "coatoolbox.ini", IO.FileMode.Open)
                        mSettings = DirectCast(bf.Deserialize(fs), COAToolboxSettings)
                        fs.Flush()
                        fs.Close()
                    Catch ex As Exception
                        If fs Is Nothing = False Then
                            fs.Flush()
                            fs.Close()
                        End If
                    End Try
                End If
                ' Defaults apply both when there is no file and when the file could not be read.
                ' ZeroBalanceByFiscalYear keeps its type default.
                If mSettings Is Nothing Then
                    mSettings = New COAToolboxSettings() With {.HideInactiveAccounts = False}
                End If
                mIsLoading = True
                tsbHideShow.Checked = mSettings.HideInactiveAccounts
                tsbZeroByFiscalYear.Checked = mSettings.ZeroBalanceByFiscalYear
                mIsLoading = False
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            _stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(Method, _stopWatch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    Private Sub SaveSettings()
        Dim Method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Chart of Accounts", False)
        Dim _stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' FileMode.Create truncates an existing file. If Serialize then fails, the error
                ' is absorbed and a partial file can remain, which the next LoadSettings rejects
                ' and replaces with defaults.
                Using fs As New IO.FileStream(Globals.gUserSettingsPath & "coatoolbox.ini", IO.FileMode.Create)
                    Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    bf.Serialize(fs, mSettings)
                End Using
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            _stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(Method, _stopWatch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    Private Sub CreateDataSource()
        Dim Method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Chart of Accounts", False)
        Dim _stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Replaces any earlier DataSet, so the grid binds to a fresh, empty COA table each
                ' time this runs.
                mCOASource = New DataSet
                Dim dt As New DataTable("COA")
                dt.Columns.Add("Code", GetType(String))
                dt.Columns.Add("Name", GetType(String))
                dt.Columns.Add("Category", GetType(String))
                dt.Columns.Add("Type", GetType(String))
                dt.Columns.Add("Balance", GetType(Decimal))
                ' Holds the Account object for each row. OpenAccountFromUCAdmin reads it back as
                ' "Tag", which works because DataTable column lookup ignores case.
                dt.Columns.Add("TAG", GetType(Object))
                mCOASource.Tables.Add(dt)

                dgMain.DataSource = mCOASource.Tables(0)
                gvCOA.ActiveFilterEnabled = False
                gvCOA.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
                gvCOA.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
                gvCOA.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
                gvCOA.OptionsBehavior.Editable = False
                gvCOA.OptionsSelection.UseIndicatorForSelection = False
                gvCOA.OptionsView.EnableAppearanceOddRow = True
                gvCOA.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
                gvCOA.OptionsView.ShowDetailButtons = False
                gvCOA.OptionsView.ShowGroupPanel = False
                gvCOA.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
                gvCOA.OptionsSelection.EnableAppearanceFocusedCell = False
                gvCOA.OptionsView.ShowIndicator = False
                gvCOA.OptionsView.ColumnAutoWidth = False
                gvCOA.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
                gvCOA.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
                gvCOA.OptionsCustomization.AllowGroup = False
                Me.Cursor = Cursors.Default
                gvCOA.RowHeight = CInt(22)
                For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvCOA.Columns
                    If col.FieldName = "Balance" Then
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        ' "c2" is currency with two decimals in the current culture, so 1234.5
                        ' shows as $1,234.50 under en-US.
                        col.DisplayFormat.FormatString = "c2"
                    ElseIf col.FieldName = "TAG" Then
                        col.Visible = False
                        col.OptionsColumn.ShowInCustomizationForm = False
                    End If
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            _stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(Method, _stopWatch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Raised through EventFactory and wired only in client mode. It selects the first grid row
    ''' whose account matches and opens it through the View button.
    ''' </summary>
    Private Sub OpenAccountFromUCAdmin(iAccountID As Integer)
        Dim Method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Chart of Accounts", New Object() {iAccountID}, False)
        Dim _stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Pumps UI messages until the background load finishes, so the grid rows are
                ' present before they are searched.
                Do While bwLoad.IsBusy
                    Application.DoEvents()
                Loop

                If gvCOA.RowCount > 0 Then
                    ' Row handles 0 to RowCount-1 cover the rows currently visible in the view, so
                    ' an account hidden by a filter is not found.
                    For iRow = 0 To gvCOA.RowCount - 1
                        ' A row whose TAG is not an Account throws here. The inner catch absorbs
                        ' it and the method ends without opening anything.
                        Dim oAccount = DirectCast(gvCOA.GetDataRow(iRow).Item("Tag"), Common_Objects.Account)
                        If oAccount.AccountID = iAccountID Then
                            gvCOA.ClearSelection()
                            gvCOA.SelectRow(iRow)
                            ' PerformClick runs the View button's own handler against the row that
                            ' has just been selected.
                            tsbView.PerformClick()
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            _stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(Method, _stopWatch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Override of the base toolbox hook. It only records entry and elapsed time through the method
    ''' logger.
    ''' </summary>
    Public Overrides Sub LoadInitial()
        Dim Method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(Method, "GL.Chart of Accounts", False)
        Dim _stopWatch As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Method, ex)
            Throw
        Finally
            _stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(Method, _stopWatch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

End Class
