' Builds a billing preview form that lists billing transaction rows in the grid dgMain. The
' constructors copy connection details from DT, read a user setting that decides whether divisions
' are hidden, and either maximize the window or size it. The Load handler then either preloads one
' billing record into a grid moved onto pnlMain or enables the filter panel. Rows arrive through
' the AddRow and AddRows event handlers, which flatten each transaction record into seventeen cell
' values and keep the record in the row's Tag. Every method is wrapped in enter, fault and
' elapsed-time logging, and faults are rethrown.
Imports Common_Objects
Imports CaliberCommunication
Imports System.Net.Mail
Imports CommonObjects
Imports CaliberPrinting
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports System.Linq
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.TextEdit
Imports Serilog.Core
Imports System.Reflection
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sizing-only constructor: unlike the overload below, it leaves mLoadAll False and never calls
    ''' InitializeBillSources. The connection fields are assigned in the body, so these values
    ''' replace the field initializers' empty defaults.
    ''' </summary>
    Public Sub New(ByVal ht As Integer, ByVal wd As Integer, ByVal maximized As Boolean)
        mCNString = DT.ConnectionString
        mURL = DT.URL
        mCNType = DT.ConnectionType
        Dim temp As String = ""
        Dim err As String = ""
        DT.GetUserSetting(0, temp, err)

        ' The converted setting drives the hierarchy button's state and caption in
        ' InitializeBillSources, so it must be read before that method runs.
        mbHideDivisions = CBool(xNullFunctions.bNull(temp, 0, True))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' When maximized is True, ht and wd are ignored. Otherwise the size is built width first,
        ' so wd 800 and ht 600 give an 800 by 600 window.
        If maximized Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.Size = New System.Drawing.Size(wd, ht)
        End If

    End Sub

    ''' <summary>
    ''' Same setup as the sizing constructor, plus storing LoadAll and preparing the bill-source
    ''' controls.
    ''' </summary>
    Public Sub New(ByVal LoadAll As Boolean, ByVal ht As Integer, ByVal wd As Integer, ByVal maximized As Boolean)
        mCNString = DT.ConnectionString
        mURL = DT.URL
        mCNType = DT.ConnectionType
        Dim temp As String = ""
        Dim err As String = ""
        DT.GetUserSetting(0, temp, err)
        mbHideDivisions = CBool(xNullFunctions.bNull(temp, 0, True))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mLoadAll = LoadAll
        If maximized Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.Size = New System.Drawing.Size(wd, ht)
        End If

        ' Must follow InitializeComponent, because it touches bbiHierarchy and rAll, which exist
        ' only after the designer code has run.
        InitializeBillSources()
    End Sub

#Region " DECLARATIONS "

    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private captionBars As Boolean = True
    Private closeButtons As Boolean = False
    Private arClients As New ArrayList
    Private mARClientSettings As New ArrayList
    Private WithEvents cb As ControlsLib.BMComboBox
    Private bBillingRecordLoading As Boolean = False
    Private arColumns As New ArrayList
    Private arOneTimeSourceIDs As New ArrayList
    Private CheckedValue As String = "þ"
    Private UncheckedValue As String = "¨"
    Private source As Integer = 0
    Private mTotal As Decimal = 0
    Private mTotalCount As Integer = 0
    Private mBManualPostDate As Boolean = False
    Private mPostPaymentsForDoNotAcceptAccounts As Boolean = False
    Private mLoadAll As Boolean = False

    Private mSuspended As Boolean = False
    Private mRunAutoApplication As Boolean = False
    Private mSource As Integer = 0
    Private mProgressPercent As Integer = -1

    Private theString As String = ""

#End Region

#Region " CURRENCY PROPERTIES "

    Private mMustMatch As Boolean = True

#End Region

#Region " FORM STATE "

    Private rectNewImport As New System.Drawing.Rectangle(18, 151, 95, 13)
    Private rectEdit As New System.Drawing.Rectangle(18, 171, 95, 13)
    Private bLoading As Boolean = False
    Private mCNString As String = ""
    Private mURL As String = ""
    ''' <summary>
    ''' Stays Unknown only until a constructor copies DT.ConnectionType into it.
    ''' </summary>
    Private mCNType As AlmeVo.Enums.ConnectionTypes = AlmeVo.Enums.ConnectionTypes.Unknown
    Private mbHideDivisions As Boolean = False
    Private mbDataLoaded As Boolean = False
    Private bCheckingParent As Boolean = False
    Private mBWProcesses As Integer = 0
    ''' <summary>
    ''' Set in the Load handler from the BillingPreview.UseBulkLoad setting.
    ''' </summary>
    Private mUseNewLoading As Boolean = False
    Private mbMultiple As Boolean = False

#End Region

#Region " GET BILLING PREVIEW SOURCE "

    ''' <summary>
    ''' The toggle caption always names the view the button will switch to. With divisions hidden,
    ''' the button is pressed and offers "Show Divisions"; otherwise it is released and offers "Show
    ''' Client List Only".
    ''' </summary>
    Private Sub InitializeBillSources()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            If mbHideDivisions Then
                bbiHierarchy.Down = True
                bbiHierarchy.Caption = "Show Divisions"
            Else
                bbiHierarchy.Down = False
                bbiHierarchy.Caption = "Show Client List Only"
            End If
            ' bLoading is raised only while rAll is checked in code, so any code that tests the
            ' flag can treat this change as setup rather than a user choice.
            bLoading = True
            rAll.Checked = True
            bLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on success and on failure alike, so the elapsed time is always logged, even
            ' after the fault has been rethrown.
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

