' Holds the options of a detailed AR aging report, which one of two constructors fills and private
' fields keep for the rest of the partial class. One constructor takes every flag directly; the
' other reads the prior-owner and posting-code-summary settings from a saved user report
' definition.
Imports CommonClasses
Imports AlmeVo
Imports CaliberAPI
Imports CommonObjects

Partial Public Class ArAgingReportDetail
    Inherits CommonClasses.ReportBase

    Private mIncludePrior As Boolean = False
    Private mAsOfDate As Date
    Private mDS As DataSet
    ''' <summary>
    ''' Stays Nothing when the report is built with the constructor that takes explicit flags.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    Private ShowCounts As Boolean
    Dim countCurrent, count30, count60, count90 As Integer

    Private mPostingCodeObjects As ArrayList
    Private mBShowPostingCodeSummary As Boolean = False

    Private mbRentalClient As Boolean = False

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ARAgingReportDetail"
        End Get
    End Property

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, _
         ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal bShowCounts As Boolean, _
         ByVal bShowPostingCodeSummary As Boolean, ByVal bRental As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.rptRemittanceACHReasPosting)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        ' Without a definition, prior owners are always included.
        mIncludePrior = True
        mAsOfDate = dAsOfDate
        ShowCounts = bShowCounts
        mBShowPostingCodeSummary = bShowPostingCodeSummary
        mbRentalClient = bRental
    End Sub

    ''' <summary>
    ''' Keeps the definition in mURD, so later code can reach its other settings.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, _
       ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal urd As UserReportDefinition, ByVal bShowCounts As Boolean, ByVal bRental As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.rptRemittanceACHReasPosting)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        ' urd is read without a null check, so it must not be Nothing here.
        mIncludePrior = urd.IncludePriorOwners
        mAsOfDate = dAsOfDate
        mURD = urd
        ShowCounts = bShowCounts
        mBShowPostingCodeSummary = mURD.ShowPostingCodeSummary
        mbRentalClient = bRental
    End Sub


End Class
