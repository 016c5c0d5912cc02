' Drives the vendor management window and times each of its handlers. Both constructors bind the
' window to one vendor looked up by ID, record the caller's user and insurance-tracking choice,
' and subscribe to the vendor control's InvoiceAdded event; the second also keeps an invoice
' entry. On load, before a fixed cutoff date, the window first rewrites plain EIN, state tax ID
' and SSN values into encoded companion columns, then applies settings and printing. It then
' starts a background worker and blocks on a modal status dialog until loading ends. Any click on
' the main surfaces hides the search results panel.
Imports Common_Objects
Imports CaliberData
Imports APClasses
Imports SharedObjects
Imports AlmeVo
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraBars
Imports APApplicationLayer

Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Defaults to True; each constructor overwrites it, and Load copies it to uVend.TrackInsurance
    ''' and drops the insurance tab when it is False.
    ''' </summary>
    Dim mTrackVendorInsurance As Boolean = True
    ''' <summary>
    ''' The 55 only holds until a constructor reads the real designer height of pnlSearch.
    ''' </summary>
    Dim pnlSearchHeight As Integer = 55

    ''' <summary>
    ''' InitializeComponent must run first because pnlSearch and uVend do not exist before it. gUsr
    ''' is assigned before GetVendor runs.
    ''' </summary>
    Public Sub New(ByRef vID As Integer, ByRef u As Usr, ByVal bTrackVendorInsurance As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        gUsr = u
        mCurVendor = GetVendor(vID)

        AddHandler uVend.InvoiceAdded, AddressOf Me.InvoiceAdded

        mTrackVendorInsurance = bTrackVendorInsurance

        pnlSearchHeight = Me.pnlSearch.Height
    End Sub

    ''' <summary>
    ''' Matches the other constructor step for step, then also stores the invoice entry in
    ''' _invoiceEntry.
    ''' </summary>
    Public Sub New(ByVal oInvoiceEntry As APApplicationLayer.APInvoiceEntry, ByRef iID As Integer, ByRef oUser As Usr, ByVal bTrackVendorInsurance As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        gUsr = oUser
        mCurVendor = GetVendor(iID)

        AddHandler uVend.InvoiceAdded, AddressOf Me.InvoiceAdded

        mTrackVendorInsurance = bTrackVendorInsurance

        pnlSearchHeight = Me.pnlSearch.Height
        Me._invoiceEntry = oInvoiceEntry
    End Sub

    ''' <summary>
    ''' A single handler serves the form, bar items, search panel, tree and vendor control, so a
    ''' click on any of them hides the search results.
    ''' </summary>
    Private Sub frmDXMain_Click(sender As Object, e As EventArgs) Handles Me.Click, BarManager1.ItemClick, pnlSearch.Click, tvMain.Click, uVend.Click
        ' Every timed handler here follows the same pattern: Enter, stopwatch, Fault then rethrow
        ' on error, and Log with elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod("frmDXMain_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            pnlSearchResults.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod("frmDXMain_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMain).GetMethod("frmDXMain_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

    Private Sub frmVendor_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMain).GetMethod("frmVendor_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Manage Vendors", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim sSql As String = ""
            ' Runs only on loads before the cutoff date.
            If Date.Today < #12/1/2017# Then
                Try
                    ' Two passes per column pair. Example: vendor 7 has an EIN and an empty
                    ' FedTaxID, so the first statement leaves it alone and it gets "UPDATE Vendors
                    ' SET FedTaxID = <ENCRYPT64 of EIN> WHERE VendorID = 7". Its EIN is only
                    ' blanked by the first statement on a later load, once FedTaxID is filled.
                    DT.ExecuteSQL("UPDATE Vendors SET EIN = '' WHERE ISNULL(EIN, '') <> '' AND ISNULL(FedTaxID, '') <> ''", "", Nothing)
                    sSql = "SELECT VendorID, EIN FROM Vendors WHERE ISNULL(EIN, '') <> '' AND ISNULL(FedTaxID, '') = ''"
                    Dim dsY As New DataSet
                    If DT.SelectFill(sSql, "VND", dsY, "") Then
                        Dim arY As New ArrayList
                        For Each y As DataRow In dsY.Tables("VND").Rows
                            Dim sY As String = sNull(y.Item("EIN"), 0, True)
                            sSql = "UPDATE Vendors SET FedTaxID = " & sNull(ENCRYPT64(sY), 1, True) & " WHERE VendorID = " & iNull(y.Item("VendorID"), 0, True)
                            arY.Add(sSql)
                        Next
                        ' The per-vendor statements go out as one batch, and only when at least
                        ' one row matched.
                        If arY.Count > 0 Then DT.ExecuteMultipleASYNC(arY, "")
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Same two passes for StateTaxID into StateTaxIDNum.
                    DT.ExecuteSQL("UPDATE Vendors SET StateTaxID = '' WHERE ISNULL(StateTaxID, '') <> '' AND ISNULL(StateTaxIDNum, '') <> ''", "", Nothing)
                    sSql = "SELECT VendorID, StateTaxID FROM Vendors WHERE ISNULL(StateTaxID, '') <> '' AND ISNULL(StateTaxIDNum , '') = ''"
                    Dim dsY As New DataSet
                    If DT.SelectFill(sSql, "VND", dsY, "") Then
                        Dim arY As New ArrayList
                        For Each y As DataRow In dsY.Tables("VND").Rows
                            Dim sY As String = sNull(y.Item("StateTaxID"), 0, True)
                            sSql = "UPDATE Vendors SET StateTaxIDNum = " & sNull(ENCRYPT64(sY), 1, True) & " WHERE VendorID = " & iNull(y.Item("VendorID"), 0, True)
                            arY.Add(sSql)
                        Next
                        If arY.Count > 0 Then DT.ExecuteMultipleASYNC(arY, "")
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Same two passes for SSN into SSNum.
                    DT.ExecuteSQL("UPDATE Vendors SET SSN = '' WHERE ISNULL(SSN, '') <> '' AND ISNULL(SSNum, '') <> ''", "", Nothing)
                    sSql = "SELECT VendorID, SSN FROM Vendors WHERE ISNULL(SSN, '') <> '' AND ISNULL(SSNum, '') = ''"
                    Dim dsY As New DataSet
                    If DT.SelectFill(sSql, "VND", dsY, "") Then
                        Dim arY As New ArrayList
                        For Each y As DataRow In dsY.Tables("VND").Rows
                            Dim sY As String = sNull(y.Item("SSN"), 0, True)
                            sSql = "UPDATE Vendors SET SSNum = " & sNull(ENCRYPT64(sY), 1, True) & " WHERE VendorID = " & iNull(y.Item("VendorID"), 0, True)
                            arY.Add(sSql)
                        Next
                        If arY.Count > 0 Then DT.ExecuteMultipleASYNC(arY, "")
                    End If
                Catch ex As Exception
                End Try
            End If
            LoadFormSettings()
            pd = New System.Drawing.Printing.PrintDocument
            ' A new PrintDocument is created on each load, and its pages are drawn by
            ' pd_PrintPage.
            AddHandler pd.PrintPage, AddressOf pd_PrintPage

            uVend.TrackInsurance = mTrackVendorInsurance
            If Not mTrackVendorInsurance Then
                uVend.tabMain.TabPages.Remove(uVend.tpInsurance)
            End If

            ' forText defaults to "All", which gives "Vendor Management - All". An empty forText
            ' leaves just "Vendor Management".
            Me.Text = "Vendor Management" & IIf(forText <> "", " - " & forText, "")

            ' The worker is started before the modal dialog. ShowDialog then blocks Load until the
            ' dialog is closed, so bIsLoading only becomes False after that.
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerReportsProgress = True
            bwLoad.RunWorkerAsync()
            fStatus = New Common_Objects.frmStatusWithProgressBar("Loading Vendor Screen...", True, False)
            fStatus.StartPosition = FormStartPosition.CenterScreen
            fStatus.ShowDialog()
            Me.BringToFront()
            bIsLoading = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMain).GetMethod("frmVendor_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMain).GetMethod("frmVendor_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "AP.Manage Vendors")
        End Try
    End Sub

#Region " Variables "
    Dim titleFont As Font = New System.Drawing.Font("Calibri", 18, FontStyle.Regular)
    Dim printFont As Font = New System.Drawing.Font("Calibri", 10, FontStyle.Regular)
    ''' <summary>
    ''' Two vendor lists are kept: the full set and the active subset.
    ''' </summary>
    Dim arAllVendors As List(Of Vendor) = New List(Of Vendor)
    Dim arActiveVendors As List(Of Vendor) = New List(Of Vendor)
    Dim bReload As Boolean = False
    Dim bSuccess As Boolean = False
    Dim fSettings As New Settings
    Dim bSuspendSearch As Boolean = False
    Dim bSuspendColumnPersist As Boolean = False
    Dim forText As String = "All"
    ''' <summary>
    ''' Stays True for the whole Load, until the status dialog closes.
    ''' </summary>
    Private bIsLoading As Boolean = True

    Private mShowInactiveNodes As Boolean = False

#End Region

End Class