#End Region

#Region " SOURCES "

    ''' <summary>
    ''' Backs mCurBillingRecordID, which the Load handler reads. Set it, and CurrentClientID, before
    ''' the form loads to open in single-record mode.
    ''' </summary>
    Public Property CurrentBillingRecordID1() As Integer
        Get
            Return mCurBillingRecordID
        End Get
        Set(ByVal value As Integer)
            mCurBillingRecordID = value
        End Set
    End Property

    Public Property CurrentClientID() As Integer
        Get
            Return mCurClientID
        End Get
        Set(ByVal value As Integer)
            mCurClientID = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only. Setting it also raises mBManualPostDate, so FindBillingRecord receives both the
    ''' date and a flag saying a date was supplied. If it is never set, the flag stays False.
    ''' </summary>
    Public WriteOnly Property ManualPostDate() As DateTime
        Set(ByVal value As DateTime)
            mBManualPostDate = True
            mManualPostDate = value
        End Set
    End Property

#End Region

#Region " FORM LOAD "

    Private Sub frmBillingPreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {sender, e}, False)

        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            ' The setting text is compared case-insensitively with "true", so "TRUE" or "True"
            ' enables bulk loading and any other text leaves it off.
            mUseNewLoading = String.Compare(xNullFunctions.sNull(Common_Objects.CommonFunctions.GetSetting("BillingPreview.UseBulkLoad"), 0, True), "true", True) = 0

            LoadForm()
            ' Images are picked by index, so reordering ImageList2 changes these pictures.
            pbConfigure.Image = ImageList2.Images(4)
            pbPrint.Image = ImageList2.Images(9)

            'If we are opening the Billing Preview from a Billing Record, preload the corresponding Billing Record and get rid of the splitter....
            If mCurBillingRecordID > 0 Then
                ' The record is loaded first. Then dgMain is detached from its current parent and
                ' added to pnlMain, so the grid survives the removal of SplitContainerControl1 and
                ' fills the form on its own.
                FindBillingRecord(mCurClientID, mCurBillingRecordID, mManualPostDate, mBManualPostDate)
                Me.Controls.Remove(SplitContainerControl1)
                dgMain.Parent.Controls.Remove(dgMain)
                pnlMain.Controls.Add(dgMain)
                SplitContainerControl1.Visible = False
                ' AddRows sets this flag to True and does not clear it, so it is cleared here once
                ' loading has finished.
                bBillingRecordLoading = False
                ' Totals are calculated once, after all the record's rows are in the grid, rather
                ' than per row.
                CalculateTotals()
                source = 1 ' it is the billing source

            Else
                pvFilters.Enabled = True
                source = 0
            End If
            ' Runs on both paths, after the single-record or filter choice has been made.
            LoadSettings()
            colAddToDeposit.Visible = gDepositSettings.UseDepositSlips
            ' Pending window messages are processed before and after BringToFront, so the form
            ' paints and comes forward before Load returns.
            Application.DoEvents()
            Me.BringToFront()
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

