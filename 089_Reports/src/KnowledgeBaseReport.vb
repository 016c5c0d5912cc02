' Builds a printable HTML knowledge base report from the checked nodes of a DevExpress TreeList
' and stores the finished markup in the inherited mHTML. The constructors capture the tree, client
' name and section flags, and RunReport simply delegates to RunHTMLReport. The tree is read as
' root, then section, then category, then item. Violation sections are emitted first and
' maintenance sections second, whatever their order among the root's children. Each item can be
' followed by an optional RA line taken from a KBItem in its Tag.
Imports CommonClasses
Imports Common_Objects
Imports CaliberData
Imports Caliber.Base
Imports AlmeVo
Imports LoggingService
Imports System.Text
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes


#Region "Knowledge Base Report"

''' <summary>
''' Report type whose output is generated entirely from the in-memory tree passed in, not from a
''' query.
''' </summary>
Public Class KnowledgeBaseReport
    Inherits ReportBase
    ''' <summary>
    ''' Tree whose nodes drive the report. It is assigned from an Object parameter, so anything
    ''' other than a TreeList fails at that assignment at runtime.
    ''' </summary>
    Private mTV As TreeList

#Region "Declarations"

    ''' <summary>
    ''' Instantiates a new report to display the knowledge base
    ''' </summary>
    ''' <param name="_cp"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal tvT As Object, ByVal sClientName As String)
        ' The three show flags keep their field initializers (all True), so this overload prints
        ' violations, maintenance and RA lines.
        MyBase.New(_cp, Enums.ReportTypes.KnowledgeBaseReport)
        mTV = tvT
        ClientName = sClientName
        ReportTitle = "Knowledge Base Report"

        ' Turns off the expand/collapse items in the tree's context menu as a side effect of
        ' creating the report, changing the caller's control.
        mTV.OptionsMenu.ShowExpandCollapseItems = False

    End Sub
    ''' <summary>
    ''' Section switches read by RunHTMLReport. Violations gates the violation sections, Maint gates
    ''' the maintenance sections, and RA gates the required-action line under each item in both
    ''' sections.
    ''' </summary>
    Private mShowViolation As Boolean = True
    Private mShowMaint As Boolean = True
    Private mShowRA As Boolean = True
    ''' <summary>
    ''' Same as the other constructor, but lets the caller switch off any of the three parts.
    ''' Passing False for both section flags yields only the client name and title header.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal tvT As Object, ByVal sClientName As String, bShowViolation As Boolean, bShowMaint As Boolean, bShowRA As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.KnowledgeBaseReport)

        mTV = tvT
        ClientName = sClientName
        ReportTitle = "Knowledge Base Report"

        mShowMaint = bShowMaint
        mShowRA = bShowRA
        mShowViolation = bShowViolation

        mTV.OptionsMenu.ShowExpandCollapseItems = False


    End Sub
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "KnowledgeBaseReport"
        End Get
    End Property
#End Region 'Declarations

