' Builds a printable HTML page listing alert history rows from a caller-supplied DataSet, newest
' first, under a title, an optional range label and today's date. The constructor only stores the
' DataSet and a range code. RunReport then calls SetSecondary to turn the range code into
' mSecondary, checks that data exists, and calls RunHTMLReport, which reads mSecondary and the
' History1 table and hands the finished markup to the base class. Each step reports failure by
' returning False with the text in erMsg rather than throwing.
Imports System.Text
Imports CaliberData
Imports CommonClasses
Imports Common_Objects.Globals
Imports AlmeVo

Public Class AlertHistory
    Inherits ReportBase
    ''' <summary>
    ''' Must hold a table named History1 with AlertDate, Type, Header and AlertText columns, because
    ''' those names are looked up directly while rendering rows.
    ''' </summary>
    Private mDS As DataSet = Nothing
    ''' <summary>
    ''' Range code chosen by the caller: -1 means no subtitle, and 0 to 4 pick a period label in
    ''' SetSecondary.
    ''' </summary>
    Private mRange As Integer = -1
    ''' <summary>
    ''' Written by SetSecondary and read by RunHTMLReport, so SetSecondary must run first; an empty
    ''' value suppresses the subtitle row.
    ''' </summary>
    Private mSecondary As String = ""

#Region " Constructor "

    ''' <summary>
    ''' Only stores its inputs; nothing is read or validated until RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal ds As DataSet, ByVal iRange As Integer)
        MyBase.New(_cp, Enums.ReportTypes.AlertHistory)

        mDS = ds
        mRange = iRange

        MyBase.ReportTitle = "Alert History"
    End Sub

#End Region

#Region " Overrides "

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "AlertHistory"
        End Get
    End Property

#End Region

