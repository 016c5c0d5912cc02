' Builds and configures the invoice-entry form for one invoice. The constructor reads
' management-company flags, creates a blank Invoice when no invoice id is given or loads the
' existing one, and only then creates the controls and adjusts them to the invoice's paid state,
' the user's permissions and approval mode. Line-item editing is blocked through the grid's
' ShowingEditor event whenever the invoice is fully paid. ResetSizeAndLoc stores the form's
' current size and position as fresh settings but keeps the vendor-address preference.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects
Imports APClasses
Imports CaliberDocuments.CaliberLongTextEditor
Imports Caliber.Application
Imports Lookups
Imports Caliber.HelperObjects.CaliberApplication
Imports Caliber.Application.CaliberObject
Imports CaliberData
Imports Alerts
Imports Exceptions
Imports Caliber.Exceptions
Imports Serilog
Imports Caliber
Imports Chains
Imports APApplicationLayer

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables and Constants"

    Dim bIChangedThisToo As Boolean = True

    Private _keyTabPressedVendor = False

    Private mRunTelleVanAutomatedFix As Boolean = False

    Private mbAllowRental As Boolean = False

    Private mInitializingForm As Boolean = False

    Private bSelecting As Boolean = False

    Private arColumns As ArrayList = New ArrayList
    Private ExtendedTotal As Decimal = 0.0

    Private bIsFirst As Boolean = True

    Private bSwitching As Boolean = False

    Private arGLExpense As ArrayList = New ArrayList
    Private arGLExpenseIDS As ArrayList = New ArrayList
    Private arCostCenter As ArrayList = New ArrayList

    Private WithEvents cb As BMComboBox

    Private bIsLoading As Boolean = False

    Private bLoadingLineItems As Boolean = False

    Private arVendorCodes As ArrayList = New ArrayList
    Private InvoiceStatus As String = ""
    Private mEditStatus As EditStatuses = EditStatuses.UnlockEverything
    Private bOnHold As Boolean = False
    Private bRejected As Boolean = False
    Private bIsNewInvoice As Boolean = False
    Private bReadOnly As Boolean = False
    Private mAutoCheckPostToGL As Boolean = False

    Private WithEvents fTV As frmTiffViewer
    Private bVendorLeaving As Boolean = False
    Private mIsRecurringInvoice As Boolean = False
    Private mRecurringInvoiceID As Integer = 0
    Private mShowRecurringPopup As Boolean = True
    Private mBChanged As Boolean = False

    Private mEnableThirdPartyVendorPayments As Boolean = False
    Private mbLoadedVendors As Boolean = False
    Private mbLoadedOtherPayees As Boolean = False
    Private mbLoadedOwners As Boolean = False
    Private mbLoadedEmployees As Boolean = False
    Private mApprovalMode As Boolean = False

    Private mCurrIndex As Integer = 0
    Private mbSaveHappened As Boolean = False

    ''' <summary>
    ''' Column captions for the line-item grid; colVendorCredit and colManualVendorCredit hold the
    ''' same caption text, "Vendor Credit".
    ''' </summary>
    Private colCostCenter As String = "Cost Center"
    Private colCode As String = "Code"
    Private colVendorCredit As String = "Vendor Credit"
    Private colExpenseGLAccount As String = "Expense GL Account"
    Private colExtendedPrice As String = "Amount"
    Private colPostingDate As String = "Posting Date"
    Private colQuantity As String = "Quantity"
    Private colUnitPrice As String = "Unit Price"
    Private colAdjustment As String = "Adjustment"
    Private colDescription As String = "Description"
    Private colLongDescription As String = "Long Description"
    Private colManualVendorCredit As String = "Vendor Credit"
    Private col1099Item As String = "1099 Item"
    Private colUnitofMeasure As String = "Unit of Measure"
    Private colWorkOrderNum As String = "Work Order #"
    Private colRentalAddress As String = "Rental Address"
    Private colPostingCode As String = "Posting Code"
    Private colSearch As String = "Search"

    Private mCanSelectEmployeeAsPayee As Boolean = True