#End Region

#Region " ADD ROW "

    ''' <summary>
    ''' Builds one grid row from a transaction. The inner catch shows the message and swallows it,
    ''' so a bad record does not reach the code that raised AddRow. Passing calctotals False lets a
    ''' caller add many rows and total them once.
    ''' </summary>
    Private Sub fBST_AddRow(ByRef btr As Common_Objects.BillingTransactionRecord, ByVal calctotals As Boolean) Handles Me.AddRow
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {btr, calctotals}, False)

        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim aRow As New ControlsLib.DJDataGridViewRow
                Dim cellValues As New ArrayList

                ' The order of these values must match the grid's column order, and it must stay
                ' identical to the list in fBST_AddRows.
                cellValues.Add(btr.ClientName)
                cellValues.Add(btr.ClientCode)
                cellValues.Add(btr.GroupName)
                cellValues.Add(btr.GroupCode)
                cellValues.Add(btr.UnitAccountNumber)
                cellValues.Add(btr.OwnerName)
                cellValues.Add(btr.UnitAddress)
                cellValues.Add(btr.LotNumber)
                cellValues.Add(btr.TAcctName)
                cellValues.Add(btr.PostingCodeString)
                cellValues.Add(btr.CostCenter)
                cellValues.Add(btr.PostingDateString)
                cellValues.Add(btr.Description)
                cellValues.Add(btr.RefNumber)
                cellValues.Add(btr.AmountString)
                cellValues.Add(btr.ACH)
                ' The last cell is a flag. A posting code of type CLC gives True, and any other
                ' type gives False.
                If btr.PostingCode.Type = PostingCodeTypes.CLC Then
                    cellValues.Add(True)
                Else
                    cellValues.Add(False)
                End If
                ' Keeping the record in Tag lets later code read the full transaction behind a
                ' row, not just its display strings.
                CreateCells_THREADSAFE(Me.dgMain, aRow, CType(cellValues.ToArray(GetType(Object)), Object()))
                aRow.Tag = btr
                If calctotals Then CalculateTotals()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Adds every transaction of a billing record without computing totals. An empty
    ''' TransactionItems adds no rows, but the loading flag is still set and grid layout is still
    ''' suspended.
    ''' </summary>
    Private Sub fBST_AddRows(ByRef br As Common_Objects.BillingRecord) Handles Me.AddRows
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", New Object() {br}, False)

        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try

                ' Layout is suspended before the loop, so the grid does not re-lay itself out
                ' after each added row.
                bBillingRecordLoading = True
                DGMainSuspendLayout_THREADSAFE()

                For Each btr As BillingTransactionRecord In br.TransactionItems
                    Dim aRow As New ControlsLib.DJDataGridViewRow
                    Dim cellValues As New ArrayList

                    cellValues.Add(btr.ClientName)
                    cellValues.Add(btr.ClientCode)
                    cellValues.Add(btr.GroupName)
                    cellValues.Add(btr.GroupCode)
                    cellValues.Add(btr.UnitAccountNumber)
                    cellValues.Add(btr.OwnerName)
                    cellValues.Add(btr.UnitAddress)
                    cellValues.Add(btr.LotNumber)
                    cellValues.Add(btr.TAcctName)
                    cellValues.Add(btr.PostingCodeString)
                    cellValues.Add(btr.CostCenter)
                    cellValues.Add(btr.PostingDateString)
                    cellValues.Add(btr.Description)
                    cellValues.Add(btr.RefNumber)
                    cellValues.Add(btr.AmountString)
                    cellValues.Add(btr.ACH)
                    If btr.PostingCode.Type = PostingCodeTypes.CLC Then
                        cellValues.Add(True)
                    Else
                        cellValues.Add(False)
                    End If
                    CreateCells_THREADSAFE(Me.dgMain, aRow, CType(cellValues.ToArray(GetType(Object)), Object()))
                    aRow.Tag = btr
                Next
            Catch ex As Exception
                ' An exception stops the loop at the failing item. Rows added before it stay in
                ' the grid, and the message is shown under gBrandName.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' When NodeChecked fires, only the entry and timing logs run.
    ''' </summary>
    Private Sub fBST_NodeChecked() Handles Me.NodeChecked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Billing Preview", False)

        Dim watch As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

#End Region

End Class
