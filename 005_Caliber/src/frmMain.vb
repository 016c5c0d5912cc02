Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Threading
Imports APCheckPrinting
Imports Caliber.APApplicationLayer
Imports AutoUpdaterDotNET
Imports Serilog
Imports CaliberData
Imports CaliberData.CaliberTransaction
Imports CaliberData.Core
Imports CaliberData.Core.Models
Imports CommonObjects
Imports Common_Objects
Imports BudgetSetupObj
Imports Caliber.SharedObjects
Imports Caliber.SharedObjects.XMLSerialization
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing
Imports StringWriter = System.IO.StringWriter
Imports Newtonsoft.Json
Imports System.Linq
Imports Reports
Imports EmailFormsLibrary.Forms
Imports EmailFormsLibrary.Enums
Imports EmailFormsLibrary.Common
Imports AP___Vendor_Management
Imports Alerts
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports Caliber.TaskAgent.Classes
Imports Caliber.TaskAgent
Imports DevExpress.XtraEditors.Controls
Imports Integrations
Imports DevExpress.Utils


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' WithEvents fields bind to this form's Handles clauses. Assigning a new instance unhooks
    ''' those handlers from the old object and hooks them to the new one. Setting the field to
    ''' Nothing unhooks them entirely.
    ''' </summary>
    Private WithEvents mAdmin As ucAdmin
    ''' <summary>
    ''' Dim at class level declares a Private field, so these form references can only be reached
    ''' from inside frmMain.
    ''' </summary>
    Dim WithEvents frmL As CaliberData.frmLogin
    Dim WithEvents fUsers As frmUsers
    Dim WithEvents fVendMgmt As AP___Vendor_Management.frmDXMain
    Friend WithEvents fInvEntry As AP___Invoice_Entry.frmInvoiceEntry
    Dim WithEvents fTimeTracking As frmTimeTracking

    Private cp As ConnectionParameters


    ''' <summary>
    ''' These tables are Nothing until they are loaded, so any reader must check for Nothing before
    ''' using Rows or Columns.
    ''' </summary>
    Private mDTLBTypes As DataTable
    Private mDTValidationTypes As DataTable
    Private mDTPPTypes As DataTable
    ''' <summary>
    ''' Stores the vendor management process
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents gVendorProc As Process
    ''' <summary>
    ''' Stores the invoice entry process
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents gInvoiceProc As Process
    ''' <summary>
    ''' Stores the vendor management calling form
    ''' </summary>
    ''' <remarks></remarks>
    Public gVendorProcCallingForm
    ''' <summary>
    '''  Stores the invoice entry calling form
    ''' </summary>
    ''' <remarks></remarks>
    Public gInvoiceProcCallingForm

    ''' <summary>
    ''' Stores the status form
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents fStatus As Common_Objects.frmStatus

    ''' <summary>
    ''' Stores the status form with a progress bar
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents fStatusWithProgressBar As Common_Objects.frmStatusWithProgressBar

    ''' <summary>
    ''' Stores all of the files to be downloaded from Caliber during the upgrade process
    ''' </summary>
    ''' <remarks></remarks>
    Private listDownloadFiles As List(Of FileVersionPair)

    ''' <summary>
    ''' stores the current file length for upgrades
    ''' </summary>
    ''' <remarks></remarks>
    Private mCurrentFileLength As Integer

    ''' <summary>
    ''' stores the total size of the current file so it can get the current % done
    ''' </summary>
    ''' <remarks></remarks>
    Private mCurrentFileTotalSize As Integer

    Dim configOverride As ConfigOverride
    Private updateUrls As UpdateUrls


    Dim WithEvents bwConvertTemplates As System.ComponentModel.BackgroundWorker
    Dim WithEvents bwArchive As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Stores the match owner cross checking form
    ''' </summary>
    ''' <remarks></remarks>
    Private fMO As QUAVENO.frmMatchOwner

    Private frmProgressForm As ReportGenUtility.frmProgressDialog

    ''' <summary>
    ''' A Public Const is compiled into every assembly that references it. Changing the value only
    ''' takes effect in those assemblies after they are rebuilt.
    ''' </summary>
    Public Const TASK_AGENT_PARTNER_ID As Integer = 3


    Private _apInvoiceEntry As APApplicationLayer.APInvoiceEntry

    Private _logger As ILogger

    Private listQUAVENOVault As List(Of PPBIAPISetting)
    Private dtQUAVENOData As DataTable


    Private talberoAllowPriorAccountNumbers As Boolean


    Private DragTargetItem As BarItem
    ''' <summary>
    ''' Pending email drop data accepted from a MainMenu drag, imported
    ''' after the menu click has completed.
    ''' </summary>
    Private _pendingEmailDropData As IDataObject
    ''' <summary>
    ''' This is held alongside the pending drop data described above. The two belong to the same
    ''' drop and are only meaningful as a pair.
    ''' </summary>
    Private _pendingEmailDropAsync As IDataObjectAsyncCapability
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, and only after the current message has
    ''' finished. Starting it from the menu click means the import runs after the click handler has
    ''' returned, and it can touch controls without Invoke.
    ''' </summary>
    Private _pendingEmailDropTimer As System.Windows.Forms.Timer
    Private _pendingEmailDropAttempts As Integer

    ''' <summary>
    ''' Unlike devAlert, this alert control is not among the designer declarations. Whatever code
    ''' creates it is also responsible for disposing it.
    ''' </summary>
    Private mCrashRestartNotice As DevExpress.XtraBars.Alerter.AlertControl