#End Region

    Private RemoveMe As Integer = 0

    Private bAPApprovalChanged As Boolean = False
    Private bMgrApprovalChanged As Boolean = False
    Private bBrdApprovalChanged As Boolean = False
    Private bIChangedThis As Boolean = True
    Private _Saving As Boolean = False
    Private arBWLs As ArrayList = New ArrayList
    Private mThreadComplete As Boolean = False
    Private cnSTRING As String = ""
    Private wsURL As String = ""
    Private cnType As AlmeVo.Enums.ConnectionTypes = CType(5, AlmeVo.Enums.ConnectionTypes)
    Private usrAllCostCenters As Boolean = False
    Private usrRefID As Integer = 0
    Private usrVendorRoleProperty As Boolean = False
    Private mbRunningEmptyRow As Boolean = False
    Private mbEmptyRowCount As Integer = 0
    Private mSaveButtonState As Boolean = True
    Private mSaveExitButtonState As Boolean = True
    Private mCloseButtonState As Boolean = True
    Private mbSuppressGLCheckMessage As Boolean = False
    Private mbSkipThisPostToGLCheck As Boolean = False
    Private bAutoPostedGL As Boolean = False
    Private bAutoCheckedAPA As Boolean = False
    Private bAutoCheckedBoardA As Boolean = False
    Private bAutoCheckedMGRA As Boolean = False
    Private bAutoCheckedReadyToPay As Boolean = False
    Private mbUsedtIFFViewer As Boolean = False
    Private bDontCheckForRecurring As Boolean = False
    Private mbInvoiceSaved As Boolean = False
    Private mInvoiceSaveErMsg As String = ""
    Private mReloadINvoice As Boolean = False
    Private mbSaveAndNew As Boolean = False
    Private bInvoiceNumberHasChanged As Boolean = False
    Private theString As String = ""
    Private mMustMatch As Boolean = True
    Private mBankGlAccountList As List(Of Common_Objects.ListItem) = New List(Of Common_Objects.ListItem)
    Private mCurClientIsRental As Integer = 0
    Private mRAddressVisible As Boolean = False
    Private mPostingCodeVisible As Boolean = False
    ''' <summary>
    ''' A logger is obtained per form type when the instance is constructed.
    ''' </summary>
    Private _logger As ILogger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)

    ''' <summary>
    ''' Write-only: callers can set the flag but cannot read it back through this property.
    ''' </summary>
    Public WriteOnly Property RunTelleVanAutomatedFix As Boolean
        Set(value As Boolean)
            mRunTelleVanAutomatedFix = value
        End Set
    End Property

    ''' <summary>
    ''' vID and cID become the current vendor and client ids, iID selects the invoice (0 means a new
    ''' one), and arInvoiceIDS is the list used for next-invoice navigation in approval mode.
    ''' </summary>
    Sub New(ByVal vID As Integer, ByVal cID As Integer, ByVal iID As Integer,
            ByVal u As SharedObjects.Usr, ByVal ApprovalMode As Boolean,
            ByVal arInvoiceIDS As ArrayList)

        mCanSelectEmployeeAsPayee = u.CheckRoleProperty("Allow selecting 'Employee' as payee", True)
        mApprovalMode = ApprovalMode
        mARInvoices = arInvoiceIDS

        Cursor = Cursors.WaitCursor
        mInitializingForm = True

        ' Both settings start False and stay False if the query fills nothing; if several rows
        ' come back, each one overwrites the flags, so the last row wins.
        Dim sql2 = ""
        sql2 = "SELECT EnableThirdPartyVendorPayments, UseRental FROM MgmtCoSettings"
        Dim ds As New DataSet
        If DT.SelectFill(sql2, "MGMT", ds, "") Then
            For Each dr As DataRow In ds.Tables(0).Rows
                mEnableThirdPartyVendorPayments = xNullFunctions.bNull(dr("EnableThirdPartyVendorPayments"), 0, True)
                mbAllowRental = xNullFunctions.bNull(dr("UseRental"), 0, True)
            Next
        End If
        ' Subscribes to the shared vendor-saved event so that ReloadVendors runs whenever vendor
        ' changes are saved.
        AddHandler EventFactory.Factory.VendorChangesSaved, New EventFactory.Factory.VendorChangesSavedEventHandler(AddressOf ReloadVendors)
        gUsr = u

        ' The invoice must exist before the rental check and the IsFullyPaid checks below, which
        ' both read it.
        If iID = 0 Then
            curInvoice = New Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            bIsNewInvoice = True
        Else
            curInvoice = GetInvoice(iID)
        End If

        ' Rental handling is turned off for an invoice already marked RentalRemit, even when the
        ' company setting allows rental.
        If mbAllowRental AndAlso Not curInvoice Is Nothing AndAlso curInvoice.RentalRemit Then
            mbAllowRental = False
        End If

        InitializeComponent()

        Icon = Favicon

        ' Settings are loaded into a fresh InvoiceFormSettings object, which is passed to its own
        ' load method.
        mFS = New InvoiceFormSettings
        mFS.LoadFormSettings(mFS)

        ' Save-and-next, next, check number and payment date start hidden; approval mode can show
        ' the navigation buttons again further down.
        btnSaveNext.Visible = False
        btnNext.Visible = False
        txtCheckNumber.Visible = False
        lblCheckNumber.Visible = False
        dtpPaymentDate.Visible = False
        lblPaymentDate.Visible = False

        curVendorID = vID
        curClientID = cID


        ' Both conditions must hold: a fully paid invoice with Amount 0 keeps its save buttons,
        ' while one fully paid at 250.00 loses them.
        If curInvoice.IsFullyPaid And curInvoice.Amount > 0 Then
            btnSave.Visible = False
            btnSaveNew.Visible = False
        End If

        LoadPermissions()

        ' AndAlso means the invoice list's Count is read only in approval mode; navigation appears
        ' only with two or more ids, so a single id keeps the buttons hidden.
        If mApprovalMode AndAlso mARInvoices.Count > 1 Then
            btnSaveNext.Visible = True
            btnNext.Visible = True
            btnSaveNext.Enabled = True
            btnNext.Enabled = True
            pnlStatus.Visible = False
        End If

        chkReceived.Enabled = False

        LoadDocuments()

        ' The handler is attached after InitializeComponent because the grid view only exists from
        ' that point.
        AddHandler gvILIS.ShowingEditor, AddressOf GridView1_ShowingEditor

    End Sub

#Region "Invoice Line Items Grid Stuff"

    ''' <summary>
    ''' Cancelling the event stops any cell editor from opening, so every line item is read-only
    ''' once the invoice is fully paid.
    ''' </summary>
    Public Sub GridView1_ShowingEditor(ByVal sender As GridView, ByVal e As System.ComponentModel.CancelEventArgs)

        If curInvoice.IsFullyPaid() = True Then
            e.Cancel = True
        End If

    End Sub
#End Region

#Region "Resizing Code"

    ''' <summary>
    ''' A new settings object is built instead of changing the existing one, so only size, location,
    ''' Maximized and ShowVendorAddress carry these values.
    ''' </summary>
    Public Sub ResetSizeAndLoc()
        Dim bTemp As Boolean = False
        ' Keeps the vendor-address preference across the reset; when no settings were loaded, it
        ' falls back to False.
        If mFS IsNot Nothing Then bTemp = mFS.ShowVendorAddress
        mFS = New InvoiceFormSettings
        mFS.FormSize = Size
        mFS.Location = Location
        ' Maximized is always saved as False, so the stored size is the one reapplied.
        mFS.Maximized = False
        mFS.ShowVendorAddress = bTemp
        mFS.SaveFormSettings(mFS)
    End Sub

#End Region


End Class
