' Wraps a KeysResidentStaffRequests report in the ReportBase interface. The constructor builds it
' into mRB from the caller's arguments, and ReportName, RunReport and RunHTMLReport forward to
' mRB, copying its ReportHTML onto this object after each run. With the ReportID overload, mRB is
' built only when the id equals KeysResidentStaffRequests. Otherwise every member falls back to an
' empty name or False.
Imports Caliber.CustomReports
Imports Caliber.CustomReports.Keys
Imports AlmeVo

Namespace Caliber.CustomReports.Keys
Public Class CustomReport
    Inherits CommonClasses.ReportBase
    Private mDSBalances As DataSet
    Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mReportName As String = ""
    Private mReportDate As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""

    Private mARSummaryObjects As System.Collections.ArrayList
    Private mARDateRanges As System.Collections.ArrayList

    Private mActualStartingBalance As Decimal = 0
    Private mBudgetStartingBalance As Decimal = 0
    ''' <summary>
    ''' Holds the report that does the work; it is Nothing only after the ReportID overload is given
    ''' a different id.
    ''' </summary>
    Private mRB As CommonClasses.ReportBase = Nothing

    'Revision History
    '5/2/13

    Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dReportDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)
        ' This overload always registers the base under KeysResidentStaffRequests, whatever report
        ' was asked for.
        MyBase.New(cp, AlmeVo.Enums.ReportTypes.KeysResidentStaffRequests)
        ' mRB is still Nothing at this point, so the given sReportName is passed on here.
        mRB = New KeysResidentStaffRequests(cp, iClientID, sClientName, sReportName, dReportDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
        ' Landscape is set on this wrapper, the object the caller holds, rather than on mRB.
        Me.Landscape = True

        Me.Landscape = True
    End Sub

    'Revision History
    '5/2/13

    Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dReportDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet, ByVal ReportID As Integer)
        ' Unlike the first overload, the base here receives the caller's ReportID, the
        ' KeysResidentStaffRequests type and the client id.
        MyBase.New(cp, ReportID, AlmeVo.Enums.ReportTypes.KeysResidentStaffRequests, iClientID)
        ' Any other ReportID leaves mRB as Nothing. ReportName then returns an empty string, and
        ' RunReport and RunHTMLReport return False.
        If ReportID = AlmeVo.Enums.ReportTypes.KeysResidentStaffRequests Then
            mRB = New KeysResidentStaffRequests(cp, iClientID, sClientName, sReportName, dReportDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
            ' Landscape is set only when mRB is built, so for any other id the base's own setting
            ' stays.
            Me.Landscape = True

            Me.Landscape = True
        End If
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' The name is read from mRB on each call, so it is whatever KeysResidentStaffRequests
            ' returns, not a copy kept here.
            If mRB IsNot Nothing Then
                Return mRB.ReportName
            Else
                Return ""
            End If

        End Get
    End Property

    'Revision History
    '5/2/13
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim bRetVal As Boolean
        ' Returns without setting erMsg or ReportHTML, so the caller gets False with no message.
        If mRB Is Nothing Then Return False
        bRetVal = mRB.RunReport(erMsg)
        ' The copy is needed because callers read ReportHTML from this wrapper; without it they
        ' would see none of mRB's output.
        Me.ReportHTML = mRB.ReportHTML
        Return bRetVal
    End Function

    'Revision History
    '5/2/13
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The output is copied from mRB.ReportHTML onto this object.
        If mRB Is Nothing Then Return False
        ' Assigning the function name sets the return value, so the HTML copy on the next line
        ' still runs before the function returns.
        RunHTMLReport = mRB.RunHTMLReport(erMsg)
        Me.ReportHTML = mRB.ReportHTML
    End Function

End Class
End Namespace
