' Builds a printable HTML error report from the interest process results passed to the
' constructor. RunReport sets _noLogo and hands off to RunHTMLReport. RunHTMLReport writes the
' page head, a print script and the styles. It then adds one table per error type that has errors
' and stores the finished page in mHTML. BuildSectionTable draws each table, using
' GetEnumDescription for its heading and GetClientName to turn client IDs into names from the
' results' ClientsRun map. Both public methods time themselves and log any exception as a fault
' before rethrowing it.
Imports CommonClasses
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports System.ComponentModel
Imports System.Reflection
Imports LoggingService

Public Class InterestProcessErrorReport
    Inherits ReportBase

    ''' <summary>
    ''' Results given at construction. RunHTMLReport reads its Errors list and GetClientName reads
    ''' its ClientsRun map.
    ''' </summary>
    Private _result As ClientInterestProcessErrorResults
    Public Sub New(ByVal _cp As ConnectionParameters, result As ClientInterestProcessErrorResults)
        ' Registers the report with the base class under the InterestProcessError report type
        ' before the title is set.
        MyBase.new(_cp, ReportTypes.InterestProcessError)
        MyBase.ReportTitle = "Interest Process Error Report"
        _result = result
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "InterestProcessErrorReport"
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever RunHTMLReport returns and passes eMsg through unchanged. A failure surfaces
    ''' as a rethrown exception, not as False.
    ''' </summary>
    Public Overrides Function RunReport(ByRef eMsg As String) As Boolean
        ' The logger scope is disposed when the Using block ends. The Finally below runs on
        ' success and on failure, so the elapsed time is logged even when the exception is
        ' rethrown.
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                ' Set before the HTML is generated, so it is in place whatever the base class does
                ' with the output.
                _noLogo = True

                Return RunHTMLReport(eMsg)
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End Using
    End Function


    ''' <summary>
    ''' On success the whole page is left in mHTML and True is returned. This method never writes to
    ''' eMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef eMsg As String) As Boolean
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                Dim sbHTMLBody As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbHTMLBody.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbHTMLBody.AppendLine("<head><title>")
                sbHTMLBody.AppendLine(MyBase.ReportTitle)
                sbHTMLBody.AppendLine("</title>")
                sbHTMLBody.AppendLine("<script language=""javascript"" type=""text/javascript""> ")
                sbHTMLBody.AppendLine("function fPrint()")
                sbHTMLBody.AppendLine("{")
                ' The print function hides the elements with ids lPrint and lClose, prints, and
                ' then shows them again, so they stay off the printed copy.
                sbHTMLBody.AppendLine(" document.all.lPrint.style.visibility = ""hidden"";")
                sbHTMLBody.AppendLine(" document.all.lClose.style.visibility = ""hidden"";")
                sbHTMLBody.AppendLine(" window.print();")
                sbHTMLBody.AppendLine(" document.all.lPrint.style.visibility = ""visible"";")
                sbHTMLBody.AppendLine(" document.all.lClose.style.visibility = ""visible"";")
                sbHTMLBody.AppendLine("}")
                sbHTMLBody.AppendLine("</script> </head><body>")
                sbHTMLBody.AppendLine("<style type=""text/css"">")
                sbHTMLBody.AppendLine("table.bodyStyle {")
                sbHTMLBody.AppendLine("    background-color: white;")
                sbHTMLBody.AppendLine("    cellpadding:0;")
                sbHTMLBody.AppendLine("    cellspacing:0;")
                sbHTMLBody.AppendLine("    border-collapse: collapse;")
                sbHTMLBody.AppendLine("}")
                sbHTMLBody.AppendLine("table.bodyStyle th.tableHeader {")
                sbHTMLBody.AppendLine("    font-family:Arial;")
                sbHTMLBody.AppendLine("    font-size:10pt;")
                sbHTMLBody.AppendLine("    font-weight:bold;")
                sbHTMLBody.AppendLine("    text-align:center;")
                sbHTMLBody.AppendLine("    cellpadding:0;")
                sbHTMLBody.AppendLine("    cellspacing:0;")
                sbHTMLBody.AppendLine("}")
                sbHTMLBody.AppendLine("table.bodyStyle th.colHeader {")
                sbHTMLBody.AppendLine("    font-family:Arial;")
                sbHTMLBody.AppendLine("    font-size:8pt;")
                sbHTMLBody.AppendLine("    font-weight:bold; ")
                sbHTMLBody.AppendLine("    text-align:left;")
                sbHTMLBody.AppendLine("    cellpadding:0;")
                sbHTMLBody.AppendLine("    cellspacing:0;")
                sbHTMLBody.AppendLine("    border-style:groove;")
                sbHTMLBody.AppendLine("    border-bottom-width:2px;")
                sbHTMLBody.AppendLine("    border-top-width:0px;")
                sbHTMLBody.AppendLine("    border-right-width:0px;")
                sbHTMLBody.AppendLine("    border-left-width:0px;")
                sbHTMLBody.AppendLine("}")
                sbHTMLBody.AppendLine("table.bodyStyle td {")
                sbHTMLBody.AppendLine("    font-family:Arial;")
                sbHTMLBody.AppendLine("    font-size:8pt;")
                ' This Office CSS property makes Excel treat cell contents as text when the page
                ' is opened there, so values such as numeric-looking IDs keep their form.
                sbHTMLBody.AppendLine("    mso-number-format:\@;")
                sbHTMLBody.AppendLine("}")
                sbHTMLBody.AppendLine("@media print {")
                ' Repeats each table's thead rows at the top of every printed page a long section
                ' spans.
                sbHTMLBody.AppendLine("thead {display: table-header-group;}")
                sbHTMLBody.AppendLine("}")
                sbHTMLBody.AppendLine("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sbHTMLBody.AppendLine("</style>")


                ' Build a table for each type of error that occured
                Dim types As Array = [Enum].GetValues(GetType(InterestProcessErrorTypes))
                ' Enum.GetValues returns the error types in order of their underlying values, so
                ' sections appear in that order. For example, two errors of one type and none of
                ' another give a single section with two rows.
                For Each errType In types
                    ' Types with no matching errors are skipped entirely, so no empty table or
                    ' extra <br /> is written for them.
                    If Not _result.Errors.Exists(Function(r As ClientInterestProcessErrorResult) r.Type = errType) Then
                        Continue For
                    Else
                        ' FindAll keeps the errors in their order in the results list, so rows
                        ' within a section follow that order.
                        sbHTMLBody.AppendLine(BuildSectionTable(_result.Errors.FindAll(Function(r As ClientInterestProcessErrorResult) r.Type = errType), errType))
                    End If

                    ' add blank line to output after each table
                    sbHTMLBody.AppendLine("<br />")
                Next

                sbHTMLBody.AppendLine("</body></html>")

                ' The base class reads the finished page from mHTML. Nothing is stored there if an
                ' exception was thrown above.
                Me.mHTML = sbHTMLBody.ToString
                Return True
            Catch ex As Exception
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns an HTML table with all of the error details by client
    ''' </summary>
    Private Function BuildSectionTable(errors As List(Of ClientInterestProcessErrorResult), type As InterestProcessErrorTypes)
        ' The table has three columns: client name, description and error text. The title row
        ' spans all three.
        Dim sbTable As New System.Text.StringBuilder("<table width=""100%"" class=""bodyStyle"">")
        sbTable.AppendLine("<thead>")
        sbTable.AppendLine("<tr>" & vbNewLine)
        sbTable.AppendLine("<th class=""tableHeader"" colspan=""3"">")
        ' The heading is the error type's Description attribute if it has one, otherwise the enum
        ' constant's name.
        sbTable.AppendLine(GetEnumDescription(type))
        sbTable.AppendLine("</th>")
        sbTable.AppendLine("</tr>" & vbNewLine)

        ' Build the column header row
        sbTable.AppendLine("<tr>" & vbNewLine)
        sbTable.AppendLine("<th class=""colHeader"">")
        ' The Client heading appears only if at least one row in this section has a positive
        ' ClientID. Otherwise the heading cell is left blank, matching rows with no client.
        If errors.Exists(Function(err) err.ClientID > 0) Then
            sbTable.AppendLine("Client")
        Else
            sbTable.AppendLine("&nbsp;")
        End If
        sbTable.AppendLine("</th>")
        sbTable.AppendLine("<th class=""colHeader"">&nbsp;</th>")
        sbTable.AppendLine("<th class=""colHeader"">Error</th>")
        sbTable.AppendLine("</tr>" & vbNewLine)
        sbTable.AppendLine("</thead>")

        For Each err As ClientInterestProcessErrorResult In errors
            sbTable.AppendLine("<tr>" & vbNewLine)
            sbTable.AppendLine("<td>")
            ' A ClientID of zero or below counts as no client, so the cell is left blank.
            If err.ClientID > 0 Then
                ' Prints an empty cell if the ID is not in ClientsRun.
                sbTable.AppendLine(Me.GetClientName(err.ClientID))
            Else
                sbTable.AppendLine("&nbsp")
            End If

            sbTable.AppendLine("</td>")
            sbTable.AppendLine("<td>")
            ' A description that is null, empty or only whitespace becomes a non-breaking space,
            ' so the cell still renders.
            If Not String.IsNullOrWhiteSpace(err.Desc) Then
                sbTable.AppendLine(err.Desc)
            Else
                sbTable.AppendLine("&nbsp")
            End If

            sbTable.AppendLine("</td>")
            sbTable.AppendLine("<td>")
            sbTable.AppendLine(err.ErrorText)
            sbTable.AppendLine("</td>")

            sbTable.AppendLine("</tr>" & vbNewLine)
        Next
        sbTable.AppendLine("</table>")

        Return sbTable.ToString
    End Function

    Private Function GetClientName(clientID As Integer) As String
        ' Any missing piece (no results, no ClientsRun map, or an unknown ID) gives an empty
        ' string rather than an exception.
        If _result Is Nothing Then Return ""

        If _result.ClientsRun Is Nothing Then Return ""
        If Not _result.ClientsRun.ContainsKey(clientID) Then Return ""
        Return _result.ClientsRun(clientID)
    End Function

    Private Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        ' Finds the enum field whose name matches the constant and reads its DescriptionAttribute.
        ' Inherited attributes are not searched.
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim aattr() As DescriptionAttribute = fi.GetCustomAttributes(GetType(DescriptionAttribute), False)
        ' If several Description attributes were present, only the first would be used. With none,
        ' the constant's name is returned instead.
        If aattr.Length > 0 Then
            Return aattr(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function

End Class
