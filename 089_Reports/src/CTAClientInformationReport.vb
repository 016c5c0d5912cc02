' Loads report data from the GetCTAClientInformationReport stored procedure into a DataSet and
' renders its first table as an XHTML page whose text is stored in mHTML. RunReport fills mDs
' first and then calls RunHTMLReport, which reads mDs, so the fill must come before the page is
' built. Each method times itself and reports through MethodTimeLogger. Inner handlers turn
' exceptions into an erMsg text and a False result. Outer handlers log the fault and rethrow. The
' page is built only while mURD is Nothing.
Imports CommonClasses
Imports AlmeVo.Enums
Imports CaliberData
Imports LoggingService
Imports System.Reflection

''' <summary>
''' Lists every column and row returned by GetCTAClientInformationReport as a plain HTML table, with
''' headers taken from the column names.
''' </summary>
Public Class CTAClientInformationReport
  Inherits ReportBase
#Region "Private Member"
  ''' <summary>
  ''' Holds the DataSet that RunReport fills and RunHTMLReport reads. It is created with the
  ''' instance, so RunHTMLReport called before any fill finds no tables, and the resulting exception
  ''' becomes erMsg and False.
  ''' </summary>
  Private mDs As New DataSet
  ''' <summary>
  ''' Gates RunHTMLReport. The HTML is built only while this field is Nothing, and any other value
  ''' makes RunHTMLReport return False.
  ''' </summary>
  Private mURD As UserReportDefinition = Nothing
#End Region
#Region "Public Properties"
  ''' <summary>
  ''' This fixed name is separate from ReportTitle. The page's title element uses ReportTitle, not
  ''' this value.
  ''' </summary>
  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "CTA Client Contact Report"
    End Get
  End Property

#End Region
#Region "Constructor"
  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters)
    MyBase.New(_cp, ReportTypes.CTAClientInformationReport)
    ' Assigned after MyBase.New, so this value replaces any title the base constructor set.
    Me.ReportTitle = "CTA Client Information Report"
  End Sub

#End Region
    #Region "Report Overrides"
    ''' <summary>
    ''' Returns True only when both the stored-procedure fill and RunHTMLReport succeed. Exceptions
    ''' inside the inner Try become erMsg and False, so the outer Catch sees only what escapes that
    ''' handler.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sErrorMessage As String = String.Empty
                ' A failed load shows a message box only when error text came back, then returns
                ' False. erMsg is left as the caller passed it, so it carries nothing for this
                ' failure.
                If Not DT.ExecuteSPFill("[GetCTAClientInformationReport]", "Data", mDs, sErrorMessage) Then
                    If Not sErrorMessage = "" Then
                        ' MsgBox waits for the user to dismiss it before RunReport returns.
                        MsgBox("An error occurred while loading data. The error message was:  " & sErrorMessage, MsgBoxStyle.Exclamation, "Error Loading data")
                    End If
                    Return False
                End If
                ' RunHTMLReport sets erMsg when building fails. When it returns False because mURD
                ' is set, erMsg keeps the caller's value.
                If Not Me.RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            ' The fault is logged and then rethrown unchanged, so the caller still has to handle
            ' it.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' The Finally block runs on every exit path, including the early Return False
            ' statements and rethrows. Each Enter call is therefore paired with one Log of the
            ' elapsed milliseconds.
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
#End Region

#Region "HTML Report Overrides"
    ''' <summary>
    ''' Builds the whole page in one StringBuilder: a doctype and head, an inline style block, then
    ''' a table with a thead of column names and one row per data row. It returns True after storing
    ''' the text in mHTML. It returns False with erMsg set if building throws. It returns False with
    ''' erMsg untouched if mURD is not Nothing.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            '-----------------------------------------------------------------------------------------
            'build the HTML
            If Me.mURD Is Nothing Then
                Try
                    ' The builder starts with the XHTML 1.0 Transitional doctype. Everything after
                    ' it is appended in document order, so moving an Append call moves that markup
                    ' in the page.
                    Dim oHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    oHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    oHTML.Append("<head><title>")
                    oHTML.Append(Me.ReportTitle)
                    oHTML.Append("</title>")
                    oHTML.Append("</head>")
                    oHTML.Append("<style type=""text/css"">")
                    oHTML.Append("table.bodyStyle {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("background-color: white;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("cellpadding:0;cellspacing:0;")
                    oHTML.Append("}")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("table.bodyStyle th {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    oHTML.Append("cellpadding:0;cellspacing:0;")
                    oHTML.Append("border-style:groove;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-bottom-width:2px;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-top-width:0px;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-right-width:0px;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-left-width:0px;}")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("table.bodyStyle td.header {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    oHTML.Append("}")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("table.bodyStyle td.headerSec {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    oHTML.Append("}")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("table.bodyStyle td {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:8pt;")
                    ' mso-number-format:\@ is the Office HTML hint to treat a cell as text. A
                    ' spreadsheet opening the page then keeps values such as leading-zero codes as
                    ' written instead of converting them to numbers.
                    oHTML.Append("mso-number-format:\@;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("}")
                    oHTML.Append("table.bodyStyle td.title {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                    oHTML.Append("mso-number-format:\@;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("}")
                    oHTML.Append("table.bodyStyle td.amount {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:8pt;text-align:right;")
                    oHTML.Append("mso-number-format:\@;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("}")
                    oHTML.Append("table.bodyStyle td.total {")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("font-family:Arial;font-size:8pt;text-align:right;")
                    oHTML.Append("cellpadding:0;")
                    oHTML.Append("border-collapse:collapse;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-style:groove;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-bottom-width:0px;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-top-width:1px;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-right-width:0px;")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("border-left-width:0px;}")
                    ' This media query applies only when the page is printed. On screen the thead
                    ' renders as a normal header row.
                    oHTML.Append("@media print {")
                    ' Repeats the thead row on each printed page. The column headers below sit in
                    ' thead, so they repeat.
                    oHTML.Append("thead {display: table-header-group;}")
                    oHTML.Append("}")
                    oHTML.Append(vbCrLf)
                    oHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    oHTML.Append("</style>")
                    oHTML.Append(vbCrLf)
                    oHTML.AppendLine("<body>")
                    oHTML.AppendLine("<table>")

                    'build column headers
                    oHTML.AppendLine("<thead>")
                    oHTML.AppendLine("<tr>")
                    ' Reads Tables(0), relying on the fill having made the Data table the first
                    ' table in mDs. Column names are shown as headers, HTML-encoded.
                    For Each oCol As System.Data.DataColumn In mDs.Tables(0).Columns
                        ' HtmlEncode keeps markup characters in column names from breaking the
                        ' page. For example, a column named A<B becomes A&lt;B in the header cell.
                        oHTML.AppendLine("<th align=""left"">" & System.Net.WebUtility.HtmlEncode(oCol.ColumnName) & "</th>")
                    Next
                    oHTML.AppendLine("</tr>")
                    oHTML.AppendLine("</thead>")

                    For Each oRow As System.Data.DataRow In mDs.Tables(0).Rows
                        oHTML.AppendLine("<tr>")
                        ' Cells are written by index in column order, matching the header loop
                        ' above. DBNull becomes an empty cell. Other values go through CStr, so
                        ' dates and numbers use the current culture's format.
                        For i As Integer = 0 To mDs.Tables(0).Columns.Count - 1
                            ' For example, a row whose first value is DBNull and whose second is
                            ' the string x&y writes one empty cell and then a cell holding
                            ' x&amp;y. The If returns an Object, so CStr converts it after the
                            ' DBNull check.
                            oHTML.AppendLine("<td align=""left"">" & System.Net.WebUtility.HtmlEncode(CStr(If(IsDBNull(oRow(i)), "", oRow(i)))) & "</td>")
                        Next
                        oHTML.AppendLine("</tr>")
                    Next
                    oHTML.AppendLine("</table>")
                    '--------------------------------------------------------------------------------------------
                    'Ok close everything
                    oHTML.Append("</body></html>")
                    ' mHTML is set only after the whole page is built. If an exception occurs, it
                    ' keeps its previous value.
                    mHTML = oHTML.ToString

                Catch ex As Exception
                    ' Any exception while building is reduced to its message for erMsg, and the
                    ' method returns False. The outer Catch does not log these.
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If

            ' Reached only when mURD is not Nothing. No HTML is built and erMsg is left as passed,
            ' so RunReport reports failure with no message.
            Return False
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' Only exceptions raised outside the inner Try reach this point, for example while
            ' evaluating the mURD check. They are logged as faults and rethrown.
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
    #End Region

#Region "Routines "
 

#End Region


End Class