#Region " Class Overrides "

    ''' <summary>
    ''' Assembles the whole document in one StringBuilder and hands it to the base class only after
    ''' every row is rendered, so a failure part way leaves no partial HTML behind.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
            Try
                ' Matches the seven cells in each header and data row (three labelled columns,
                ' three spacers and a trailing text column), so the title rows span the full
                ' width.
                Dim iCol As Integer = 7

                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head>")
                sb.Append("<title>")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</title>")
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append(" page-break-after:auto; ")
                sb.Append(vbCrLf)
                sb.Append(" background-color:white; ")
                sb.Append(vbCrLf)
                sb.Append(" cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append(" cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append(" font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append(" font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append(" font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append(" cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append(" cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append(" border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append(" border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append(" border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th.date {")
                sb.Append(vbCrLf)
                sb.Append(" font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append(" font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append(" font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append(" cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append(" cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append(" border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append(" border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append(" border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.date2 {")
                sb.Append(vbCrLf)
                sb.Append(" font-family:Arial;")
                sb.Append(vbCrLf)
                sb.Append(" font-size:8pt;")
                sb.Append(vbCrLf)
                sb.Append(" font-weight:bold;")
                sb.Append(vbCrLf)
                sb.Append(" cellpadding:0;")
                sb.Append(vbCrLf)
                sb.Append(" cellspacing:0;")
                sb.Append(vbCrLf)
                sb.Append(" border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append(" border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append(" border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                ' Displays thead as a table header group when printing, so the column headings
                ' repeat on every printed page of a long history.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append("</style>")
                sb.Append("</head>")
                sb.Append("<body>")
                sb.Append("<table width=""100%"" border=""0"">")
                sb.Append("<tr>")
                sb.Append(" <td align=""center"" colspan=""")
                sb.Append(iCol.ToString())
                sb.Append("""><h2>")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</h2></td>")
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                ' Adds the range label row only when SetSecondary produced one; for example, a
                ' range of 2 adds a row reading Nine Months.
                If mSecondary <> "" Then
                    sb.Append("<tr>")
                    sb.Append(" <td align=""center"" colspan=""")
                    sb.Append(iCol.ToString())
                    sb.Append(""">")
                    sb.Append(mSecondary)
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                End If

                sb.Append("<tr>")
                sb.Append(" <td align=""center"" colspan=""")
                sb.Append(iCol.ToString())
                sb.Append(""">")
                ' Today's date is the date the report was generated, not a date taken from the
                ' data.
                sb.Append(Date.Today.ToString("MM/dd/yyyy"))
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr><td>")

                sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb.Append("<thead>")
                sb.Append(vbCrLf)
                ' "Alert:" sits over the Header value; the AlertText value falls under the last,
                ' unlabelled column.
                sb.Append("<tr>")
                sb.Append(" <th align=""left"">Date:</th>")
                sb.Append(" <th class=""date"">&nbsp;</th>")
                sb.Append(" <th align=""left"">Type:</th>")
                sb.Append(" <th>&nbsp;</th>")
                sb.Append(" <th align=""left"">Alert:</th>")
                sb.Append(" <th>&nbsp;</th>")
                sb.Append(" <th>&nbsp;</th>")
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("</thead>")
                sb.Append(vbCrLf)

                ' An empty filter selects every row, and the sort string orders them by AlertDate
                ' with the newest first.
                For Each r As DataRow In mDS.Tables("History1").Select("", "AlertDate DESC")
                    Dim d As Date = CDate(xNullFunctions.dNull(r("AlertDate"), 0, True))
                    Dim iHeader As String = "&nbsp;"
                    Dim iText As String = "&nbsp;"

                    ' Blank Header or AlertText values stay as a non-breaking space so the cell
                    ' keeps its height; non-blank text is HTML-encoded so markup in the data shows
                    ' as text.
                    If xNullFunctions.sNull(r("Header"), 0, True) <> "" Then iHeader = System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(r("Header"), 0, True))
                    If xNullFunctions.sNull(r("AlertText"), 0, True) <> "" Then iText = System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(r("AlertText"), 0, True))

                    sb.Append("<tr>")
                    sb.Append("<td>")
                    sb.Append(d.ToString("MM/dd/yyyy"))
                    sb.Append("</td>")
                    sb.Append("<td class=""date2"">&nbsp;</td>")
                    sb.Append("<td>")
                    ' Type is encoded but gets no placeholder, so an empty Type yields an empty
                    ' cell.
                    sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(r("Type"), 0, True)))
                    sb.Append("</td>")
                    sb.Append("<td>&nbsp;</td>")
                    sb.Append("<td>")
                    sb.Append(iHeader & "</td>")
                    sb.Append("<td>&nbsp;</td>")
                    sb.Append("<td>")
                    sb.Append(iText)
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    sb.Append(vbCrLf)
                Next

                sb.Append("</table>")
                sb.Append("</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table>")
                sb.Append("</body>")
                sb.Append("</html>")

                ' The markup is passed to the base class and its stream is closed in this order,
                ' and only on success.
                MyBase.AddHTML = sb.ToString()
                MyBase.CloseStream()
            Catch ex As Exception
                ' The full exception text, including the stack trace, goes back to the caller, and
                ' False signals failure.
                erMsg = ex.ToString()

                Return False
            End Try

            Return True

        End Using
    End Function

    ''' <summary>
    ''' Checks run in a fixed order: the subtitle is resolved, then the DataSet is checked for
    ''' Nothing, then rendering runs; the first failure stops the rest.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
            Try
                If Not SetSecondary(erMsg) Then Return False

                If mDS IsNot Nothing Then
                    If Not RunHTMLReport(erMsg) Then Return False
                Else
                    ' A missing DataSet is reported with a fixed message instead of a
                    ' null-reference exception from RunHTMLReport.
                    erMsg = "Error loading data."

                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.ToString()

                Return False
            End Try

            Return True

        End Using
    End Function

#End Region

    ''' <summary>
    ''' Maps the range code to a label: 0 gives Three Months, 1 Six, 2 Nine, 3 Twelve, 4 All Time.
    ''' Any code above 4 leaves mSecondary unchanged, and any negative code clears it.
    ''' </summary>
    Private Function SetSecondary(ByRef erMsg As String) As Boolean
        Try
            If mRange > -1 Then
                If mRange = 0 Then mSecondary = "Three Months"
                If mRange = 1 Then mSecondary = "Six Months"
                If mRange = 2 Then mSecondary = "Nine Months"
                If mRange = 3 Then mSecondary = "Twelve Months"
                If mRange = 4 Then mSecondary = "All Time"
            Else
                mSecondary = ""
            End If
        Catch ex As Exception
            erMsg = ex.ToString()

            Return False
        End Try

        Return True

    End Function
End Class