#Region " Previously in APRunDelinquency "

    ''' <summary>
    ''' Array of clients within a Delinquency process
    ''' </summary>
    ''' <remarks></remarks>
    Private mARDelinquencyClients As ArrayList

    ''' <summary>
    ''' Array of stages in a delinquency process
    ''' </summary>
    ''' <remarks></remarks>
    Private mARDelinquencyStages As ArrayList

    ''' <summary>
    ''' All of the Delinquency Fees
    ''' </summary>
    ''' <remarks></remarks>
    Private mDSDelinquencyDataSet As DataSet

    ''' <summary>
    ''' Stores the Delinquency Date
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyDate As Date

    ''' <summary>
    ''' Stores the Delinquency Fee Posting Date
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyFeePostingDate As Date

    ''' <summary>
    ''' Stores whether or not the delinquency system output should automatically be outputted
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyRunAutoApplication As Boolean

    ''' <summary>
    ''' Stores an error message 
    ''' </summary>
    ''' <remarks></remarks>
    Private delErMsg As String

    ''' <summary>
    ''' Stores the Delinquency Statement Start Date
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyStatementStartDate As Date

    ''' <summary>
    ''' Weather or not to use the last zero balance date for statement ledgers
    ''' </summary>
    ''' <remarks></remarks>
    Private mUseLastZeroBalanceDate As Boolean

    ''' <summary>
    ''' Stores the Delinquency Statement Due Date
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyStatementDueDate As Date

    ''' <summary>
    ''' Stores each stage that has been selected to run Super Advanced Stored Procedure
    ''' </summary>
    ''' <remarks></remarks>
    Private mArDelinquencySelSuperAdvStat As ArrayList

    ''' <summary>
    ''' Stores the delinquency processing form
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyProcessing As DelinquencyProcessing

    ''' <summary>
    ''' Stores the delinquency list form
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyListForm As frmDelinquencyList

    ''' <summary>
    ''' Stores the result of running the delinquency process
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyResult As Boolean

    ''' <summary>
    ''' Stores the arraylist of delinquency clients produced from the delinquency command
    ''' </summary>
    ''' <remarks></remarks>
    Private mArClientDelinquencyList As ArrayList

    ''' <summary>
    ''' Stores the default DelinquencyListSortType
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelST As AlmeVo.Enums.DelinquencyListSortTypes

    ''' <summary>
    ''' Stores ascending or descending sort order
    ''' </summary>
    ''' <remarks></remarks>
    Private mSortASC As Boolean

    ''' <summary>
    ''' Stores whether of not the system should run the interest process
    ''' </summary>
    ''' <remarks></remarks>
    Private mRunInterestProcess As Boolean

    ''' <summary>
    ''' Stores all of the clients whose transaction account have delinquencies
    ''' </summary>
    ''' <remarks></remarks>
    Private mARDelinquencyTransactionAccounts As List(Of Integer)

    ''' <summary>
    ''' Stores whether or not to also send delinquency fees to prior unit owners
    ''' </summary>
    ''' <remarks></remarks>
    Private mbIncludePriorOwners As Boolean


    ''' <summary>
    ''' Stores whether or not a page break by client in the delinquency list is needed
    ''' </summary>
    ''' <remarks></remarks>
    Private mPageBreakByClient As Boolean

    ''' <summary>
    ''' Stores whether or not the user is generating a image based bank
    ''' </summary>
    ''' <remarks></remarks>
    Private mBAnkType As AlmeVo.Enums.BankFormatTypes

    ''' <summary>
    ''' Stores the delinquency start time
    ''' </summary>
    ''' <remarks></remarks>
    Private mDelinquencyStartTime As Date

    ''' <summary>
    ''' Counts how long the delinquency process runs
    ''' </summary>
    ''' <remarks></remarks>
    Private mTimer As System.Windows.Forms.Timer

