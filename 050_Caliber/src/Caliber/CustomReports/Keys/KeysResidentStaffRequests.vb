' Builds the Resident/Staff Requests report as one HTML page, with a row for each request metric
' and a column for each month of the report year, plus a YTD column and a prior-year column.
' RunHTMLReport first creates twelve DateObject month buckets for January to December. It fills
' each bucket's five TypeObject slots from the "Data" table of the input DataSet, and copies the
' "YTDData" rows into every slot as prior values. It then calls AddObjectSection once per type and
' metric to render the rows. Each section totals its YTD figures only over months that end on or
' before the report date, and the final markup is stored in mHTML.
Imports CommonClasses
Imports AlmeVo
Imports CaliberData
Imports SharedObjects
Imports System.Math

Namespace Caliber.CustomReports.Keys
''' <summary>
''' Report class: the constructor captures the client, the report date and the input DataSet, and
''' RunHTMLReport turns them into the HTML held by the base class.
''' </summary>
Public Class KeysResidentStaffRequests
    Inherits ReportBase
    ''' <summary>
    ''' Input DataSet. It must contain a "Data" table with one row per month and type, and a
    ''' "YTDData" table with one row per type. Both tables need the RowType, Submitted, Assigned,
    ''' Completed and AverageHours columns, and "Data" also needs StartDate and EndDate.
    ''' </summary>
    Private mDSBalances As DataSet
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mReportName As String = ""
    ''' <summary>
    ''' Holds only the date part of the start date when constructed. RunHTMLReport moves it to
    ''' 23:59:59 of that day so that it can act as the inclusive YTD cut-off.
    ''' </summary>
    Private mReportDate As DateTime
    ''' <summary>
    ''' Chooses which metric of a TypeObject an AddObjectSection row shows and totals.
    ''' </summary>
    Enum ItemType
        Submitted
        Assigned
        Completed
        AvgTimeToComplete
    End Enum
    ''' <summary>
    ''' Chooses which of a DateObject's five slots a row reads. TypeA to TypeE match RowType values
    ''' "A" to "E" in the input tables.
    ''' </summary>
    Enum TypeObjects
        TypeA
        TypeB
        TypeC
        TypeD
        TypeE
    End Enum
    ''' <summary>
    ''' One calendar month of the report: a column label, an inclusive start/end range used both to
    ''' find its "Data" rows and to test YTD inclusion, and one TypeObject per request type.
    ''' </summary>
    Private Class DateObject ' class used to hold the request values of one month
        Private mDisplay As String, mStart As DateTime, mEnd As DateTime
        ''' <summary>
        ''' These slots stay Nothing until RunHTMLReport or AddObjectSection fills them. A slot with
        ''' no matching data row gets an empty TypeObject, whose values are all zero.
        ''' </summary>
        Private mTypeA As TypeObject, mTypeB As TypeObject, mTypeC As TypeObject, mTypeD As TypeObject, mTypeE As TypeObject
        Public Sub New(sDisp As String, dStart As DateTime, dEnd As DateTime)
            mDisplay = sDisp
            mStart = dStart
            mEnd = dEnd
        End Sub
        Public Property StartDate As DateTime
            Set(value As DateTime)
                mStart = value
            End Set
            Get
                Return mStart
            End Get
        End Property
        Public Property EndDate As DateTime
            Set(value As DateTime)
                mEnd = value
            End Set
            Get
                Return mEnd
            End Get
        End Property
        Public Property Display As String
            Set(value As String)
                mDisplay = value
            End Set
            Get
                Return mDisplay
            End Get
        End Property
        Public Property TypeA As TypeObject
            Set(value As TypeObject)
                mTypeA = value
            End Set
            Get
                Return mTypeA
            End Get
        End Property
        Public Property TypeB As TypeObject
            Set(value As TypeObject)
                mTypeB = value
            End Set
            Get
                Return mTypeB
            End Get
        End Property
        Public Property TypeC As TypeObject
            Set(value As TypeObject)
                mTypeC = value
            End Set
            Get
                Return mTypeC
            End Get
        End Property
        Public Property TypeD As TypeObject
            Set(value As TypeObject)
                mTypeD = value
            End Set
            Get
                Return mTypeD
            End Get
        End Property
        Public Property TypeE As TypeObject
            Set(value As TypeObject)
                mTypeE = value
            End Set
            Get
                Return mTypeE
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Values for one request type in one month: current counts and average hours from a "Data"
    ''' row, plus prior figures from a "YTDData" row that are set separately through PriorRow.
    ''' </summary>
    Private Class TypeObject 'class used to populate request object values
        Private mSubmitted As Integer = 0, mAssigned As Integer = 0, mCompleted As Integer = 0, mAvgTime As Decimal = 0.0
        ''' <summary>
        ''' Prior figures stay zero unless PriorRow is assigned, so a type with no "YTDData" row
        ''' shows 0 in the prior-year column.
        ''' </summary>
        Private mPriorSubmitted As Integer = 0, mPriorAssigned As Integer = 0, mPriorCompleted As Integer = 0, mPriorAvgTime As Decimal = 0.0
        ''' <summary>
        ''' Empty instance, used for months or types with no data row, so that every metric reads as
        ''' zero.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Reads the four metric columns through iNull/decNull. AverageHours is kept in hours, and
        ''' the display properties convert it to days when it is large.
        ''' </summary>
        Public Sub New(dr As DataRow)
            mSubmitted = iNull(dr("Submitted"))
            mAssigned = iNull(dr("Assigned"))
            mCompleted = iNull(dr("Completed"))
            mAvgTime = decNull(dr("AverageHours"))
        End Sub
        ''' <summary>
        ''' Write-only setter that loads the prior-period metrics from a "YTDData" row.
        ''' RunHTMLReport assigns the same row to this type's slot in all twelve months.
        ''' </summary>
        Public WriteOnly Property PriorRow As DataRow
            Set(value As DataRow)
                Dim dr As DataRow = value
                mPriorSubmitted = iNull(dr("Submitted"))
                mPriorAssigned = iNull(dr("Assigned"))
                mPriorCompleted = iNull(dr("Completed"))
                mPriorAvgTime = decNull(dr("AverageHours"))
            End Set
        End Property
        Public ReadOnly Property Submitted As Integer
            Get
                Return mSubmitted
            End Get
        End Property
        Public ReadOnly Property Assigned As Integer
            Get
                Return mAssigned
            End Get
        End Property
        Public ReadOnly Property Completed As Integer
            Get
                Return mCompleted
            End Get
        End Property
        Public ReadOnly Property AvgTime As Decimal
            Get
                Return mAvgTime
            End Get
        End Property
        ''' <summary>
        ''' Formats the average as text. Zero gives "0". Values above 24 hours are shown in days
        ''' rounded to one decimal, so 36 gives "1.5d". Values of 24 or less stay in hours, so
        ''' exactly 24 gives "24h" and 7.26 gives "7.3h".
        ''' </summary>
        Public ReadOnly Property AvgTimeDisplay As String
            Get
                Dim sStr As String = ""
                If mAvgTime = 0 Then
                    sStr = "0"
                Else
                    If mAvgTime > 24 Then
                        sStr = Round(mAvgTime / 24, 1).ToString & "d"
                    Else
                        sStr = Round(mAvgTime, 1).ToString & "h"
                    End If
                End If
                Return sStr
            End Get
        End Property
        Public ReadOnly Property PriorSubmitted As Integer
            Get
                Return mPriorSubmitted
            End Get
        End Property
        Public ReadOnly Property PriorAssigned As Integer
            Get
                Return mPriorAssigned
            End Get
        End Property
        Public ReadOnly Property PriorCompleted As Integer
            Get
                Return mPriorCompleted
            End Get
        End Property
        Public ReadOnly Property PriorAvgTime As Decimal
            Get
                Return mPriorAvgTime
            End Get
        End Property
        ''' <summary>
        ''' Same formatting as AvgTimeDisplay, applied to the prior average.
        ''' </summary>
        Public ReadOnly Property PriorAvgTimeDisplay As String
            Get
                Dim sStr As String = ""
                If mPriorAvgTime = 0 Then
                    sStr = "0"
                Else
                    If mPriorAvgTime > 24 Then
                        sStr = Round(mPriorAvgTime / 24, 1).ToString & "d"
                    Else
                        sStr = Round(mPriorAvgTime, 1).ToString & "h"
                    End If
                End If
                Return sStr
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Only cp, iClientID, sClientName, dStartDate and dsInput are read here. The report title is
    ''' fixed, and the report year and YTD cut-off both come from dStartDate.
    ''' </summary>
    Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)
        MyBase.New(cp, AlmeVo.Enums.ReportTypes.KeysResidentStaffRequests)
        mClientID = iClientID
        mClientName = sClientName
        mReportName = "Resident/Staff Request"
        ' Drops any time of day. RunHTMLReport later sets it to the end of that day.
        mReportDate = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day)
        mDSBalances = dsInput
        ' Asks the base report for landscape layout, which matches the @page landscape rule in the
        ' generated CSS.
        MyBase.Landscape = True
        MyBase.Landscape = True
    End Sub
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return mReportName
        End Get
    End Property

    ''' <summary>
    ''' Produces the report by running the HTML build. It returns False, with the message in erMsg,
    ''' if that build fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        If Not RunHTMLReport(erMsg) Then Return False
        Return True
    End Function


    ''' <summary>
    ''' Builds the whole page in a StringBuilder: style block, month buckets, data loading, header
    ''' rows, then five type sections. Any exception is caught, its message goes to erMsg and the
    ''' method returns False; on success mHTML holds the page.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            Dim s As New Text.StringBuilder
            s.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            s.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            s.Append("<head><title>" & mReportName & "</title>")
            s.Append("<script language=""javascript"" type=""text/javascript""> ")
            s.Append("</script></head><body>")
            ' The CSS classes defined below (rwrap, bwrap, fullwrap and so on) control the border
            ' edges that AddObjectSection picks for the last column and for the final row of the
            ' table.
            s.Append("<style type=""text/css"">")
            s.Append(vbCrLf)
            s.Append("table.headerStyle {")
            s.Append(vbCrLf)
            s.Append("background-color: white;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.headerStyle th {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:10pt; font-weight:bold;")
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.headerStyle td {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:9pt; font-weight:bold;text-align:center;")
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.bodyStyle {")
            s.Append(vbCrLf)
            s.Append("background-color: white;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.bodyStyle th {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt; font-weight:bold;")
            s.Append("cellpadding:0;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:2px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:0px;}")
            s.Append(vbCrLf)

            s.Append("table.bodyStyle td.header {")
            s.Append(vbCrLf)
            s.Append("font-family:Arial;font-size:12pt; font-weight:bold;text-align:center;")
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.bodyStyle td {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:1px;}")
            s.Append("mso-number-format:\@;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append("table.bodyStyle tr {")
            s.Append(vbCrLf)
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append(vbCrLf)
            s.Append("border-right-width:1px;}")
            s.Append("mso-number-format:\@;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append("table.bodyStyle td.fullwrap {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:1px;}")
            s.Append("mso-number-format:\@;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append("table.bodyStyle td.rwrap {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:1px;}")
            s.Append("mso-number-format:\@;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append("table.bodyStyle td.bwrap {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:1px;}")
            s.Append("mso-number-format:\@;")
            s.Append(vbCrLf)
            s.Append("}")


            s.Append("table.bodyStyle td.total {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("cellpadding:0;")
            s.Append("border-style:groove;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:0px;}")
            s.Append("table.bodyStyle td.monthheader {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("cellpadding:0;")
            s.Append("text-align:right;border-color:black;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:0px;}")
            s.Append("table.bodyStyle td.accountheader {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("cellpadding:0;")
            s.Append("text-align:left;border-color:black;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:1px;}")
            s.Append("table.outerStyle {")
            s.Append(vbCrLf)
            s.Append("background-color: white;")
            s.Append(vbCrLf)
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.outerStyle td.header {")
            s.Append(vbCrLf)
            s.Append("font-family:Arial;font-size:12pt; font-weight:bold;text-align:center;")
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.outerStyle td.secondheader {")
            s.Append(vbCrLf)
            s.Append("font-family:Arial;font-size:12pt; font-weight:normal;text-align:center;")
            s.Append("}")
            s.Append(vbCrLf)
            s.Append("table.outerStyle td.inset {")
            s.Append(vbCrLf)
            s.Append("border-color:black;")
            s.Append("border-style:solid;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:0px;}")
            s.Append("table.outerStyle td {")
            s.Append(vbCrLf)
            s.Append("font-family:Calibri;font-size:11pt;")
            s.Append("mso-number-format:\@;")
            s.Append(vbCrLf)
            s.Append("}")
            ' In print, thead repeats the client/title/date header on each page, and pages use
            ' landscape orientation.
            s.Append("@media print {")
            s.Append("thead {display: table-header-group;} ")
            s.Append("tfoot {display: table-footer-group;} ")
            s.Append("@page {size: landscape;} } ")
            s.Append(vbCrLf)
            s.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            s.Append("p.BorderAround {")
            s.Append("font-family:Calibri;font-size:11pt;text-align:center;")
            s.Append("border-style:groove;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:2px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:1px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:2px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:1px;}")
            s.Append("p.underline {")
            s.Append("cellpadding:0;")
            s.Append("border-style:groove;")
            s.Append(vbCrLf)
            s.Append("border-bottom-width:2px;")
            s.Append(vbCrLf)
            s.Append("border-top-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-right-width:0px;")
            s.Append(vbCrLf)
            s.Append("border-left-width:0px;} ")
            s.Append(vbCrLf)
            s.Append("p.break { page-break-after: always; }")
            s.Append(vbCrLf)
            s.Append("</style>")
            s.Append(vbCrLf)

            ' Month labels, in calendar order. Their count sets the number of month columns and
            ' DateObjects.
            Dim arMonth As New ArrayList
            arMonth.Add("Jan")
            arMonth.Add("Feb")
            arMonth.Add("Mar")
            arMonth.Add("Apr")
            arMonth.Add("May")
            arMonth.Add("Jun")
            arMonth.Add("Jul")
            arMonth.Add("Aug")
            arMonth.Add("Sep")
            arMonth.Add("Oct")
            arMonth.Add("Nov")
            arMonth.Add("Dec")

            Dim arObjects As New ArrayList
            ' Buckets always cover January to December of the report date's year, whatever month
            ' the report date falls in.
            Dim DateCursor As DateTime = New DateTime(mReportDate.Year, 1, 1)
            ' Last day of January, found by going one month forward and one day back.
            Dim DateCursorEnd As DateTime = New DateTime(DateCursor.AddMonths(1).AddDays(-1).Year, DateCursor.AddMonths(1).AddDays(-1).Month, DateCursor.AddMonths(1).AddDays(-1).Day)
            Dim ColsTotal As Integer
            For i = 0 To arMonth.Count - 1
                ' Each bucket ends at 23:59:59 on its last day, so the range is inclusive. The
                ' same EndDate value is used in the "Data" filter and in the YTD cut-off test.
                arObjects.Add(New DateObject(CStr(arMonth(i)), DateCursor, New DateTime(DateCursorEnd.Year, DateCursorEnd.Month, DateCursorEnd.Day, 23, 59, 59)))
                DateCursor = DateCursor.AddMonths(1)
                ' Recomputed from the advanced cursor, so the month length comes out right. With
                ' the cursor on Feb 1, the end is Mar 1 minus one day, which is Feb 28 or Feb 29
                ' in a leap year.
                DateCursorEnd = DateCursor.AddMonths(1).AddDays(-1)
            Next

            s.Append("<table class=""outerStyle"" width = ""100%"" border = ""0"">")
            s.Append(vbCrLf)
            ' Column count of every body row: one label column, 12 months, YTD and prior year, so
            ' 1 + 12 + 1 + 1 = 15. It is used for the spacer colspans and the blank cells in the
            ' group headers.
            ColsTotal = 15
            ' The day is kept but the time becomes end of day, so a month ending on the report
            ' date counts toward YTD. With a report date of Mar 31, March ends at Mar 31 23:59:59,
            ' which is not later than the cut-off, so it is included. With Mar 15, only January
            ' and February count.
            mReportDate = New DateTime(mReportDate.Year, mReportDate.Month, mReportDate.Day, 23, 59, 59)
            s.Append("<thead>")
            s.Append("<tr>")
            s.Append("<td class=""header"">")
            s.Append(mClientName)
            s.Append("</td>")
            s.Append(vbCrLf)
            s.Append("</tr>")
            s.Append("<tr><td class=""header"">Resident/Staff Requests</td></tr>")
            s.Append(vbCrLf)
            s.Append("<tr><td class=""header"">" & mReportDate.ToShortDateString & "</td></tr>")
            s.Append(vbCrLf)
            s.Append("</thead>")
            s.Append(vbCrLf)

            s.Append("<tr><td>")
            s.Append(vbCrLf)
            ' Inner body table, nested inside a single cell of the outer table so that the outer
            ' thead header can repeat above it.
            s.Append("<table width=""100%"" class=""bodyStyle"" border=""1"" cellspacing=""0"" cellpadding=""2"">")
            s.Append("<tr>")
            s.Append(vbCrLf)
            s.Append("<td>&nbsp;</td>")
            s.Append(vbCrLf)
            Dim DOCursor As DateObject
            For Each DOCursor In arObjects
                s.Append("<td align=""center""><u>" & DOCursor.Display & "</u></td>")
                s.Append(vbCrLf)
            Next
            s.Append("<td align=""center""><u>YTD</u></td>")
            s.Append(vbCrLf)
            ' The last header column is labeled with the year before the report year.
            ' AddObjectSection fills it from the "YTDData" prior values.
            s.Append("<td class=""rwrap"" align=""center""><u>" & mReportDate.AddYears(-1).Year.ToString & "</u></td>")
            s.Append(vbCrLf)
            s.Append("</tr>")

            For Each DOCursor In arObjects
                ' Finds this month's "Data" rows by matching both StartDate and EndDate to the
                ' bucket's range, so rows must carry exactly these bounds to be picked up.
                Dim drTOs() As DataRow = mDSBalances.Tables("Data").Select("StartDate = " & sNull(dNull(DOCursor.StartDate.ToShortDateString).ToString, 1) & " AND EndDate = " & sNull(dNull(DOCursor.EndDate), 1))
                For i = 0 To drTOs.Length - 1
                    Dim dr As DataRow = drTOs(i)
                    Dim TObject As New TypeObject(dr)
                    ' Routes each row to a slot by RowType. If two rows share a type in the same
                    ' month, the later one replaces the earlier. Rows with any other RowType are
                    ' ignored.
                    Select Case sNull(dr("RowType"))
                        Case "A"
                            DOCursor.TypeA = TObject
                        Case "B"
                            DOCursor.TypeB = TObject
                        Case "C"
                            DOCursor.TypeC = TObject
                        Case "D"
                            DOCursor.TypeD = TObject
                        Case "E"
                            DOCursor.TypeE = TObject
                    End Select
                Next
            Next

            ' Gives every month a TypeObject in each slot before the prior rows are attached, so
            ' that PriorRow never runs on Nothing.
            For Each DOCursor In arObjects
                If DOCursor.TypeA Is Nothing Then DOCursor.TypeA = New TypeObject
                If DOCursor.TypeB Is Nothing Then DOCursor.TypeB = New TypeObject
                If DOCursor.TypeC Is Nothing Then DOCursor.TypeC = New TypeObject
                If DOCursor.TypeD Is Nothing Then DOCursor.TypeD = New TypeObject
                If DOCursor.TypeE Is Nothing Then DOCursor.TypeE = New TypeObject

                ' Every "YTDData" row is applied to every month, so each month's slot for a type
                ' carries the same prior figures. If several rows share a RowType, the last one
                ' wins.
                For Each drType As DataRow In mDSBalances.Tables("YTDData").Rows
                    If sNull(drType("RowType")) = "A" Then
                        DOCursor.TypeA.PriorRow = drType
                    ElseIf sNull(drType("RowType")) = "B" Then
                        DOCursor.TypeB.PriorRow = drType
                    ElseIf sNull(drType("RowType")) = "C" Then
                        DOCursor.TypeC.PriorRow = drType
                    ElseIf sNull(drType("RowType")) = "D" Then
                        DOCursor.TypeD.PriorRow = drType
                    ElseIf sNull(drType("RowType")) = "E" Then
                        DOCursor.TypeE.PriorRow = drType
                    End If
                Next
            Next

            s.Append("<tr>")
            s.Append(vbCrLf)
            s.Append("<td><b>Work Order & Violation Requests:</b></td>")
            s.Append(vbCrLf)
            ' Loop bound 0 to ColsTotal - 2 gives 14 blank cells after the label, 15 in total.
            ' Only the last one gets rwrap, which closes the right border.
            For i = 0 To ColsTotal - 2
                If i = ColsTotal - 2 Then
                    s.Append("<td class=""rwrap"">&nbsp;</td>")
                    s.Append(vbCrLf)
                Else
                    s.Append("<td>&nbsp;</td>")
                    s.Append(vbCrLf)
                End If
            Next

            s.Append("</tr>")
            s.Append(vbCrLf)
            'Type A
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeA, ItemType.Submitted, "Type A - Staff WOs Submitted"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeA, ItemType.Assigned, "Type A - Staff WOs Assigned"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeA, ItemType.Completed, "Type A - Staff WOs Completed"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeA, ItemType.AvgTimeToComplete, "Type A - Average time to Complete"))

            ' Full-width spacer row between type sections. Its rwrap class keeps the right border
            ' continuous.
            s.Append("<tr><td class=""rwrap"" colspan=""" & ColsTotal.ToString & """>&nbsp;</td></tr>")
            s.Append(vbCrLf)

            'Type B
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeB, ItemType.Submitted, "Type B - Staff Violations Submitted"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeB, ItemType.Assigned, "Type B - Staff Violations Assigned"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeB, ItemType.Completed, "Type B - Staff Violations Completed"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeB, ItemType.AvgTimeToComplete, "Type B - Average time to Complete"))

            s.Append("<tr><td class=""rwrap"" colspan=""" & ColsTotal.ToString & """>&nbsp;</td></tr>")
            s.Append(vbCrLf)
            'Type c
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeC, ItemType.Submitted, "Type C - Resident WOs Submitted"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeC, ItemType.Assigned, "Type C - Resident WOs Assigned"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeC, ItemType.Completed, "Type C - Resident WOs Completed"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeC, ItemType.AvgTimeToComplete, "Type C - Average time to Complete"))

            s.Append("<tr><td class=""rwrap"" colspan=""" & ColsTotal.ToString & """>&nbsp;</td></tr>")
            s.Append(vbCrLf)
            'Type d
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeD, ItemType.Submitted, "Type D - Resident Violations Submitted"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeD, ItemType.Assigned, "Type D - Resident Violations Assigned"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeD, ItemType.Completed, "Type D - Resident Violations Completed"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeD, ItemType.AvgTimeToComplete, "Type D - Average time to Complete"))

            s.Append("<tr><td class=""rwrap"" colspan=""" & ColsTotal.ToString & """>&nbsp;</td></tr>")
            s.Append(vbCrLf)
            'Type e
            s.Append("<tr>")
            s.Append(vbCrLf)
            s.Append("<td><b>OpenForum(Non-WO) Requests:</b></td>")
            s.Append(vbCrLf)
            For i = 0 To ColsTotal - 2
                If i = ColsTotal - 2 Then
                    s.Append("<td class=""rwrap"">&nbsp;</td>")
                    s.Append(vbCrLf)
                Else
                    s.Append("<td>&nbsp;</td>")
                    s.Append(vbCrLf)
                End If
            Next

            s.Append("</tr>")
            s.Append(vbCrLf)
            ' Type E's average row is the last row of the table. AddObjectSection gives it
            ' bottom-bordered cell classes.
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeE, ItemType.Submitted, "Type E - Resident non-WO Submitted"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeE, ItemType.Assigned, "Type E - Resident non-WO Assigned"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeE, ItemType.Completed, "Type E - Resident non-WO Completed"))
            s.Append(AddObjectSection(arObjects, TypeObjects.TypeE, ItemType.AvgTimeToComplete, "Type E - Average time to Complete"))
            s.Append("</table>")
            s.Append(vbCrLf)
            s.Append("</td></tr>")
            s.Append("</table>")
            s.Append(vbCrLf)
            s.Append("</body></html>")
            ' Stored only after the whole page has been built, so a failure part way through
            ' leaves mHTML untouched.
            mHTML = s.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Renders one table row: a label, twelve monthly values for the chosen type and metric, the
    ''' YTD value, and the prior value. It also adds an empty TypeObject to any month whose slot is
    ''' still Nothing.
    ''' </summary>
    Private Function AddObjectSection(ByRef arDateObj As ArrayList, tob As TypeObjects, itype As ItemType, headerString As String) As String
        Dim s As New Text.StringBuilder
        s.Append("<tr>")
        s.Append(vbCrLf)

        ' Only the Type E average row, the final row of the table, uses bwrap/fullwrap cells so
        ' that the table's bottom border is drawn.
        If tob = TypeObjects.TypeE And itype = ItemType.AvgTimeToComplete Then
            s.Append("<td class=""bwrap"">" & headerString & "</td>")
            s.Append(vbCrLf)
        Else
            s.Append("<td>" & headerString & "</td>")
            s.Append(vbCrLf)
        End If
        ' Counts are summed in YTDValue. Averages are summed in YTDValueAvg and later divided by
        ' YTDAvgMonths. bDisplayAvg records that this row is an average row and so chooses the
        ' time formatting for the last two cells.
        Dim YTDPriorValue As Integer = 0, YTDPriorValueAvg As Decimal = 0.0, YTDValue As Integer = 0, YTDValueAvg As Decimal = 0.0, bDisplayAvg As Boolean = False
        Dim YTDAvgMonths As Integer = 0
        Dim DateObj As DateObject
        For Each DateObj In arDateObj
            Dim ObjByType As TypeObject = Nothing, sVal As String = ""
            ' Picks the slot for the requested type, so the rest of the loop works on one
            ' TypeObject whatever the type.
            Select Case tob
                Case TypeObjects.TypeA
                    If DateObj.TypeA Is Nothing Then DateObj.TypeA = New TypeObject
                    ObjByType = DateObj.TypeA
                Case TypeObjects.TypeB
                    If DateObj.TypeB Is Nothing Then DateObj.TypeB = New TypeObject
                    ObjByType = DateObj.TypeB
                Case TypeObjects.TypeC
                    If DateObj.TypeC Is Nothing Then DateObj.TypeC = New TypeObject
                    ObjByType = DateObj.TypeC
                Case TypeObjects.TypeD
                    If DateObj.TypeD Is Nothing Then DateObj.TypeD = New TypeObject
                    ObjByType = DateObj.TypeD
                Case TypeObjects.TypeE
                    If DateObj.TypeE Is Nothing Then DateObj.TypeE = New TypeObject
                    ObjByType = DateObj.TypeE
            End Select
            ' Only months ending on or before the report-date cut-off feed the YTD column. Later
            ' months are still shown but not totaled.
            If DateObj.EndDate <= mReportDate Then
                Select Case itype
                    Case ItemType.Assigned
                        YTDValue = YTDValue + ObjByType.Assigned
                    Case ItemType.Submitted
                        YTDValue = YTDValue + ObjByType.Submitted
                    Case ItemType.Completed
                        YTDValue = YTDValue + ObjByType.Completed
                    Case ItemType.AvgTimeToComplete
                        YTDValueAvg = YTDValueAvg + ObjByType.AvgTime
                        ' Months with a zero average are left out of the divisor, so empty months
                        ' don't pull the YTD average down.
                        If ObjByType.AvgTime <> 0 Then YTDAvgMonths = YTDAvgMonths + 1
                End Select
            End If

            sVal = ""
            Select Case itype
                Case ItemType.Assigned
                    sVal = ObjByType.Assigned.ToString
                    ' The prior value is the same in every month, because all months share the
                    ' "YTDData" row. Reassigning it on each pass leaves that single value.
                    YTDPriorValue = CInt(ObjByType.PriorAssigned.ToString)
                Case ItemType.Completed
                    sVal = ObjByType.Completed.ToString
                    YTDPriorValue = CInt(ObjByType.PriorCompleted.ToString)
                Case ItemType.Submitted
                    sVal = ObjByType.Submitted.ToString
                    YTDPriorValue = CInt(ObjByType.PriorSubmitted.ToString)
                ' Average rows show the formatted hours/days text, while the raw prior average is
                ' kept for formatting after the loop.
                Case ItemType.AvgTimeToComplete
                    sVal = ObjByType.AvgTimeDisplay
                    YTDPriorValueAvg = ObjByType.PriorAvgTime
                    bDisplayAvg = True
            End Select
            If tob = TypeObjects.TypeE And itype = ItemType.AvgTimeToComplete Then
                s.Append("<td align=""center"" class=""bwrap"">" & sVal & "</td>")
                s.Append(vbCrLf)
            Else
                s.Append("<td align=""center"">" & sVal & "</td>")
                s.Append(vbCrLf)
            End If

        Next
        ' YTD average is the mean over nonzero included months. With Jan 12h, Feb 0 and Mar 60h
        ' and a Mar 31 cut-off, the sum is 72 over 2 months, giving 36h, which shows as "1.5d".
        ' With no nonzero month the sum stays 0 and shows "0".
        If bDisplayAvg Then
            Dim sYTDAvg As String = ""
            If YTDAvgMonths > 0 Then YTDValueAvg = YTDValueAvg / YTDAvgMonths
            If YTDValueAvg > 24 Then
                sYTDAvg = Round(YTDValueAvg / 24, 1).ToString & "d"
            Else
                If YTDValueAvg = 0 Then
                    sYTDAvg = "0"
                Else
                    sYTDAvg = Round(YTDValueAvg, 1).ToString & "h"
                End If
            End If
            Dim sYTDPriorAvg As String = ""
            ' The prior average uses the same thresholds as AvgTimeDisplay: above 24 hours it is
            ' shown in days, zero shows "0", and anything else is shown in hours.
            If YTDPriorValueAvg > 24 Then
                sYTDPriorAvg = Round(YTDPriorValueAvg / 24, 1).ToString & "d"
            Else
                If YTDPriorValueAvg = 0 Then
                    sYTDPriorAvg = "0"
                Else
                    sYTDPriorAvg = Round(YTDPriorValueAvg, 1).ToString & "h"
                End If
            End If

            ' The YTD cell and the prior cell close the row. The prior cell's rwrap, or fullwrap
            ' on the last row, draws the table's right edge.
            If tob = TypeObjects.TypeE And itype = ItemType.AvgTimeToComplete Then
                s.Append("<td align=""center"" class=""bwrap"">" & sYTDAvg & "</td>")
                s.Append(vbCrLf)
                s.Append("<td class=""fullwrap"" align=""center"">" & sYTDPriorAvg & "</td>")
                s.Append(vbCrLf)
            Else
                s.Append("<td align=""center"">" & sYTDAvg & "</td>")
                s.Append(vbCrLf)
                s.Append("<td class=""rwrap"" align=""center"">" & sYTDPriorAvg & "</td>")
                s.Append(vbCrLf)
            End If
        Else
            ' Count rows show the summed YTD count and the prior count as plain integers, without
            ' the hours/days formatting.
            s.Append("<td align=""center"">" & YTDValue & "</td>")
            s.Append(vbCrLf)
            s.Append("<td class=""rwrap"" align=""center"">" & YTDPriorValue & "</td>")
            s.Append(vbCrLf)
        End If

        s.Append("</tr>")
        Return s.ToString
    End Function
End Class
End Namespace
