Imports Caliber.CustomReports
Imports AlmeVo

Namespace Caliber.CustomReports.Ixrivo
''' <summary>
''' Wraps a IxrivoCustomBalanceSheet held in mRB and hands every run to it.
''' </summary>
Public Class CustomReport
    Inherits CommonClasses.ReportBase
    Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mReportName As String = ""
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""

    Private mARSummaryObjects As System.Collections.ArrayList
    Private mARDateRanges As System.Collections.ArrayList

    Private mActualStartingBalance As Decimal = 0
    Private mBudgetStartingBalance As Decimal = 0
    Private mRB As CommonClasses.ReportBase = Nothing

    'Revision History
    '3/26/12 - No revisions since 2/25/09
    '04-18-13 - No revisions since 3/26/12
    Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)
        MyBase.New(cp, AlmeVo.Enums.ReportTypes.IxrivoCustomBalanceSheet)
        Dim OperatingGLAccountId As Integer = 0
        Dim ReserveGLAccountId As Integer = 0

        ' Names must match exactly in lower case. A missing setting leaves its id at 0, a null
        ' value also gives 0, and a later duplicate row overrides an earlier one.
        For Each drSetting As DataRow In dsInput.Tables("Settings").Rows
            If drSetting("Name") = "operatingglaccountid" Then
                OperatingGLAccountId = xNullFunctions.iNull(drSetting("Value"), 0, True)
            ElseIf drSetting("Name") = "reserveglaccountid" Then
                ReserveGLAccountId = xNullFunctions.iNull(drSetting("Value"), 0, True)
            End If
        Next

        ' ReportName reads mReportName, which is set here so that it passes sReportName through.
        mReportName = sReportName
        MyBase.ReportTitle = sReportName
        mRB = New IxrivoCustomBalanceSheet(cp, iClientID, sClientName, ReportName, dEndDate, True, OperatingGLAccountId, ReserveGLAccountId, FYSTartMonth, dsInput, AlmeVo.Enums.ReportTypes.IxrivoCustomBalanceSheet)

    End Sub

    'Revision History
    '3/26/12 - No revisions since 2/25/09
    '04-18-13 - No revisions since 3/26/12
    Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet, ByVal ReportID As Integer)
        ' The base gets the caller's ReportID here, while the other overload always passes
        ' IxrivoCustomBalanceSheet.
        MyBase.New(cp, ReportID)
        ' This must be set before mRB is built so that ReportName passes sReportName through.
        mReportName = sReportName
        MyBase.ReportTitle = sReportName

        Me.ReportTitle = ReportTitle
        Dim OperatingGLAccountId As Integer = 0
        Dim ReserveGLAccountId As Integer = 0

        For Each drSetting As DataRow In dsInput.Tables("Settings").Rows
            If drSetting("Name") = "operatingglaccountid" Then
                OperatingGLAccountId = xNullFunctions.iNull(drSetting("Value"), 0, True)
            ElseIf drSetting("Name") = "reserveglaccountid" Then
                ReserveGLAccountId = xNullFunctions.iNull(drSetting("Value"), 0, True)
            End If
        Next
        ' mRB is built only for this report type. For any other ReportID it stays Nothing, and
        ' RunReport or RunHTMLReport returns False.
        If ReportID = AlmeVo.Enums.ReportTypes.IxrivoCustomBalanceSheet Then
            mRB = New IxrivoCustomBalanceSheet(cp, iClientID, sClientName, ReportName, dEndDate, True, OperatingGLAccountId, ReserveGLAccountId, FYSTartMonth, dsInput, AlmeVo.Enums.ReportTypes.IxrivoCustomBalanceSheet)
        End If

    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return mReportName
        End Get
    End Property

    'Revision History
    '3/26/12 - No revisions since 2/25/09
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim bRetVal As Boolean
        ' Run the inner report first, then copy its HTML, so this object's ReportHTML holds the
        ' finished output.
        If mRB Is Nothing Then Return False
        bRetVal = mRB.RunReport(erMsg)
        Me.ReportHTML = mRB.ReportHTML
        Return bRetVal
    End Function

    'Revision History
    '3/26/12 - No revisions since 2/25/09
    '4/18/13 - No revisions since 3/26/12
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The output is copied from mRB.ReportHTML onto this object.
        Dim bRetVal As Boolean
        If mRB Is Nothing Then Return False
        bRetVal = mRB.RunHTMLReport(erMsg)
        Me.ReportHTML = mRB.ReportHTML
        Return bRetVal
    End Function

End Class
End Namespace
