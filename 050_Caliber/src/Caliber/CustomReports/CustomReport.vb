' Every run of this report yields a fixed "not authorized" HTML page and reports success. Both
' constructors pass only the connection parameters and the FOOCustomBalanceSheet type to the base
' and ignore every other argument. RunReport and RunHTMLReport both put that page in ReportHTML.
Imports Caliber.CustomReports
Imports System.Text

Namespace Caliber.CustomReports
Public Class CustomReport
    Inherits CommonClasses.ReportBase

    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal ds As DataSet)
        ' Client, dates, settings and DataSet arguments are accepted only so this class can be
        ' built like the other custom reports; none are stored.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.FOOCustomBalanceSheet)

    End Sub

    ''when the maintreminal puts the report in ra.dll
    ''it will pass a reportid.  That reportid will be something unique to that CaliberClient only
    'it is only used to load the proper settings for the report
    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal ds As DataSet, ByVal ReportID As Integer)
        ' ReportID is ignored as well, so this overload builds the same base as the first one.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.FOOCustomBalanceSheet)

    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Returns True without touching erMsg, so callers see a successful run whose output is the
    ''' refusal page.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sb.Append("<head><title>")
        sb.Append("Not Authorized")
        sb.Append("</title>")
        sb.Append("<body><h1>NOT AUTHORIZED TO USE THIS REPORT</h1></body></html>")
        Me.ReportHTML = sb.ToString
        Return True
    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Gives the same page as RunHTMLReport.
        Return RunHTMLReport(erMsg)
    End Function

End Class
End Namespace
