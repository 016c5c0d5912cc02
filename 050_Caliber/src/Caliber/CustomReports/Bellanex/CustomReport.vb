' Builds a Bellanex budget comparison report by constructing a BellanexBudgetComparison in the
' constructor and forwarding name and run calls to it. The delegate is held in mRB. Each run call
' invokes the delegate, then copies its ReportHTML into this object's own ReportHTML, so callers
' read the output from the wrapper. When no delegate exists, the run methods return False and
' ReportName returns an empty string.
Imports CommonClasses
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Reflection.Assembly
Imports System.Data
Namespace Caliber.CustomReports.Bellanex
	''' <summary>
	''' Wrapper that hands all of its work to a BellanexBudgetComparison and reports under the
	''' WAYearOverYear report type.
	''' </summary>
	Public Class CustomReport
	Inherits CommonClasses.ReportBase
	Private mDSBalances As DataSet
	Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mReportName As String = ""
    Private mPostingStart As Date
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    Private mARSummaryObjects As ArrayList
    Private mARDateRanges As ArrayList
    Private mActualStartingBalance As Decimal = 0
    Private mBudgetStartingBalance As Decimal = 0
    ''' <summary>
    ''' Delegate that does the real work. It stays Nothing when the ReportID constructor gets any ID
    ''' other than 75, which makes both run methods return False.
    ''' </summary>
    Private mRB As CommonClasses.ReportBase = Nothing

    ''' <summary>
    ''' Creates the delegate unconditionally, so mRB is never Nothing for instances made this way.
    ''' </summary>
    Public Sub New(cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dStartDate As Date, dEndDate As Date, bShowAccountNumber As Boolean, bZeroBalances As Boolean, sNetIncomeLabel As String, RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, dsInput As DataSet)
        MyBase.New(cp, AlmeVo.Enums.ReportTypes.WAYearOverYear)
        mRB = New BellanexBudgetComparison(cp, iClientID, sClientName, sReportName, dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
        MyBase.Landscape = True
    End Sub
    Public Sub New(cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dStartDate As Date, dEndDate As Date, bShowAccountNumber As Boolean, bZeroBalances As Boolean, sNetIncomeLabel As String, RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, dsInput As DataSet, ReportID As Integer)
        MyBase.New(cp, ReportID, AlmeVo.Enums.ReportTypes.WAYearOverYear, iClientID)
        ' Only ReportID 75 gets a delegate and landscape layout. For any other ID, mRB stays
        ' Nothing, so RunReport returns False without setting erMsg.
        If ReportID = 75 Then
            mRB = New BellanexBudgetComparison(cp, iClientID, sClientName, sReportName, dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
            MyBase.Landscape = True
        End If
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            If mRB IsNot Nothing Then Return mRB.ReportName
            Return ""
        End Get
    End Property
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        If mRB Is Nothing Then Return False
        RunReport = mRB.RunReport(erMsg)
        ' Copied after the run whether it succeeded or not, so ReportHTML on this object reflects
        ' whatever the delegate produced.
        MyBase.ReportHTML = mRB.ReportHTML
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        If mRB Is Nothing Then Return False
        RunHTMLReport = mRB.RunHTMLReport(erMsg)
        MyBase.ReportHTML = mRB.ReportHTML
    End Function

End Class
End Namespace
