''' <summary>
''' One client's part of a mass report run: which reports to run for which dates, and, once run,
''' what they produced (RanReports holds ReportBase objects and the cover sheet's file path).
''' </summary>
Public Class ClientMassReportObject
    Public Property ClientID As Integer
    Public Property ClientLegalName As String
    Public Property ClientShortName As String
    Public Property ReportGroupID As Integer
    Public Property CoverSheetID As Integer
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property ClientMM As AlmeVo.Enums.CaliberMainModules
    Public Property REOperatingGLAccountID As Integer
    Public Property REReserveGLAccountID As Integer
    Public Property FYStartMonth As Integer
    ''' <summary>Report IDs of an ad-hoc run.</summary>
    Public Property ReportList As New List(Of Integer)
    ''' <summary>The report group's reports, in run order.</summary>
    Public Property NewReportList As New List(Of ReportListObject)
    Public Property RanReports As New ArrayList

    Public Sub New(clientID As Integer, legalName As String, shortName As String, reportGroupID As Integer, coverSheetID As Integer, startDate As Date, endDate As Date)
        Me.ClientID = clientID
        ClientLegalName = legalName
        ClientShortName = shortName
        Me.ReportGroupID = reportGroupID
        Me.CoverSheetID = coverSheetID
        Me.StartDate = startDate
        Me.EndDate = endDate
    End Sub
End Class
