' Builds an HTML 1099 detail report. For each client it lists every vendor whose paid amounts plus
' balance forwards reach a reporting threshold, with one line per balance forward and per nonzero
' check, followed by vendor and client subtotals. RunReport drives the work: it loads balance
' forwards for the date range once, loads each client's vendor check detail into one shared
' DataSet, then calls RunHTMLReport, which reads that DataSet and stores the finished markup in
' mHTML. The threshold for each vendor comes from GetVendorThreshold, which looks the vendor up in
' the attorney key set by the string VendorKey builds. RunHTMLReportDEBUG walks the same data but
' writes only subtotal rows.
Imports System.Reflection
Imports AlmeVo
Imports LoggingService

''' <summary>
''' Holds the run parameters given to the constructor and the DataSet that RunReport fills. Both
''' HTML methods read mDS, so RunReport must fill it before either method can produce output.
''' </summary>
Public Class Vendor1099DetailReport

    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Holds two tables. BalanceForwards is filled once for all clients. VendorDetails is the
    ''' merged check detail of every client, and the HTML methods also append placeholder rows to
    ''' it.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Sets the order of the client sections in the output; each entry is read as an Integer by the
    ''' For Each loops.
    ''' </summary>
    Dim mARClientIDS As ArrayList
    Dim mPeriodEndDate1 As Date
    Dim mPeriodStartDate As Date
    Dim mbTreatCDInvoicesAsStandard = False
    ''' <summary>
    ''' The base amount that a vendor's combined checks and balance forwards must reach. The
    ''' constructor always overwrites this 2000 default with its threshold argument.
    ''' </summary>
    Dim mThreshold As Decimal = 2000D
    ''' <summary>
    ''' Composite keys from VendorKey for vendors whose threshold comes from GetReportingThreshold
    ''' for the MedicalLegal type; never Nothing once the constructor has run.
    ''' </summary>
    Dim mAttorneyVendorKeys As HashSet(Of String)

    ''' <summary>
    ''' Only stores its arguments and hands Vendor1099Listing to the base class as the report type;
    ''' no data is loaded until RunReport runs.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, arClientIDS As ArrayList, dPeriodEndDate As DateTime,
                   dPeriodStartDate As Date, sReportTitle As String, bTreatCDInvoicesAsStandard As Boolean,
                   threshold As Decimal, Optional attorneyVendorKeys As HashSet(Of String) = Nothing)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Vendor1099Listing)
        mARClientIDS = arClientIDS
        mPeriodEndDate1 = dPeriodEndDate
        mPeriodStartDate = dPeriodStartDate
        ReportTitle = sReportTitle
        mbTreatCDInvoicesAsStandard = bTreatCDInvoicesAsStandard
        mThreshold = threshold
        ' A missing set becomes an empty one, so GetVendorThreshold can call Contains without a
        ' null check, and every vendor then gets mThreshold.
        mAttorneyVendorKeys = If(attorneyVendorKeys, New HashSet(Of String)())
    End Sub

    ''' <summary>
    ''' Builds the lookup key for mAttorneyVendorKeys as the client ID, a pipe, then the vendor ID;
    ''' client 12 and vendor 345 give 12|345. The separator keeps apart pairs that would otherwise
    ''' run together, such as 1 and 23 versus 12 and 3. Because it is Shared and public, callers can
    ''' build the set they pass to the constructor in exactly this format.
    ''' </summary>
    Public Shared Function VendorKey(clientID As Integer, vendorID As Integer) As String
        Return clientID.ToString & "|" & vendorID.ToString
    End Function

    ''' <summary>
    ''' Returns the amount that both HTML methods compare a vendor's combined total against. The
    ''' lookup is made per client and vendor pair, so one vendor ID can get different thresholds
    ''' under different clients.
    ''' </summary>
    Private Function GetVendorThreshold(clientID As Integer, vendorID As Integer) As Decimal
        If mAttorneyVendorKeys.Contains(VendorKey(clientID, vendorID)) Then
            Return Common_Objects.Form1099.GetReportingThreshold(AlmeVo.Enums.Ten99Types.MedicalLegal, mThreshold)
        Else
            Return mThreshold
        End If
    End Function

    ''' <summary>
    ''' Fixed name reported to the base class; it does not change with the title passed to the
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "Vendor1099DetailReport"
        End Get
    End Property

    ''' <summary>
    ''' Turns the DataSet filled by RunReport into the report markup in one pass per client. A
    ''' change of client writes the previous client's total and a new client heading. A change of
    ''' vendor writes the previous vendor's total and the new vendor's balance forward lines. Each
    ''' nonzero check adds a detail line. Any exception while building returns False with its
    ''' message in erMsg; if mDS was never filled, the first table access throws and ends up there.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Entry and elapsed time are logged around the whole method; the Finally block records the
        ' time for both the True and the False returns.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Try
                ' The document is XHTML transitional with an inline print script and a style
                ' block. The builder is assigned to mHTML only after the whole document is built,
                ' so a failure midway leaves mHTML as it was.
                Dim accountingImportHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                accountingImportHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                accountingImportHTML.Append("<head><title>")
                accountingImportHTML.Append(ReportTitle)
                accountingImportHTML.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose, prints the window, then
                ' shows them again, so those controls do not appear on paper.
                accountingImportHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                accountingImportHTML.Append("function fPrint()")
                accountingImportHTML.Append("{")
                accountingImportHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                accountingImportHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                accountingImportHTML.Append(" window.print();")
                accountingImportHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                accountingImportHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                accountingImportHTML.Append("}")
                accountingImportHTML.Append("</script> </head><body>")
                accountingImportHTML.Append("<style type=""text/css"">")
                accountingImportHTML.Append("table.bodyStyle {")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("background-color: white;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("cellpadding:0;cellspacing:0;")
                accountingImportHTML.Append("}")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("table.bodyStyle th {")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                accountingImportHTML.Append("cellpadding:0;cellspacing:0;")
                accountingImportHTML.Append("border-style:groove;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-bottom-width:2px;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-top-width:0px;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-right-width:0px;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-left-width:0px;}")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("table.bodyStyle td.header {")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                accountingImportHTML.Append("}")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("table.bodyStyle td {")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("font-family:Arial;font-size:8pt;")
                ' The mso-number-format value of \@ tells Excel to treat every body cell as text
                ' when this HTML is opened there, so check numbers and dates stay as written.
                accountingImportHTML.Append("mso-number-format:\@;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("}")
                accountingImportHTML.Append("table.bodyStyle td.total {")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("font-family:Arial;font-size:8pt;")
                accountingImportHTML.Append("cellpadding:0;")
                accountingImportHTML.Append("border-style:groove;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-bottom-width:0px;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-top-width:1px;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-right-width:0px;")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("border-left-width:0px;}")
                ' Showing the thead as a table header group repeats the title, dates and column
                ' headings at the top of every printed page.
                accountingImportHTML.Append("@media print {")
                accountingImportHTML.Append("thead {display: table-header-group;}")
                accountingImportHTML.Append("}")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                accountingImportHTML.Append("</style>")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("<table width = ""100%"" border = ""0"">")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append(
                    "<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' There are six columns: a blank indent, vendor, posting date, description, check
                ' number and amount. Headings span all six, and total labels span colspan minus
                ' one, which leaves the last column for the amount.
                Dim colspan As Integer = 6

                accountingImportHTML.Append("<thead>")
                accountingImportHTML.Append("<tr><td class=""header"" colspan=""" & colspan.ToString & """>")
                accountingImportHTML.Append(ReportTitle)
                accountingImportHTML.Append("</td></tr>")
                accountingImportHTML.Append("<tr><td class=""header"" colspan=""" & colspan.ToString & """>Year Ending: ")
                accountingImportHTML.Append(mPeriodEndDate1.ToShortDateString)
                accountingImportHTML.Append("</td></tr>")
                accountingImportHTML.Append("<tr><td class=""header"" colspan=""" & colspan.ToString & """>Run Date: ")
                ' The run date is taken from the machine's current date, not from the reporting
                ' period.
                accountingImportHTML.Append(Date.Today.ToShortDateString)
                accountingImportHTML.Append("</td></tr>")
                accountingImportHTML.Append("<tr><td>&nbsp;</td></tr>")
                accountingImportHTML.Append("<tr>")
                ' This heading is empty because the first cell of every detail line is a blank
                ' indent under the client heading.
                accountingImportHTML.Append("<th align=""left""></th>")
                accountingImportHTML.Append("<th align=""left"">Vendor</th>")
                accountingImportHTML.Append("<th align=""left"">Posting Date</th>")
                accountingImportHTML.Append("<th align=""left"">Desc</th>")
                accountingImportHTML.Append("<th align=""left"">Check #</th>")
                accountingImportHTML.Append("<th align=""right"">Amount</th>")
                accountingImportHTML.Append("</tr>")
                accountingImportHTML.Append("</thead>")

                ' Running state for the group breaks. ClientKey and VendorKey hold the IDs of the
                ' sections currently open, with 0 meaning none, and the two totals add up the
                ' amounts printed since their last break.
                Dim ClientKey As Integer = 0
                Dim ClientName As String = ""
                Dim VendorName As String = ""
                Dim VendorKey As Integer = 0
                Dim VendorTotal As Decimal = 0
                Dim ClientTotal As Decimal = 0

                ' VendorKey and VendorTotal are cleared for each client, so a vendor ID that
                ' appears again under the next client starts a new group. ClientTotal is kept
                ' until the client-break code prints it and clears it.
                For Each ClientID As Integer In mARClientIDS
                    VendorKey = 0
                    VendorTotal = 0
                    ' These are all of this client's balance forwards. A vendor found here without
                    ' a detail row gets a placeholder row below, so it can still be listed.
                    Dim BFRows() As DataRow = mDS.Tables("BalanceForwards").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1))
                    'foreach clientID I need to create rows for it's balance forwards if not already in the vendor details table
                    For Each Vrow As DataRow In BFRows
                        ' A placeholder is added only when the client has no detail row for that
                        ' vendor. It copies the names and the tax ID but sets no check amount,
                        ' number or date. Because it goes into mDS itself, a second run over the
                        ' same data finds it and adds nothing.
                        If mDS.Tables("VendorDetails").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Vrow("VendorID"))).Count() = 0 Then
                            Dim newVrow As DataRow = mDS.Tables("VendorDetails").NewRow()
                            newVrow("VendorID") = xNullFunctions.iNull(Vrow("VendorID"))
                            newVrow("ClientID") = ClientID
                            newVrow("LegalName") = Vrow("LegalName")
                            newVrow("ClientName") = Vrow("ClientName")
                            newVrow("CompanyName") = Vrow("CompanyName")
                            newVrow("FederalTaxID") = Vrow("EIN")
                            mDS.Tables("VendorDetails").Rows.Add(newVrow)
                        End If
                    Next
                    ' Sorting by CompanyName puts vendors in alphabetical order within the client.
                    ' It also keeps one vendor's rows next to each other when they share a name,
                    ' which the vendor-break test below relies on.
                    Dim VRows() As DataRow = mDS.Tables("VendorDetails").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1), "CompanyName")
                    For Each Row As DataRow In VRows
                        'see if this vendor has anything in checks or in the balance forward to warrant a listing
                        Dim VendorGroupTotal As Decimal = 0
                        Dim CheckRows() As DataRow = mDS.Tables("VendorDetails").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Row("VendorID"), 1))
                        For Each Vcheck As DataRow In CheckRows
                            VendorGroupTotal += xNullFunctions.decNull(Vcheck("CheckAmount"))
                        Next
                        ' Balance forwards are matched on both client and vendor, and every
                        ' matching forward row is added.
                        BFRows = mDS.Tables("BalanceForwards").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Row("VendorID"), 1))
                        For Each Vrow As DataRow In BFRows
                            VendorGroupTotal += xNullFunctions.decNull(Vrow("Vendor1099Amount"))
                        Next
                        ' With a threshold of 2000, checks of 1200 and 500 plus a 400 balance
                        ' forward make 2100, so the vendor is listed. Without the forward, 1700
                        ' falls short and none of the vendor's rows appear. A total exactly equal
                        ' to the threshold is listed because the test is greater-or-equal.
                        If VendorGroupTotal >= GetVendorThreshold(ClientID, xNullFunctions.iNull(Row("VendorID"))) Then
                            'This vendor should be include
                            accountingImportHTML.Append("<tr>")

                            ' The rows were selected for the loop's client, so this fires at the
                            ' first qualifying vendor of each client. A client with no qualifying
                            ' vendor gets no heading and no total.
                            If xNullFunctions.iNull(Row("ClientID"), 0) <> ClientKey Then
                                ' A ClientKey of 0 means no client is open yet, so the first
                                ' client writes no total here. The previous client's last vendor
                                ' total was already written at the end of that client's pass, so
                                ' only the client total is still due.
                                If ClientKey <> 0 Then
                                    accountingImportHTML.Append("<td colspan = """ & (colspan - 1).ToString &
                                                                """ align=""right""><b>")
                                    accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                                    accountingImportHTML.Append(" Total:</b></td>")
                                    accountingImportHTML.Append("<td align = ""right"">" &
                                                                FormatCurrency(ClientTotal, 2, TriState.UseDefault,
                                                                    TriState.UseDefault, TriState.UseDefault) &
                                                                "</td></tr>")
                                    accountingImportHTML.Append("</tr>")
                                    accountingImportHTML.Append("<tr>")
                                    VendorTotal = 0
                                    accountingImportHTML.Append("</tr>")
                                    accountingImportHTML.Append("<tr><td>&nbsp;</td></tr>")
                                    accountingImportHTML.Append("<tr>")
                                    ClientTotal = 0
                                End If
                                ' The client heading spans all columns and shows the legal name,
                                ' falling back to the client name when the legal name is empty.
                                accountingImportHTML.Append(
                                    "<td align=""left"" colspan=""" & colspan & """><b>")
                                accountingImportHTML.Append(
                                    System.Net.WebUtility.HtmlEncode(CStr(IIf(xNullFunctions.sNull(Row("LegalName")) = "", xNullFunctions.sNull(Row("ClientName")), xNullFunctions.sNull(Row("LegalName"))))))
                                accountingImportHTML.Append("</b></td>")
                                ClientKey = xNullFunctions.iNull(Row("ClientID"), 0)
                                ' The same legal-or-client name is kept for the client total label
                                ' written later.
                                ClientName = IIf(xNullFunctions.sNull(Row("LegalName")) = "",
                                    xNullFunctions.sNull(Row("ClientName")), xNullFunctions.sNull(Row("LegalName")))
                                accountingImportHTML.Append("</tr>")
                                accountingImportHTML.Append("<tr>")
                            End If

                            'if vendor key is different here
                            If Not VendorKey = xNullFunctions.iNull(Row("VendorID")) Then
                                ' Within one client, the previous vendor is closed with its total
                                ' before this one starts; a VendorKey of 0 means this is the
                                ' client's first listed vendor.
                                If VendorKey <> 0 Then
                                    accountingImportHTML.Append("<td colspan = """ & (colspan - 1).ToString &
                                                                """ align=""right""><b>")
                                    accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(VendorName))
                                    accountingImportHTML.Append(" Total:</b></td>")
                                    accountingImportHTML.Append("<td align = ""right"">" &
                                                                FormatCurrency(VendorTotal, 2, TriState.UseDefault,
                                                                    TriState.UseDefault, TriState.UseDefault) &
                                                                "</td></tr>")
                                    accountingImportHTML.Append("</tr>")
                                    accountingImportHTML.Append("<tr>")
                                    accountingImportHTML.Append("<tr><td>&nbsp;</td></tr>")
                                    VendorTotal = 0
                                End If
                                'print the balance forward for this vendor if there are any
                                BFRows = mDS.Tables("BalanceForwards").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Row("VendorID"), 1))
                                For Each bfrow As DataRow In BFRows
                                    accountingImportHTML.Append("<td>&nbsp;</td>")
                                    accountingImportHTML.Append("<td align=""left"">")
                                    accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(Row("CompanyName"))))
                                    accountingImportHTML.Append("</td>")
                                    accountingImportHTML.Append("<td align=""center"">")
                                    ' ToShortDateString uses the current culture's short date
                                    ' pattern.
                                    accountingImportHTML.Append(CDate(xNullFunctions.dNull(bfrow("PostingDate"))).ToShortDateString)
                                    accountingImportHTML.Append("</td>")
                                    accountingImportHTML.Append("<td align=""left"">")
                                    accountingImportHTML.Append("Balance Forward")
                                    accountingImportHTML.Append("</td>")
                                    accountingImportHTML.Append("<td align=""left"">")
                                    accountingImportHTML.Append("&nbsp;")
                                    accountingImportHTML.Append("</td>")
                                    accountingImportHTML.Append("<td align=""right"">")
                                    accountingImportHTML.Append(
                                        FormatCurrency(xNullFunctions.decNull(bfrow("Vendor1099Amount")), 2,
                                            TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    accountingImportHTML.Append("</td>")
                                    accountingImportHTML.Append("</tr>")
                                    accountingImportHTML.Append("<tr>")
                                    VendorTotal += xNullFunctions.decNull(bfrow("Vendor1099Amount"))
                                    ClientTotal += xNullFunctions.decNull(bfrow("Vendor1099Amount"))
                                Next

                                ' The key is recorded after the balance forwards are printed.
                                ' Later rows of the same vendor then skip this block, so the
                                ' forwards are never printed or counted twice.
                                VendorKey = xNullFunctions.iNull(Row("VendorID"), 0)
                                VendorName = xNullFunctions.sNull(Row("CompanyName"))
                            End If

                            ' Only nonzero checks get a detail line and add to the totals. A row
                            ' with a zero amount still triggers the group breaks above.
                            If xNullFunctions.decNull(Row("CheckAmount")) <> 0 Then
                                accountingImportHTML.Append("<td>&nbsp;</td>")
                                accountingImportHTML.Append("<td align=""left"">")

                                accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(Row("CompanyName"))))
                                accountingImportHTML.Append("</td>")

                                accountingImportHTML.Append("<td align=""center"">")
                                ' The detail row's PaymentDate goes in the Posting Date column,
                                ' while balance forward lines use their own PostingDate.
                                accountingImportHTML.Append(CDate(xNullFunctions.dNull(Row("PaymentDate"))).ToShortDateString)
                                accountingImportHTML.Append("</td>")

                                accountingImportHTML.Append("<td align=""left"">")
                                accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(Row("Memo"))))
                                accountingImportHTML.Append("</td>")

                                accountingImportHTML.Append("<td align=""center"">")
                                accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(Row("CheckNumber"))))
                                accountingImportHTML.Append("</td>")

                                accountingImportHTML.Append("<td align=""right"">")

                                accountingImportHTML.Append(
                                    FormatCurrency(xNullFunctions.decNull(Row("CheckAmount")), 2,
                                        TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))

                                accountingImportHTML.Append("</td>")
                                accountingImportHTML.Append("</tr>")
                                ' The same amount goes into both totals, so a client total always
                                ' equals the sum of its vendor totals. Vendor A at 2100 and vendor
                                ' B at 3000 under one client give a client total of 5100.
                                VendorTotal += xNullFunctions.decNull(Row("CheckAmount"))
                                ClientTotal += xNullFunctions.decNull(Row("CheckAmount"))
                            End If
                        End If
                    Next
                    ' Closes the client's last listed vendor with its total; skipped when no
                    ' vendor qualified, because VendorKey stays 0.
                    If VendorKey <> 0 Then
                        accountingImportHTML.Append("<tr>")
                        accountingImportHTML.Append(
                            "<td colspan = """ & (colspan - 1).ToString & """ align=""right""><b>")
                        accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(VendorName))
                        accountingImportHTML.Append(" Total:</b></td>")
                        accountingImportHTML.Append("<td align = ""right"">" &
                                                    FormatCurrency(VendorTotal, 2, TriState.UseDefault,
                                                        TriState.UseDefault, TriState.UseDefault) & "</td></tr>")
                        accountingImportHTML.Append("</tr>")
                        accountingImportHTML.Append("<tr><td>&nbsp;</td></tr>")
                    End If
                Next

                ' Inside the loop a client total is written only when the next client starts, so
                ' the last client's total is written here. A ClientKey of 0 means no client had a
                ' qualifying vendor, and no total is written.
                If ClientKey <> 0 Then
                    accountingImportHTML.Append("<tr>")
                    accountingImportHTML.Append(
                        "<td colspan = """ & (colspan - 1).ToString & """ align=""right""><b>")
                    accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    accountingImportHTML.Append(" Total:</b></td>")
                    accountingImportHTML.Append("<td align = ""right"">" &
                                                FormatCurrency(ClientTotal, 2, TriState.UseDefault,
                                                    TriState.UseDefault, TriState.UseDefault) & "</td></tr>")
                    accountingImportHTML.Append("</tr>")
                    accountingImportHTML.Append("<tr>")
                End If

                ' Closes the inner report table, the cell and row of the outer layout table, then
                ' the outer table and the document.
                accountingImportHTML.Append("</tr>")
                accountingImportHTML.Append("</td></tr></table>")
                accountingImportHTML.Append("</table>")
                accountingImportHTML.Append(vbCrLf)
                accountingImportHTML.Append("</body></html>")
                ' Reached only after every row has been built; RunReport returns this method's
                ' result to its own caller.
                mHTML = accountingImportHTML.ToString
            Catch ex As Exception
                ' Errors while building are reported through erMsg instead of being thrown, so the
                ' caller sees False and the message.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch MEx As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), MEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Walks the same data with the same thresholds and group breaks as RunHTMLReport. It writes no
    ''' client headings, balance forward lines or check lines: only a total row for each listed
    ''' vendor and one total for the last client. It also adds placeholder rows to mDS and stores
    ''' its output in mHTML, so calling it replaces the markup RunHTMLReport built. It does no
    ''' logging or timing.
    ''' </summary>
    Public Function RunHTMLReportDEBUG(ByRef erMsg As String) As Boolean

        Try
            Dim accountingImportHTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            accountingImportHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            accountingImportHTML.Append("<head><title>")
            accountingImportHTML.Append(ReportTitle)
            accountingImportHTML.Append("</title>")
            accountingImportHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
            accountingImportHTML.Append("function fPrint()")
            accountingImportHTML.Append("{")
            accountingImportHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
            accountingImportHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
            accountingImportHTML.Append(" window.print();")
            accountingImportHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
            accountingImportHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
            accountingImportHTML.Append("}")
            accountingImportHTML.Append("</script> </head><body>")
            accountingImportHTML.Append("<style type=""text/css"">")
            accountingImportHTML.Append("table.bodyStyle {")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("background-color: white;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("cellpadding:0;cellspacing:0;")
            accountingImportHTML.Append("}")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("table.bodyStyle th {")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            accountingImportHTML.Append("cellpadding:0;cellspacing:0;")
            accountingImportHTML.Append("border-style:groove;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-bottom-width:2px;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-top-width:0px;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-right-width:0px;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-left-width:0px;}")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("table.bodyStyle td.header {")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            accountingImportHTML.Append("}")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("table.bodyStyle td {")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("font-family:Arial;font-size:8pt;")
            accountingImportHTML.Append("mso-number-format:\@;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("}")
            accountingImportHTML.Append("table.bodyStyle td.total {")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("font-family:Arial;font-size:8pt;")
            accountingImportHTML.Append("cellpadding:0;")
            accountingImportHTML.Append("border-style:groove;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-bottom-width:0px;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-top-width:1px;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-right-width:0px;")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("border-left-width:0px;}")
            accountingImportHTML.Append("@media print {")
            accountingImportHTML.Append("thead {display: table-header-group;}")
            accountingImportHTML.Append("}")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            accountingImportHTML.Append("</style>")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("<table width = ""100%"" border = ""0"">")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append(
                "<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
            Dim colspan As Integer = 6

            accountingImportHTML.Append("<thead>")
            accountingImportHTML.Append("<tr><td class=""header"" colspan=""" & colspan.ToString & """>")
            accountingImportHTML.Append(ReportTitle)
            accountingImportHTML.Append("</td></tr>")
            accountingImportHTML.Append("<tr><td class=""header"" colspan=""" & colspan.ToString & """>Year Ending: ")
            accountingImportHTML.Append(mPeriodEndDate1.ToShortDateString)
            accountingImportHTML.Append("</td></tr>")
            accountingImportHTML.Append("<tr><td class=""header"" colspan=""" & colspan.ToString & """>Run Date: ")
            accountingImportHTML.Append(Date.Today.ToShortDateString)
            accountingImportHTML.Append("</td></tr>")
            accountingImportHTML.Append("<tr><td>&nbsp;</td></tr>")
            accountingImportHTML.Append("<tr>")
            accountingImportHTML.Append("<th align=""left""></th>")
            accountingImportHTML.Append("<th align=""left"">Vendor</th>")
            accountingImportHTML.Append("<th align=""left"">Posting Date</th>")
            accountingImportHTML.Append("<th align=""left"">Desc</th>")
            accountingImportHTML.Append("<th align=""left"">Check #</th>")
            accountingImportHTML.Append("<th align=""right"">Amount</th>")
            accountingImportHTML.Append("</tr>")
            accountingImportHTML.Append("</thead>")

            Dim ClientKey As Integer = 0
            Dim ClientName As String = ""
            Dim VendorName As String = ""
            Dim VendorKey As Integer = 0
            Dim VendorTotal As Decimal = 0
            Dim ClientTotal As Decimal = 0

            For Each ClientID As Integer In mARClientIDS
                VendorKey = 0
                VendorTotal = 0
                Dim BFRows() As DataRow = mDS.Tables("BalanceForwards").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1))
                'foreach clientID I need to create rows for it's balance forwards if not already in the vendor details table
                For Each Vrow As DataRow In BFRows
                    If mDS.Tables("VendorDetails").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Vrow("VendorID"))).Count() = 0 Then
                        Dim newVrow As DataRow = mDS.Tables("VendorDetails").NewRow()
                        newVrow("VendorID") = xNullFunctions.iNull(Vrow("VendorID"))
                        newVrow("ClientID") = ClientID
                        newVrow("LegalName") = Vrow("LegalName")
                        newVrow("ClientName") = Vrow("ClientName")
                        newVrow("CompanyName") = Vrow("CompanyName")
                        newVrow("FederalTaxID") = Vrow("EIN")
                        mDS.Tables("VendorDetails").Rows.Add(newVrow)
                    End If
                Next
                Dim VRows() As DataRow = mDS.Tables("VendorDetails").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1), "CompanyName")
                ' Uses the same vendor order and the same qualification test as the main method,
                ' so the same vendors are totalled.
                For Each Row As DataRow In VRows
                    'see if this vendor has anything in checks or in the balance forward to warrant a listing
                    Dim VendorGroupTotal As Decimal = 0
                    Dim CheckRows() As DataRow = mDS.Tables("VendorDetails").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Row("VendorID"), 1))
                    For Each Vcheck As DataRow In CheckRows
                        VendorGroupTotal += xNullFunctions.decNull(Vcheck("CheckAmount"))
                    Next
                    BFRows = mDS.Tables("BalanceForwards").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Row("VendorID"), 1))
                    For Each Vrow As DataRow In BFRows
                        VendorGroupTotal += xNullFunctions.decNull(Vrow("Vendor1099Amount"))
                    Next
                    If VendorGroupTotal >= GetVendorThreshold(ClientID, xNullFunctions.iNull(Row("VendorID"))) Then
                        'This vendor should be include

                        If xNullFunctions.iNull(Row("ClientID"), 0) <> ClientKey Then
                            ' On a client change the running totals are cleared without writing a
                            ' client total, so only the last client's total reaches the output.
                            If ClientKey <> 0 Then

                                VendorTotal = 0
                                ClientTotal = 0


                            End If

                            ClientKey = xNullFunctions.iNull(Row("ClientID"), 0)
                            ClientName = IIf(xNullFunctions.sNull(Row("LegalName")) = "",
                                xNullFunctions.sNull(Row("ClientName")), xNullFunctions.sNull(Row("LegalName")))
                        End If

                        'if vendor key is different here
                        If Not VendorKey = xNullFunctions.iNull(Row("VendorID")) Then
                            If VendorKey <> 0 Then
                                accountingImportHTML.Append("<tr>")
                                accountingImportHTML.Append("<td colspan = """ & (colspan - 1).ToString &
                                                            """ align=""right""><b>" &
                                                                     System.Net.WebUtility.HtmlEncode(VendorName))
                                accountingImportHTML.Append(" Total:</b></td>")
                                accountingImportHTML.Append("<td align = ""right"">" &
                                                            FormatCurrency(VendorTotal, 2, TriState.UseDefault,
                                                                TriState.UseDefault, TriState.UseDefault) &
                                                            "</td></tr>")
                                accountingImportHTML.Append("</tr>")
                                VendorTotal = 0
                            End If
                            'print the balance forward for this vendor if there are any
                            BFRows = mDS.Tables("BalanceForwards").Select("ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND VendorID = " & xNullFunctions.iNull(Row("VendorID"), 1))
                            For Each bfrow As DataRow In BFRows
                                VendorTotal += xNullFunctions.decNull(bfrow("Vendor1099Amount"))
                                ClientTotal += xNullFunctions.decNull(bfrow("Vendor1099Amount"))
                            Next

                            VendorKey = xNullFunctions.iNull(Row("VendorID"), 0)
                            VendorName = xNullFunctions.sNull(Row("CompanyName"))
                        End If

                        ' Checks are only added to the totals here; no detail line is written.
                        If xNullFunctions.decNull(Row("CheckAmount")) <> 0 Then
                            VendorTotal += xNullFunctions.decNull(Row("CheckAmount"))
                            ClientTotal += xNullFunctions.decNull(Row("CheckAmount"))
                        End If
                    End If
                Next
                ' Writes the total row for the client's last listed vendor, without the spacer row
                ' the main method adds after it.
                If VendorKey <> 0 Then
                    accountingImportHTML.Append("<tr>")
                    accountingImportHTML.Append(
                        "<td colspan = """ & (colspan - 1).ToString & """ align=""right""><b>")
                    accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(VendorName))
                    accountingImportHTML.Append(" Total:</b></td>")
                    accountingImportHTML.Append("<td align = ""right"">" &
                                                FormatCurrency(VendorTotal, 2, TriState.UseDefault,
                                                    TriState.UseDefault, TriState.UseDefault) & "</td></tr>")
                End If
            Next

            If ClientKey <> 0 Then
                accountingImportHTML.Append("<tr>")
                accountingImportHTML.Append(
                    "<td colspan = """ & (colspan - 1).ToString & """ align=""right""><b>")
                accountingImportHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                accountingImportHTML.Append(" Total:</b></td>")
                accountingImportHTML.Append("<td align = ""right"">" &
                                            FormatCurrency(ClientTotal, 2, TriState.UseDefault,
                                                TriState.UseDefault, TriState.UseDefault) & "</td></tr>")
                accountingImportHTML.Append("</tr>")
                accountingImportHTML.Append("<tr>")
            End If

            accountingImportHTML.Append("</tr>")
            accountingImportHTML.Append("</td></tr></table>")
            accountingImportHTML.Append("</table>")
            accountingImportHTML.Append(vbCrLf)
            accountingImportHTML.Append("</body></html>")
            mHTML = accountingImportHTML.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Loads the data, then builds the HTML. BalanceForwards is filled once for the whole date
    ''' range. The detail procedure then runs once per client, and its VendorDetails rows are
    ''' gathered into mDS. A failed fill or any exception returns False with erMsg set and skips the
    ''' HTML step.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A new DataSet is created for each run, so rows and placeholders from an earlier run
            ' do not carry over.
            mDS = New DataSet
            Try
                ' Both date parameters are built into an ArrayList and converted to a typed
                ' OleDbParameter array for the fill call.
                Dim Params As OleDb.OleDbParameter() = (New ArrayList() From
                   {
                      BuildParam.BuildParam(OleDb.OleDbType.Date, mPeriodEndDate1, "@PeriodEndDate"),
                      BuildParam.BuildParam(OleDb.OleDbType.Date, mPeriodStartDate, "@PeriodStartDate")
                   }).ToArray(GetType(OleDb.OleDbParameter))

                ' The balance forward call takes only the dates, not a client ID, so its table
                ' holds the rows of every client; RunHTMLReport filters it by client.
                If Not DT.ExecuteSPFill("[GetVendor1099BalanceForwardDetailData]", Params, "BalanceForwards", mDS, erMsg) Then
                    Return False
                End If
                ' Clients are fetched one at a time. With an empty ID list no VendorDetails table
                ' is created, and RunHTMLReport then loops over nothing and writes only the
                ' headings.
                For Each ClientID As Integer In mARClientIDS
                    Dim sProcName As String = "[GetVendor1099DetailData]"
                    Dim newParams As New ArrayList

                    ' The client ID is the only parameter that changes between calls; the flag and
                    ' both dates are the same for every client.
                    newParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"))

                    ' treatCD Invoices as standard
                    newParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mbTreatCDInvoicesAsStandard, "@TreatCDInvoicesAsStandard"))
                    newParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mPeriodEndDate1, "@PeriodEndDate"))
                    newParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mPeriodStartDate, "@PeriodStartDate"))
                    ' Each call fills a scratch DataSet. A failure for any client stops the whole
                    ' run, with that client's message in erMsg.
                    Dim dst As New DataSet
                    If Not DT.ExecuteSPFill(sProcName, newParams.ToArray(GetType(OleDb.OleDbParameter)), "VendorDetails", dst, erMsg) Then
                        Return False
                    Else
                        ' The first client's table is added as a copy, and later clients are
                        ' merged into it. Copying is needed because a DataTable that already
                        ' belongs to dst cannot be added to a second DataSet.
                        If mDS.Tables.Contains("VendorDetails") Then
                            mDS.Tables("VendorDetails").Merge(dst.Tables("VendorDetails").Copy())
                        Else
                            mDS.Tables.Add(dst.Tables("VendorDetails").Copy())
                        End If
                    End If
                Next
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            ' Reached only after every fill has succeeded; the HTML step's result becomes the
            ' return value.
            Return RunHTMLReport(erMsg)
        Catch MEx As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), MEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
