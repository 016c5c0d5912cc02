' Holds the settings for an AR aging detail report grouped by posting code: as-of date, chosen
' posting codes, and flags for counts, posting-code summary, prior owners and rental client. Two
' constructors fill this state, either from explicit arguments or from a saved
' UserReportDefinition.
Imports CaliberData
Imports CommonClasses
Imports Integrations.PostingCode
Imports AlmeVo.Enums
Partial Public Class ARAgingDetailByPC : Inherits ReportBase
#Region "Class Variables"
    ''' <summary>
    ''' Both constructors overwrite this default: the first always sets True, the second copies
    ''' URD.IncludePriorOwners.
    ''' </summary>
    Private mIncludePrior As Boolean = False
    Private mAsOfDate As Date
    Private mDS As DataSet
    Private mARPostingCodes As ArrayList
    ''' <summary>
    ''' Only the second constructor sets this, so it stays Nothing after the first.
    ''' </summary>
    Private mURD As UserReportDefinition
    Private ShowCounts As Boolean
    ''' <summary>
    ''' Neither constructor assigns these counters, so they start at zero.
    ''' </summary>
    Private countCurrent As Integer
    Private count30 As Integer
    Private count60 As Integer
    Private count90 As Integer
    Private mBShowPostingCodeSummary As Boolean = False
    Private mPostingCodeObjects As ArrayList
    ''' <summary>
    ''' Each constructor overwrites this default with bRental.
    ''' </summary>
    Private mbRentalClient As Boolean = True
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ARAgingDetailByPC"
        End Get
    End Property
#End Region

#Region "Constructors"

    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal arPostingCodes As ArrayList, ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, ByVal bShowPostingCodeSummary As Boolean, ByVal bRental As Boolean)
        MyBase.New(_cp, ReportTypes.ARAgingDetail)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mAsOfDate = dAsOfDate
        mARPostingCodes = arPostingCodes
        ShowCounts = bShowCounts
        mBShowPostingCodeSummary = bShowPostingCodeSummary
        mbRentalClient = bRental
    End Sub

    ''' <summary>
    ''' URD must not be Nothing, because its ReportName, IncludePriorOwners and
    ''' ShowPostingCodeSummary are read here and sReportName is ignored.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal arPostingCodes As ArrayList, ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, ByVal URD As UserReportDefinition, ByVal bRental As Boolean)
        MyBase.New(_cp, ReportTypes.ARAgingDetail)
        ClientID = iClientID
        ReportTitle = URD.ReportName
        ClientName = sClientName
        mIncludePrior = URD.IncludePriorOwners
        mAsOfDate = dAsOfDate
        mARPostingCodes = arPostingCodes
        mURD = URD
        ShowCounts = bShowCounts
        mBShowPostingCodeSummary = mURD.ShowPostingCodeSummary
        mbRentalClient = bRental
    End Sub

#End Region


End Class
