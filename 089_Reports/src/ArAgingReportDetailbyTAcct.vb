' Holds the settings for the accounts-receivable aging detail report for the account IDs passed
' in, filled in by one of two constructors. The first takes every option directly from its
' arguments. The second reads prior-owner inclusion and the posting code summary flag from a saved
' user report definition and keeps that definition.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting

Partial Public Class ArAgingReportDetailbyTAcct
    Inherits ReportBase
    ''' <summary>
    ''' Returns a fixed key, unlike ReportTitle, which each constructor takes from the caller's
    ''' report name.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "ARAgingReportDetailByTAcct"
        End Get
    End Property

    ''' <summary>
    ''' Holds the caller's own list reference, so later changes the caller makes to that list are
    ''' seen here.
    ''' </summary>
    Private mAcctIDs As ArrayList
    Private mIncludePrior As Boolean = False

    Private mAsOfDate As Date
    Private mDS As DataSet
    ''' <summary>
    ''' Left as Nothing when the report is built with the first constructor.
    ''' </summary>
    Private mURD As NewReportDefinitions.UserReportDefinition = Nothing

    Private ShowCounts As Boolean
    ''' <summary>
    ''' Per-bucket counters, meaningful only when ShowCounts is set.
    ''' </summary>
    Private countCurrent As Integer
    Private count30 As Integer
    Private count60 As Integer
    Private count90 As Integer

    Private mbShowPostingCodeSummary As Boolean = False
    Private mPostingCodeObjects As ArrayList

    Private mbRentalClient As Boolean = False

    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dAsOfDate As Date, bShowCounts As Boolean,
                   tAcctIDs As ArrayList, bShowPostingCodeSummary As Boolean, bRental As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.RptARAgingDetailByTAcct)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        ' Without a saved definition, prior owners are always included; only the
        ' definition-based constructor can leave them out.
        mIncludePrior = True
        mAsOfDate = dAsOfDate
        ShowCounts = bShowCounts
        mAcctIDs = tAcctIDs
        mbShowPostingCodeSummary = bShowPostingCodeSummary
        mbRentalClient = bRental
    End Sub

    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dAsOfDate As Date,
                   urd As NewReportDefinitions.UserReportDefinition, bShowCounts As Boolean, tAcctIDs As ArrayList, bRental As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.RptARAgingDetailByTAcct)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        ' urd must not be Nothing; this read fails on it before the remaining fields are set.
        mIncludePrior = urd.IncludePriorOwners
        mAsOfDate = dAsOfDate
        mURD = urd
        ShowCounts = bShowCounts
        mAcctIDs = tAcctIDs
        ' Reads through mURD, so it must stay after mURD is assigned above; here the definition,
        ' not an argument, decides the summary.
        mbShowPostingCodeSummary = mURD.ShowPostingCodeSummary
        mbRentalClient = bRental
    End Sub
End Class