#End Region

#Region " ReportGroupMgmt declarations "
    ''' <summary>
    ''' stores a reference to a report group manager object for re-use
    ''' </summary>
    ''' <remarks></remarks>
    Private mReportGroupManager As ReportGroupMgmt
    ''' <summary>
    ''' Stores the Error Message (if any)
    ''' </summary>
    ''' <remarks></remarks>
    Private mReportGroupErMsg As String
    ''' <summary>
    ''' Stores the Input directory for the Prog Folder (stores class files)\regfiles
    ''' </summary>
    ''' <remarks></remarks>
    Private mReportGroupInputDirectory As String
    ''' <summary>
    ''' Stores the client(s)
    ''' </summary>
    ''' <remarks></remarks>
    Private mRGArClients As ArrayList
    ''' <summary>
    ''' Stores the report group ID
    ''' </summary>
    ''' <remarks></remarks>
    Private mReportGroupID As Integer

    Private mCoverSheetTemplateID As Integer

    ''' <summary>
    ''' Stores the report group name
    ''' </summary>
    ''' <remarks></remarks>
    Private mReportGroupName As String

    Private mDSReportGroup As DataSet

    ''' <summary>
    ''' Stores the file path to save all the reports to
    ''' </summary>
    ''' <remarks></remarks>
    Private mRGInputDirectory As String

    ''' <summary>
    ''' Stores weather or not the report group was successful.
    ''' </summary>
    ''' <remarks></remarks>
    Private mRGResult As Boolean

    ''' <summary>
    ''' Stores start date
    ''' </summary>
    ''' <remarks></remarks>
    Private mdStartDate As Date

    ''' <summary>
    ''' Stores end date
    ''' </summary>
    ''' <remarks></remarks>
    Private mdENDDate As Date

    ''' <summary>
    ''' Stores whether or not to display the condensed currency format
    ''' </summary>
    ''' <remarks></remarks>
    Private mbUseCondensedCurrencyFormatting As Boolean

    ''' <summary>
    ''' Stores the various email results from emailing report groups.
    ''' </summary>
    ''' <remarks></remarks>
    Private mRREmailResults As List(Of CommonClasses.RREmailResult)