#Region "Methods"

    ''' <summary>
    ''' Writes the whole document into a StringBuilder in a single pass. It covers the doctype, head
    ''' with print script, CSS, a repeating header, then one body row per emitted node. It returns
    ''' True on success and leaves erMsg untouched. Any exception is logged and rethrown rather than
    ''' reported through erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            'Build the html title information

            Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            ' fPrint hides the elements with ids lPrint and lClose, prints the window, then makes
            ' them visible again, so those controls do not appear on paper.
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            sb.Append("function fPrint()")
            sb.Append("{")
            sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
            sb.Append(" document.all.lClose.style.visibility = ""hidden"";")

            sb.Append(" window.print();")

            sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
            sb.Append(" document.all.lClose.style.visibility = ""visible"";")

            sb.Append("}")
            sb.Append("</script> </head><body>")

            ' Class styles for headerStyle and bodyStyle tables. Only bodyStyle and its header
            ' cell class are used by the markup built below.
            sb.Append("<style type=""text/css"">")

            sb.Append(ControlChars.NewLine)
            sb.Append("table.headerStyle {")
            sb.Append(ControlChars.NewLine)
            sb.Append("background-color: white;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.headerStyle th {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.headerStyle td {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle {")
            sb.Append(ControlChars.NewLine)
            sb.Append("background-color: white;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle th {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle th.amount {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:right;")
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle td {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family: Arial;font-size:8pt;")
            sb.Append("cellpadding:0;cellspacing:0;")
            ' mso-number-format:\@ makes Excel treat cell contents as text when the HTML is opened
            ' there, so values are not reformatted as numbers or dates.
            sb.Append("mso-number-format:\@;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle td.total {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family: Arial;font-size:8pt;font-weight:bold;text-align:right;text-decoration:overline;")
            sb.Append("mso-number-format:\@;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle td.header {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle tf {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
            sb.Append("} ")
            sb.Append(ControlChars.NewLine)
            ' Shows thead as a table-header-group when printing, so the client name and title rows
            ' repeat at the top of every printed page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append(ControlChars.NewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(ControlChars.NewLine)

            ' Outer one-column table: the thead holds the header block and a single body row wraps
            ' the three-column content table.
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(ControlChars.NewLine)
            sb.Append("<thead>")
            If True Then
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                sb.Append("<tr><td colspan=""3"" class=""header"">")
                sb.Append(ClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=""3"" class=""header"">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("</table></td></tr>")
            End If
            sb.Append("</thead>")
            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")

            ' Only the first root node is read. Its children are the sections, and nothing is
            ' added to the body table when it is Nothing.
            Dim tnRoot As TreeListNode = mTV.Nodes.Item(0)
            If tnRoot IsNot Nothing Then

                'Show Violations
                If mShowViolation Then
                    ' A section is selected when its trimmed, lower-cased text contains
                    ' "violation". A section whose text contains both "violation" and
                    ' "maintenance" is therefore printed twice when both flags are on.
                    For Each tn As TreeListNode In tnRoot.Nodes
                        If tn.GetValue(0).Trim.ToLower.Contains("violation") Then
                            sb.Append("<tr>")
                            sb.Append("<td colspan=""3""><b><u><i>")
                            sb.Append(tn.GetValue(0))
                            sb.Append("</i></u></b></td>")
                            sb.Append("</tr>")

                            ' The section heading is printed regardless of its own checked state.
                            ' Only checked categories and, within them, checked items produce
                            ' rows, so an unchecked category hides all its items.
                            For Each tnCat As TreeListNode In tn.Nodes

                                If tnCat.Checked Then

                                    sb.Append("<tr>")
                                    sb.Append("<td>&nbsp;</td>")
                                    sb.Append("<td colspan=""2""><u>")
                                    sb.Append(tnCat.GetValue(0))
                                    sb.Append("</u></td>")
                                    sb.Append("</tr>")

                                    For Each tnVio As TreeListNode In tnCat.Nodes

                                        ' Items go in the third column behind two spacer cells.
                                        ' For example, an item checked under a checked category
                                        ' prints as heading, indented category, and doubly
                                        ' indented item text, HTML-encoded.
                                        If tnVio.Checked Then

                                            sb.Append("<tr>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>")
                                            sb.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(tnVio.GetValue(0))))
                                            sb.Append("</td>")
                                            sb.Append("</tr>")

                                            ' The RA line needs the node's Tag to be a KBItem.
                                            ' Nodes with any other Tag print only their text.
                                            If TypeOf tnVio.Tag Is KBItem Then

                                                Dim kb1 As KBItem = tnVio.Tag

                                                ' Requires non-blank required-action text and
                                                ' mShowRA. The text is HTML-encoded and prefixed
                                                ' with four spaces and "RA:" in italics.
                                                If kb1.RequiredActionDisplayText.Trim <> "" And mShowRA Then
                                                    sb.Append("<tr>")
                                                    sb.Append("<td>&nbsp;</td>")
                                                    sb.Append("<td>&nbsp;</td>")
                                                    sb.Append("<td><i>&nbsp;&nbsp;&nbsp;&nbsp;RA:&nbsp;")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(kb1.RequiredActionDisplayText))
                                                    sb.Append("</i></td>")
                                                    sb.Append("</tr>")


                                                End If
                                            End If

                                        End If

                                    Next


                                End If

                            Next

                        End If

                    Next

                End If

                ' Same section, category, item and RA logic as the violation block, but matching
                ' "maintenance". This block always runs after the violation block, so maintenance
                ' content follows violations in the output.
                If mShowMaint Then
                    For Each tn As TreeListNode In tnRoot.Nodes
                        If tn.GetValue(0).Trim.ToLower.Contains("maintenance") Then
                            sb.Append("<tr>")
                            sb.Append("<td colspan=""3""><b><u><i>")
                            sb.Append(tn.GetValue(0))
                            sb.Append("</i></u></b></td>")
                            sb.Append("</tr>")

                            For Each tnCat As TreeListNode In tn.Nodes

                                If tnCat.Checked Then

                                    sb.Append("<tr>")
                                    sb.Append("<td>&nbsp;</td>")
                                    sb.Append("<td colspan=""2""><u>")
                                    sb.Append(tnCat.GetValue(0))
                                    sb.Append("</u></td>")
                                    sb.Append("</tr>")

                                    For Each tnVio As TreeListNode In tnCat.Nodes

                                        If tnVio.Checked Then

                                            sb.Append("<tr>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>&nbsp;</td>")
                                            sb.Append("<td>")
                                            sb.Append(System.Net.WebUtility.HtmlEncode(Convert.ToString(tnVio.GetValue(0))))
                                            sb.Append("</td>")
                                            sb.Append("</tr>")

                                            If TypeOf tnVio.Tag Is KBItem Then

                                                Dim kb1 As KBItem = tnVio.Tag

                                                If kb1.RequiredActionDisplayText.Trim <> "" And mShowRA Then
                                                    sb.Append("<tr>")
                                                    sb.Append("<td>&nbsp;</td>")
                                                    sb.Append("<td>&nbsp;</td>")
                                                    sb.Append("<td><i>&nbsp;&nbsp;&nbsp;&nbsp;RA:&nbsp;")
                                                    sb.Append(System.Net.WebUtility.HtmlEncode(kb1.RequiredActionDisplayText))
                                                    sb.Append("</i></td>")
                                                    sb.Append("</tr>")


                                                End If
                                            End If

                                        End If

                                    Next

                                End If

                            Next

                        End If

                    Next
                End If


            End If
            ' Closes the inner content table, its wrapping row, and then the outer table and
            ' document in the order they were opened.
            sb.Append("</table></td></tr>")
            sb.Append("</table></body></html>")

            ' The report's result is the HTML string left in the inherited field; the Boolean
            ' return only signals that it completed.
            mHTML = sb.ToString

            Return True

        Catch ex As Exception
            ' Logs the fault and rethrows the original exception, so callers see the failure
            ' rather than a False return.
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on success and failure alike, logging elapsed milliseconds for the method under
            ' the same category used at entry.
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try


    End Function
    ''' <summary>
    ''' Entry point for running the report. It wraps RunHTMLReport with its own entry, fault and
    ''' timing logging, so one run logs timings for both methods.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try


            ' The HTML output is the only format produced, so the result and any exception come
            ' straight from RunHTMLReport.
            Return RunHTMLReport(erMsg)

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

#End Region 'Methods

End Class
#End Region 'Knowledge Base Report
