' Renders a DataTable of transactions as a printable XHTML page with the same heading block as the
' grid-based report: title, client, account, display name, and mailing versus property addresses.
' It writes every column and every row of the table, and it picks alignment and formatting by
' column name. Money columns named Amount, Open Amount or Balance are right-aligned and
' currency-formatted, except in a leading Balance Forward row, whose text is written as stored.
' RunReport calls RunHTMLReport, which stores the page in mHTML or returns False with erMsg set.
Imports System.Text
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports Caliber.BankingIntegration
Imports CaliberData.wucSubmittals
Imports ThemeTools.ThemeTools
Imports CommonClasses
Imports CommonClasses.ReportBase
Imports LoggingService

''' <summary>
''' Keeps a reference to the caller's DataTable, so rows added or changed before RunHTMLReport runs
''' appear in the page.
''' </summary>
Public Class TransactionHistoryReportED
    Inherits ReportBase
    ''' <summary>
    ''' Every column and row of this table is rendered. Column names serve both as header text and
    ''' as the test for money columns.
    ''' </summary>
    Private mTable As DataTable
    Private beginBalance As String = "$0.00"
    ''' <summary>
    ''' Unit* fields fill the right Property Address side of the heading; Mailing* fields fill the
    ''' left side under the display name.
    ''' </summary>
    Private mUnitUnitNumber As String = ""
    Private mUnitAddress1 As String = ""
    Private mUnitAddress2 As String = ""
    Private mUnitCSV As String = ""
    Private mMailingUnitNumber As String = ""
    Private mMailingAddress1 As String = ""
    Private mMailingAddress2 As String = ""
    Private mMailingCSZ As String = ""
    Private mTransAccount As String = ""
    Private mDisplayName As String = ""
    Private mURD As UserReportDefinition = Nothing

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal dt As DataTable, ByVal ReportName As String, ByVal UnitUnitNumber As String, ByVal sDisplayName As String, ByVal UnitAddress1 As String, ByVal UnitAddress2 As String, ByVal MailingAddressLine1 As String, ByVal MailingAddressLine2 As String, ByVal MailingUnitNumber As String, ByVal MailingCSZ As String, ByVal UnitCSZ As String, ByVal TransactionAccount As String, ByVal sClientName As String, ByVal BeginningBalance As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.OpenTransactions)

        mTable = dt
        beginBalance = BeginningBalance
        mMailingAddress1 = MailingAddressLine1
        mMailingAddress2 = MailingAddressLine2
        mMailingUnitNumber = MailingUnitNumber
        mMailingCSZ = MailingCSZ
        ClientName = sClientName
        ReportTitle = ReportName
        mUnitUnitNumber = UnitUnitNumber
        mDisplayName = sDisplayName
        mUnitAddress1 = UnitAddress1
        mUnitAddress2 = UnitAddress2
        mUnitCSV = UnitCSZ
        mTransAccount = TransactionAccount
    End Sub
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "TransactionHistoryReportED"
        End Get
    End Property
    ''' <summary>
    ''' Builds the page in one StringBuilder pass. AppendLine puts each fragment on its own line,
    ''' and the breaks inside cells are whitespace that HTML rendering collapses. Text values,
    ''' including the title and client name, are HTML-encoded before insertion.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.Enter(CurrentMethod, "Shared.Report Execution", False)
            Dim sw = Stopwatch.StartNew()
            Try
                If mURD Is Nothing Then
                    Try
                        Dim sHTML As New StringBuilder
                        sHTML.AppendLine("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                        sHTML.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                        ' fPrint hides the elements with ids lPrint and lClose, prints, then shows
                        ' them again so they stay off the printout.
                        sHTML.AppendLine("<head><title>" & System.Net.WebUtility.HtmlEncode(ReportTitle) & "</title><script language=""javascript"" type=""text/javascript""> function fPrint(){ document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden""; window.print(); document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";}")
                        sHTML.AppendLine("</script> </head><body>")
                        sHTML.AppendLine("<style type=""text/css"">")
                        ' The same style sheet as the grid report, packed into one string.
                        ' mso-number-format:\@ tells Office to treat cell values as text when the
                        ' page is opened in Excel.
                        sHTML.AppendLine("table.bodyStyle {" & vbCrLf & "background-color: white;" & vbCrLf & "cellpadding:0;cellspacing:0;}" & vbCrLf & "table.bodyStyle th {" & vbCrLf & "font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;border-style:groove;" & vbCrLf & "border-bottom-width:2px;" & vbCrLf & "border-top-width:0px;" & vbCrLf & "border-right-width:0px;" & vbCrLf & "border-left-width:0px;}" & vbCrLf & "table.bodyStyle td.header {" & vbCrLf & "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf & "table.bodyStyle td.headerL {" & vbCrLf & "font-family:Arial;font-size:9pt; font-weight:bold;text-align:left;}" & vbCrLf & "table.bodyStyle td.headerR {" & vbCrLf & "font-family:Arial;font-size:9pt; font-weight:bold;text-align:right;}" & vbCrLf & "table.bodyStyle td {" & vbCrLf & "font-family:Arial;font-size:8pt;mso-number-format:\@;" & vbCrLf & "}table.bodyStyle td.total {" & vbCrLf & "font-family:Arial;font-size:8pt;cellpadding:0;border-style:groove;" & vbCrLf & "border-bottom-width:0px;" & vbCrLf & "border-top-width:1px;" & vbCrLf & "border-right-width:0px;" & vbCrLf & "border-left-width:0px;}")
                        sHTML.AppendLine("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                        sHTML.AppendLine("</style>" & vbCrLf)
                        sHTML.AppendLine("<table width = ""100%"" class=""bodyStyle"" border = ""0"">" & vbCrLf)

                        sHTML.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""6"" border=""0"">")

                        Dim midpoint As Integer = Math.Floor(mTable.Columns.Count / 2)
                        Dim isUneven As Boolean = IIf(mTable.Columns.Count Mod 2 = 0, False, True)

                        Dim leftColSpan As Integer = 0
                        Dim rightColSpan As Integer = 2

                        ' Every table column counts toward the spans: the right Property Address
                        ' side takes two and the left the rest. For example, 6 columns give 4 + 2,
                        ' so each heading row spans the full table width.
                        leftColSpan = mTable.Columns.Count - rightColSpan
                        sHTML.AppendLine("<tr><td class=""header"" colspan=""" & mTable.Columns.Count & """>" & System.Net.WebUtility.HtmlEncode(ReportTitle) & "</td></tr>")
                        ' Client and account rows are optional, written only for non-empty values.
                        If ClientName <> "" Then sHTML.AppendLine("<tr><td class=""header"" colspan=""" & mTable.Columns.Count & """>" & System.Net.WebUtility.HtmlEncode(ClientName) & "</td></tr>")
                        If mTransAccount <> "" Then sHTML.AppendLine("<tr><td class=""header"" colspan=""" & mTable.Columns.Count & """>Account#: " & System.Net.WebUtility.HtmlEncode(mTransAccount) & "</td></tr>")
                        sHTML.AppendLine("<tr><td class=""headerL"" align=""left"" colspan=""" & leftColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mDisplayName) & "</td>")
                        sHTML.AppendLine("<td class=""headerL"" align=""left"" colspan=""" & rightColSpan.ToString & """><u>Property Address</u></td></tr>")
                        ' A non-empty unit number is appended as " #n"; for example, 12 Main St
                        ' with unit 4B gives 12 Main St #4B.
                        sHTML.AppendLine("<tr><td class=""headerL"" align=""left"" colspan=""" & leftColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mMailingAddress1) & IIf(mMailingUnitNumber <> "", " #" & System.Net.WebUtility.HtmlEncode(mMailingUnitNumber), "") & "</td>")
                        sHTML.AppendLine("<td class=""headerL"" align=""right"" colspan=""" & rightColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mUnitAddress1) & IIf(mUnitUnitNumber <> "", " #" & System.Net.WebUtility.HtmlEncode(mUnitUnitNumber), "") & "</td></tr>")
                        If mMailingAddress2 <> "" Or mUnitAddress2 <> "" Then
                            sHTML.AppendLine("<tr><td class=""headerL"" align=""left"" colspan=""" & leftColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mMailingAddress2) & "</td>")
                            sHTML.AppendLine("<td class=""headerL"" align=""right"" colspan=""" & rightColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mUnitAddress2) & "</td></tr>")
                        End If
                        sHTML.AppendLine("<tr><td class=""headerL"" align=""left"" colspan=""" & leftColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mMailingCSZ) & "</td>")
                        sHTML.AppendLine("<td class=""headerL"" align=""right"" colspan=""" & rightColSpan.ToString & """>" & System.Net.WebUtility.HtmlEncode(mUnitCSV) & "</td></tr>")
                        sHTML.AppendLine("<tr><td>&nbsp;</td></tr>")

                        sHTML.AppendLine("<tr>")
                        ' Header alignment uses the same column-name test as the data cells below,
                        ' so money headers sit over right-aligned amounts.
                        For i As Integer = 0 To mTable.Columns.Count - 1
                            Dim dgvc As DataColumn = mTable.Columns.Item(i)
                            If dgvc.ColumnName = "Amount" Or dgvc.ColumnName = "Open Amount" Or dgvc.ColumnName = "Balance" Then
                                sHTML.AppendLine("<th align=""right"">")
                            Else
                                sHTML.AppendLine("<th align=""left"">")
                            End If
                            sHTML.AppendLine(System.Net.WebUtility.HtmlEncode(dgvc.ColumnName) & "</th>")
                        Next

                        sHTML.AppendLine("</tr>")

                        ' No row filtering: each DataRow in the table's Rows collection, in order,
                        ' becomes one table row.
                        For Each dgVR As DataRow In mTable.Rows
                            sHTML.AppendLine("<tr>")
                            For j As Integer = 0 To mTable.Columns.Count - 1
                                Dim dgvc As DataColumn = mTable.Columns.Item(j)
                                If dgvc.ColumnName = "Amount" Or dgvc.ColumnName = "Open Amount" Or dgvc.ColumnName = "Balance" Then
                                    sHTML.AppendLine("<td align=""right"">")
                                    ' And evaluates both sides, so every money cell reads the
                                    ' Description column, and the table must have one. Raw text is
                                    ' kept only when row 0 has the description Balance Forward, so
                                    ' that opening balance prints exactly as stored.
                                    If mTable.Rows.IndexOf(dgVR) = 0 And xNullFunctions.sNull(dgVR("Description"), , True) = "Balance Forward" Then
                                        sHTML.AppendLine(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dgVR(dgvc.ColumnName), , True)) & "</td>")
                                    Else
                                        ' Other money values go through decNull and FormatCurrency
                                        ' with two decimals. TriState.True puts negatives in
                                        ' parentheses, e.g. -12.5 prints as ($12.50) under a US
                                        ' culture, and the currency symbol follows the current
                                        ' culture.
                                        sHTML.AppendLine(FormatCurrency(xNullFunctions.decNull(dgVR(dgvc.ColumnName), , True), 2, , TriState.True) & "</td>")
                                    End If
                                Else
                                    sHTML.AppendLine("<td align=""left"">")
                                    sHTML.AppendLine(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dgVR(dgvc.ColumnName), , True)) & "</td>")
                                End If
                            Next

                            sHTML.AppendLine("</tr>")
                        Next
                        sHTML.AppendLine("</table></td></tr>" & vbCrLf)
                        sHTML.AppendLine("</table>" & vbCrLf)
                        sHTML.AppendLine("</body></html>")
                        ' Reached only after a full build, so mHTML is never left holding a
                        ' partial page.
                        mHTML = sHTML.ToString
                    Catch ex As Exception
                        ' Build errors come back as erMsg and False; only exceptions outside this
                        ' block are logged as faults and rethrown.
                        erMsg = ex.Message
                        Return False
                    End Try
                    Return True
                End If
            Catch ex As Exception
                MethodTimeLogger.Fault(CurrentMethod, ex) : Throw
            Finally
                ' Elapsed time is logged on every exit path, including the returns from inside the
                ' inner Try.
                sw.Stop() : MethodTimeLogger.Log(CurrentMethod, sw.ElapsedMilliseconds, String.Format("Shared.Report Execution"))
            End Try

        End Using
    End Function

    ''' <summary>
    ''' Override of the base entry point: adds a timing scope and returns RunHTMLReport's result
    ''' unchanged.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.Enter(CurrentMethod, "Shared.Report Execution", False)
            Dim sw = Stopwatch.StartNew()
            Try
                Return RunHTMLReport(erMsg)
            Catch ex As Exception
                MethodTimeLogger.Fault(CurrentMethod, ex) : Throw
            Finally
                sw.Stop() : MethodTimeLogger.Log(CurrentMethod, sw.ElapsedMilliseconds, String.Format("Shared.Report Execution"))
            End Try

        End Using
    End Function

End Class