#End Region

    ''' <summary>
    ''' Stores whether or not the control key is being pressed 
    ''' </summary>
    ''' <remarks></remarks>
    Private mbCTRL As Boolean

    ''' <summary>
    ''' Stores whether or not the alt key is being pressed 
    ''' </summary>
    ''' <remarks></remarks>
    Private mbALT As Boolean

    ''' <summary>
    ''' Stores whether or not the shift key is being pressed
    ''' </summary>
    ''' <remarks></remarks>
    Private mbShift As Boolean

    ''' <summary>
    ''' Stores whether or not the i key is being pressed
    ''' </summary>
    ''' <remarks></remarks>
    Private mbI As Boolean

    ''' <summary>
    ''' Stores whether or not the d key is being pressed
    ''' </summary>
    ''' <remarks></remarks>
    Private mbD As Boolean

    ''' <summary>
    ''' Stores whether or not the z key is being pressed
    ''' </summary>
    ''' <remarks></remarks>
    Private mbZ As Boolean

    ''' <summary>
    ''' Stores whether or not the p key is being pressed
    ''' </summary>
    ''' <remarks></remarks>
    Private mbP As Boolean

    ''' <summary>
    ''' The error text and the error flag are read together. Set both from the same outcome so a
    ''' False flag is never paired with a leftover message from an earlier run.
    ''' </summary>
    Private mACHErrorMessage As String
    Private mACHError As Boolean

    ''' <summary>
    ''' BackgroundWorker.DoWork runs on a thread-pool thread at the same time as the UI. Any of
    ''' these values read by a worker should be set before RunWorkerAsync and left unchanged until
    ''' RunWorkerCompleted has run.
    ''' </summary>
    Private mACHFP As String
    Private mACHDS As DataSet
    Private mACHBank As Common_Objects.Bank

    Private mACHEndDate As Date
    Private mACHDesc As String

    ''' <summary>
    ''' Like the other Date fields, this holds Date.MinValue until it is assigned.
    ''' </summary>
    Private mACHEffectiveDate As Date

    Private mACHConnString As String
    Private mACHURL As String
    ''' <summary>
    ''' An enum field starts at the member whose value is 0. If no member has the value 0, it starts
    ''' at a value no member names.
    ''' </summary>
    Private mACHConnType As AlmeVo.Enums.ConnectionTypes
    Private mACHInputFilePath As String
    Private mACHRunAutoApplication As Boolean

    ''' <summary>
    ''' Reassigning this WithEvents status form moves its Handles-clause handlers to the new
    ''' instance. Closing the form does not clear the field.
    ''' </summary>
    Private WithEvents fACHStatus As Common_Objects.frmStatus

    ''' <summary>
    ''' Stores the Toolbox Menu Form
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents mToolbox As frmToolboxMenu

    ''' <summary>
    ''' Stores whether or not the toolbox is currently loading toolboxes
    ''' </summary>
    ''' <remarks></remarks>
    Private mbToolboxLoading As Boolean

    ' variables used by the validation process
    Private mValidationErMsg As String
    ''' <summary>
    ''' These fields have the same thread rule as the ACH fields. Values that a worker reads must
    ''' stay fixed from RunWorkerAsync until RunWorkerCompleted.
    ''' </summary>
    Private mValidationBank As Common_Objects.Bank

    Private mValidationfp As String
    Private mValidationfpSTOP As String

    Private mValidationbHideTAcctExtension As Boolean
    Private mValidationbIncludeCurrent As Boolean
    Private mValidationbIncludePrior As Boolean
    Private mValidationbIncludeAccount2 As Boolean

    Private mValidationOutputType As AlmeVo.Enums.LockboxOutputTypes
    Private mValidationbRunApplications As Boolean
    ''' <summary>
    ''' An ArrayList stores every element as Object. Because Option Strict is Off, assigning an
    ''' element to a typed variable converts it at run time, and a wrong element type fails there
    ''' with InvalidCastException rather than at compile time.
    ''' </summary>
    Private mValidationar As ArrayList

    Private mValidationResult As Boolean

    Private mValidationIncludeBothOwners As Boolean
    Private mValidationInclude9Digit As Boolean
    Private mValidationInclude10Digit As Boolean
    ''' <summary>
    ''' Declared As Object, so under Option Strict Off every member access on it is late bound. A
    ''' misspelled or absent member surfaces at run time as MissingMemberException.
    ''' </summary>
    Private mValidationCustomFile As Object

    ''' <summary>
    ''' Arrays declared with empty parentheses are Nothing until they are assigned or ReDim'd.
    ''' Reading Length, or calling UBound on them, fails until that has happened.
    ''' </summary>
    Private mNewFile() As String
    Private mCurFile() As String
    Private mUpgradeFileIDS() As Integer
    Private mbShowNoChange As Boolean
    Private count As Integer
    Private c As Integer
    ''' <summary>
    ''' This ArrayList is Nothing until it is created. Its elements are Object, so the same run-time
    ''' conversion rule as mValidationar applies.
    ''' </summary>
    Private arTempFiles As ArrayList
    Private bIsZip As Boolean

    ''' <summary>
    ''' Stores whether not to suspend updation
    ''' </summary>
    ''' <remarks></remarks>
    Dim bSuspendUpdate As Boolean

    ''' <summary>
    ''' Stores whether or not the outgoing ACH is running
    ''' </summary>
    ''' <remarks></remarks>
    Private OutgoingACHRunning As Boolean

    ' variables used by the outgoing achprocess
    Private mOutgoingACHErrorMessage As String
    ''' <summary>
    ''' The outgoing ACH values follow the same pairing rule as the ACH error fields. They also
    ''' follow the same rule for staying fixed while a worker runs.
    ''' </summary>
    Private mOutgoingACHError As Boolean

    Private mOutgoingACHFP As String
    Private mOutgoingACHDS As DataSet
    Private mOutgoingACHBank As Common_Objects.Bank

    Private mOutgoingACHDesc As String

    ''' <summary>
    ''' Holds Date.MinValue until an effective date is stored.
    ''' </summary>
    Private mOutgoingACHEffectiveDate As Date

    Private mOutgoingACHConnString As String
    Private mOutgoingACHURL As String
    Private mOutgoingACHConnType As AlmeVo.Enums.ConnectionTypes
    Private mOutgoingACHInputFilePath As String
    Private mOutgoingACHRunAutoApplication As Boolean

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The Windows Forms designer maintains the declarations in this region. Renaming or removing
    ''' them by hand without going through the designer leaves InitializeComponent and these fields
    ''' out of step.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mniLondon_Liquid_Sky As DJBarButtonItem
    Friend WithEvents mniGlass_Oceans As DJBarButtonItem
    Friend WithEvents mniStardust As DJBarButtonItem
    Friend WithEvents mniXmas_2008_Blue As DJBarButtonItem
    Friend WithEvents mniValentine As DJBarButtonItem
    Friend WithEvents mniMcSkin As DJBarButtonItem
    Friend WithEvents mniSummer_2008 As DJBarButtonItem
    Friend WithEvents mniPumpkin As DJBarButtonItem
    Friend WithEvents mniDark_Side As DJBarButtonItem
    Friend WithEvents mniSpringtime As DJBarButtonItem
    Friend WithEvents mniFoggy As DJBarButtonItem
    Friend WithEvents mniHigh_Contrast As DJBarButtonItem
    Friend WithEvents mniSeven As DJBarButtonItem
    Friend WithEvents mniSharp As DJBarButtonItem
    Friend WithEvents mniSharp_Plus As DJBarButtonItem
    Friend WithEvents mniThe_Asphalt_World As DJBarButtonItem
    Friend WithEvents mniWhiteprint As DJBarButtonItem
    Friend WithEvents mniCaramel As DJBarButtonItem
    Friend WithEvents mniLilian As DJBarButtonItem
    Friend WithEvents mniiMaginary As DJBarButtonItem
    Friend WithEvents mniBlack As DJBarButtonItem
    Friend WithEvents mniOffice_2007_Blue As DJBarButtonItem
    Friend WithEvents mniOffice_2007_Black As DJBarButtonItem
    Friend WithEvents mniOffice_2007_Silver As DJBarButtonItem
    Friend WithEvents mniOffice_2007_Green As DJBarButtonItem
    Friend WithEvents mniOffice_2007_Pink As DJBarButtonItem
    Friend WithEvents mniBlue As DJBarButtonItem
    Friend WithEvents mniDarkroom As DJBarButtonItem
    Friend WithEvents mniBlueprint As DJBarButtonItem
    Friend WithEvents mniMetropolis_Dark As DJBarButtonItem
    Friend WithEvents mniMetropolis As DJBarButtonItem
    Friend WithEvents RefreshToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AdminToolStripMenuItem As DJBarButtonItem
    Friend WithEvents AdminMenuPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents barViewEmailBounceReport As BarButtonItem
    Friend WithEvents bbiNewCentralDispersing As BarButtonItem
    ''' <summary>
    ''' The SplashScreenManager shows its splash or wait form on a separate thread. Calls that close
    ''' it must match the calls that showed it.
    ''' </summary>
    Friend WithEvents SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents PopupMenu2 As PopupMenu
    Friend WithEvents bbiTaskAgentConfiguration As BarButtonItem
    Friend WithEvents BarSubItem10 As BarSubItem
    Friend WithEvents mniCommunityManagerQRCode As BarStaticItem
    Friend WithEvents BarToolbarsListItem2 As BarToolbarsListItem
    Friend WithEvents mniCommunityQRCode As BarButtonItem
    Friend WithEvents mniSuiteManager As BarButtonItem
    Friend WithEvents mniTechCollect As DJBarButtonItem
    Friend WithEvents mniAlli As BarButtonItem
    Friend WithEvents APAutomationBarButtonItem As BarButtonItem
    Friend WithEvents ChartsClientToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ChartsGroupToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ChartsHomeToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ChartsDivisionToolStripMenuItem As DJBarButtonItem
    Friend WithEvents ChartsAccountToolStripMenuItem As DJBarButtonItem
    Friend WithEvents BtnSuiteManager As BarLargeButtonItem
    Friend WithEvents BtnTechCollect As BarLargeButtonItem
    Friend WithEvents BtnAlli As BarLargeButtonItem
    Friend WithEvents BtnEmpty As BarLargeButtonItem
#End Region

End Class
