' Turns general-ledger rows into editable journal-entry lines and builds the lookup editors for
' the account and cost-center grid columns. LoadFromGL copies each incoming row into a
' seven-column table and hands it to LoadDataFromOtherSource. That method clears the "Master"
' table, selects the matching client, waits for client and account loading to finish, then copies
' the rows in and rebinds the grid. BuildSource must have created mDSSource and mDTMaster first,
' and LoadFromGL calls it when mDTMaster is Nothing. Every method records its entry and elapsed
' time under "GL.Make Journal Entries" and rethrows after logging a fault.
Imports CaliberData
Imports DataCore
Imports DevExpress.XtraEditors.Repository
Imports Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Threading
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo
Imports SharedObjects


Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts True, so the form counts as loading from construction until other code clears the
    ''' flag.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    Dim bSwitching As Boolean = False
    Dim mArGLExpense As New ArrayList
    Dim arCostCenter As New ArrayList
    Dim bSelecting As Boolean = False
    ''' <summary>
    ''' Set only by the parameterised constructor in this part; LoadDataFromOtherSource waits until
    ''' it equals the requested client ID.
    ''' </summary>
    Dim curClientID As Integer = 0
    Dim mTokenID As Integer = 0
    Dim recSettings As New RecurringGLSetting
    Dim bIsReadOnly As Boolean = False
    Dim mIsLoadingSwitch As Boolean = False
    Dim mCurPageNumber As Integer = 0
    Dim mRowHeight As Integer = 20
    Dim mSchFrequency As Integer = 0
    Dim mSchStartDate As Date = xNullFunctions.dNull(Nothing, 0, True)
    Dim mSchEndType As Integer = 0
    Dim mSchEndDate As Date = xNullFunctions.dNull(Nothing, 0, True)
    Dim bFromRecurring As Boolean = False
    Dim bPostedRecurringJournalEntry As Boolean = False
    Dim bAllowPostRecurringJE As Boolean = False

    ''' <summary>
    ''' Exposes mBLoadingFromJournalEntry to callers, which starts False.
    ''' </summary>
    Public Property LoadingFromJE() As Boolean
        Get
            Return mBLoadingFromJournalEntry
        End Get
        Set(ByVal value As Boolean)
            mBLoadingFromJournalEntry = value
        End Set
    End Property
    Dim mBLoadingFromJournalEntry As Boolean = False
    Dim f As DateTimePickerFormat = DateTimePickerFormat.Short
    Dim bChangingFormat As Boolean = False
    Dim mLastClientIDLoaded As Integer = 0
    Dim mFileName As String = ""

    ''' <summary>
    ''' Starts True; the wait loop in LoadDataFromOtherSource also blocks while this is False.
    ''' </summary>
    Dim mThreadComplete As Boolean = True
    Dim arBWLs As New ArrayList
    Dim theString As String = ""
    Dim mMustMatch As Boolean = True
    Dim bLoadedEntries As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = Globals.Favicon

    End Sub

    ''' <summary>
    ''' bEditable is stored inverted as bIsReadOnly, so the default of True leaves the form
    ''' editable; the posting date starts at today's date.
    ''' </summary>
    Public Sub New(ByVal ClientID As Integer, Optional ByVal bEditable As Boolean = True, Optional ByVal bRecurring As Boolean = False, Optional ByVal bAllowPost As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = Globals.Favicon

        dtpPostingDate.Value = Date.Today
        dtpPostingDate.DisplayWhenDisabled = True

        curClientID = ClientID
        bIsReadOnly = Not bEditable
        bFromRecurring = bRecurring
        bAllowPostRecurringJE = bAllowPost

    End Sub

    ''' <param name="ardrs">Array Of datarows from the GL screen.</param>
    Public Function LoadFromGL(ByVal ardrs As ArrayList, ByVal postingdate As Date, clientid As Integer, ByRef erMsg As String) As Boolean
        ' Logs entry with the arguments; the matching Finally logs the elapsed milliseconds under
        ' the same category.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {ardrs, postingdate, clientid, erMsg}, False)
        Dim mainStopwatch As Stopwatch = Stopwatch.StartNew()
        ' The inner Try turns any exception into erMsg plus a False result, so the outer Catch
        ' only sees an exception raised while handling one, and mainly exists for the Finally
        ' timing log.
        Try
            Try
                ' Creates the Master table and binds the grid on the first call, so
                ' LoadDataFromOtherSource can clear and fill it.
                If mDTMaster Is Nothing Then BuildSource()
                ' Columns match mDTMaster in name, type and order, because rows are later copied
                ' into it by position through ItemArray.
                Dim dtJE As New DataTable
                dtJE.Columns.Add("General Ledger Account", GetType(System.String))
                dtJE.Columns.Add("Debit", GetType(System.Decimal))
                dtJE.Columns.Add("Credit", GetType(System.Decimal))
                dtJE.Columns.Add("Description", GetType(System.String))
                dtJE.Columns.Add("Cost Center", GetType(System.String))
                dtJE.Columns.Add("EntryID", GetType(System.Int32))
                dtJE.Columns.Add("GLID", GetType(System.Int32))

                ' Each source row fills exactly one of Debit or Credit and leaves the other
                ' DBNull; for example a row with Amount 150 and a True Debit flag gives Debit 150
                ' and an empty Credit. EntryID is never set here.
                For Each dr As DataRow In ardrs
                    Dim drNew As DataRow = dtJE.NewRow
                    drNew("General Ledger Account") = dr("AccountID")
                    If xNullFunctions.bNull(dr("Debit"), 0, True) Then
                        drNew("Debit") = dr("Amount")
                    Else
                        drNew("Credit") = dr("Amount")
                    End If
                    drNew("Description") = dr("Description")
                    drNew("Cost Center") = dr("CostCenterID")
                    drNew("GLID") = dr("GLID")
                    dtJE.Rows.Add(drNew)
                Next
                ' Marks the rows unchanged, but the copies added to Master become new Added rows
                ' anyway.
                dtJE.AcceptChanges()

                ' A False result passes through with erMsg already set by LoadDataFromOtherSource.
                If Not LoadDataFromOtherSource(dtJE, clientid, postingdate, erMsg) Then Return False

                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            mainStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, mainStopwatch.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    Private Function LoadDataFromOtherSource(dt As DataTable, clientID As Integer, pd As Date, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dt, clientID, pd, erMsg}, False)
        Dim mainStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Clears the old lines first and refreshes the view so no stale rows show while
                ' the client loads.
                mDSSource.Tables("Master").Rows.Clear()
                gvMain.RefreshData()
                Dim client As AP___Invoice_Entry.InvoiceClient = TryCast(cboClients.SelectedItem, AP___Invoice_Entry.InvoiceClient)

                ' When the combo does not already hold the requested client, the items are scanned
                ' and the first match is selected; with no match the call fails before any
                ' waiting.
                If client Is Nothing OrElse client.ClientID <> clientID Then
                    client = Nothing
                    For Each c As AP___Invoice_Entry.InvoiceClient In cboClients.Items
                        If c.ClientID = clientID Then
                            client = c
                            cboClients.SelectedItem = c
                            Exit For
                        End If
                    Next
                    If client Is Nothing Then
                        erMsg = "Unable to load client data."
                        Return False
                    End If
                End If

                Dim breaktimer As Stopwatch = Stopwatch.StartNew()
                ' Pumps the message loop with DoEvents every 10 ms so UI-thread handlers can run
                ' until curClientID matches and mThreadComplete is True; after 30 seconds it gives
                ' up with the same error message.
                Do While curClientID <> clientID OrElse Not mThreadComplete
                    Application.DoEvents()
                    Thread.Sleep(10)
                    If breaktimer.Elapsed.TotalSeconds > 30 Then
                        erMsg = "Unable to load client data."
                        Return False
                    End If
                Loop
                If bwLoadAccounts IsNot Nothing Then
                    ' Unlike the loop above this one has no time limit; it pumps messages until
                    ' the account loader is no longer busy.
                    Do While bwLoadAccounts.IsBusy
                        Application.DoEvents()
                        Thread.Sleep(10)
                    Loop
                End If
                ' The posting date is set only after loading has settled.
                dtpPostingDate.Value = pd
                For Each dr As DataRow In dt.Rows
                    ' Copies by position, which relies on the incoming table having the same seven
                    ' columns in the same order as Master.
                    mDSSource.Tables("Master").Rows.Add(dr.ItemArray)
                Next
                dgMain.DataSource = mDSSource.Tables("Master")
                ' Hidden by field name here, whereas BuildSource hides columns by their col.Name.
                gvMain.Columns("EntryID").Visible = False

                ' Called after the rows are in place and before the final refresh that shows them.
                LoadComboRows_ThreadSafe()
                gvMain.RefreshData()
                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            mainStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, mainStopwatch.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    ''' <summary>
    ''' Creates a new DataSet each time, so any lookup tables earlier added to mDSSource by
    ''' BuildRepositoryLookupItem are dropped.
    ''' </summary>
    Private Sub BuildSource()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", False)
        Dim mainStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            mDSSource = New DataSet
            mDTMaster = New DataTable("Master")

            mDTMaster.Columns.Add("General Ledger Account", GetType(System.String))
            mDTMaster.Columns.Add("Debit", GetType(System.Decimal))
            mDTMaster.Columns.Add("Credit", GetType(System.Decimal))
            mDTMaster.Columns.Add("Description", GetType(System.String))
            mDTMaster.Columns.Add("Cost Center", GetType(System.String))
            mDTMaster.Columns.Add("EntryID", GetType(System.Int32))
            mDTMaster.Columns.Add("GLID", GetType(System.Int32))

            mDSSource.Tables.Add(mDTMaster)

            ' Binding before the loop lets the grid's column collection reflect the new table.
            dgMain.DataSource = mDTMaster

            For Each col As GridColumn In gvMain.Columns
                ' Sorting is disabled on every column, so lines keep the order in which they were
                ' added.
                col.OptionsColumn.AllowSort = DefaultBoolean.False
                If col.Name = "colEntryID" Then col.Visible = False
                If col.Name = "colGLID" Then col.Visible = False
                ' Debit and Credit use the "c2" currency format, two decimals, right-aligned;
                ' under an en-US culture 1234.5 shows as $1,234.50.
                If col.Name = "colDebit" Then
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    col.DisplayFormat.FormatString = "c2"
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                ElseIf col.Name = "colCredit" Then
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    col.DisplayFormat.FormatString = "c2"
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                End If
            Next
            dgMain.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            mainStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, mainStopwatch.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a two-column table from ListItem objects, Text under colname and Value as Int32, and
    ''' wraps it in a grid lookup editor.
    ''' </summary>
    Private Function BuildRepositoryLookupItem(arsource As Collections.ArrayList, displaymember As String, valuemember As String, colname As String) As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {arsource, displaymember, valuemember, colname}, False)
        Dim mainStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ri As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
            Dim dt As New DataTable
            dt.Columns.Add(colname, GetType(System.String))
            dt.Columns.Add("Value", GetType(System.Int32))

            For Each li As Common_Objects.ListItem In arsource
                Dim dtr As DataRow = dt.NewRow()
                dtr(colname) = li.Text
                dtr("Value") = li.Value
                dt.Rows.Add(dtr)
            Next
            dt.AcceptChanges()
            ' Any column name other than "General Ledger Account" is treated as the cost-center
            ' lookup.
            If colname = "General Ledger Account" Then
                dt.TableName = "GLAccounts"
            Else
                dt.TableName = "CostCenters"
            End If
            If mDSSource Is Nothing Then mDSSource = New DataSet
            ' Removing first matters because adding a second table with an existing name to a
            ' DataSet throws.
            If mDSSource.Tables.Contains(dt.TableName) Then
                mDSSource.Tables.Remove(dt.TableName)
            End If
            ' The overload that takes a ready table skips this registration step entirely.
            mDSSource.Tables.Add(dt.TableName)

            ri.DataSource = dt
            ri.DisplayMember = colname
            ' The stored value comes from the Value column when valuemember is "Value", while the
            ' shown text always comes from colname.
            ri.ValueMember = valuemember
            ri.Name = "ril" + colname
            ri.NullText = ""
            ' Both overloads attach the same CloseUp handler to every editor they build.
            AddHandler ri.CloseUp, AddressOf EditorClosed

            ' The popup opens as soon as the user types, completes text automatically and lists
            ' only entries whose text starts with what was typed.
            ri.ImmediatePopup = True
            ri.AutoComplete = True
            ri.TextEditStyle = TextEditStyles.Standard
            ri.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith

            ri.PopulateViewColumns()
            ' Every popup column except the display one is hidden, and the display column sorts by
            ' its shown text.
            For Each col As GridColumn In ri.View.Columns
                If col.FieldName <> colname Then
                    col.Visible = False
                Else
                    col.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
                End If
            Next

            Return ri
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            mainStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, mainStopwatch.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function
    ''' <summary>
    ''' Applies the same editor settings as the overload above but binds the caller's table as
    ''' given, without adding anything to mDSSource.
    ''' </summary>
    Private Function BuildRepositoryLookupItem(dt As DataTable, displaymember As String, valuemember As String, colname As String) As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {dt, displaymember, valuemember, colname}, False)
        Dim mainStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ri As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
            ri.DataSource = dt
            ri.DisplayMember = colname
            ri.ValueMember = valuemember
            ri.Name = "ril" + colname
            ri.NullText = ""
            AddHandler ri.CloseUp, AddressOf EditorClosed

            ri.ImmediatePopup = True
            ri.AutoComplete = True
            ri.TextEditStyle = TextEditStyles.Standard
            ri.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith

            ri.PopulateViewColumns()
            For Each col As GridColumn In ri.View.Columns
                If col.FieldName <> colname Then
                    col.Visible = False
                Else
                    col.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
                End If
            Next

            Return ri
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            mainStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, mainStopwatch.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function

    ''' <summary>
    ''' Runs whenever a lookup popup built above closes; its only work is the timing log entry and
    ''' exit.
    ''' </summary>
    Private Sub EditorClosed(sender As Object, e As CloseUpEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim mainStopwatch As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            mainStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, mainStopwatch.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub
End Class
