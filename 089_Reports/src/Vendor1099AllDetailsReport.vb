' Builds an HTML report of 1099 vendor payments and balance forwards for a period, grouped either
' by vendor or by client. RunReport fills two tables, BalanceForwards and VendorDetails, into the
' shared DataSet mDS from two stored procedures, then calls RunHTMLReport. RunHTMLReport first
' adds a VendorDetails row for each client/vendor pair that has only balance forwards. It then
' walks the sorted detail rows once, opening a new table and page at each group break and writing
' balance-forward lines, check lines and running subtotals. Because RunHTMLReport reads mDS, it
' only works after RunReport has filled it, and both methods report failure by returning False
' with a message in erMsg.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.Enums

Public Class Vendor1099AllDetailsReport
 Inherits ReportBase

 ''' <summary>
 ''' Holds the BalanceForwards and VendorDetails tables; RunReport replaces and fills it, and
 ''' RunHTMLReport both reads it and adds placeholder rows to VendorDetails.
 ''' </summary>
 Private mDS As DataSet
 Private mPeriodEndDate1 As Date
 Private mPeriodStartDate As Date
 Private mbTreatCDInvoicesAsStandard As Object = False
 ''' <summary>
 ''' True gives one table per vendor with clients inside it; False gives one table per client with
 ''' vendors inside it.
 ''' </summary>
 Private mByVendor As Boolean = False

 ''' <summary>
 ''' Only stores the arguments; no data is read until RunReport runs.
 ''' </summary>
 Public Sub New(ByVal _cp As ConnectionParameters, ByVal dPeriodEndDate As Date, ByVal dPeriodStartDate As Date, ByVal sReportTitle As String, ByVal bTreatCDInvoicesAsStandard As Boolean, ByVal byVendor As Boolean)
  MyBase.New(_cp, ReportTypes.RptVendor1099AllDetailsReportAsOfFinal)
  mPeriodEndDate1 = dPeriodEndDate
  mPeriodStartDate = dPeriodStartDate
  ReportTitle = sReportTitle
  mbTreatCDInvoicesAsStandard = bTreatCDInvoicesAsStandard
  mByVendor = byVendor
 End Sub

 Public Overrides ReadOnly Property ReportName As String
  Get
   Return "Vendor1099AllDetailsReport"
  End Get
 End Property
 ''' <summary>
 ''' Writes the whole page and returns True, or returns False with the exception message in erMsg;
 ''' it expects mDS to already hold both tables.
 ''' </summary>
 Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
  Try
     AddHTML = "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">"
     AddHTML = "<html xmlns=""http://www.w3.org/1999/xhtml"">"
     ' fPrint hides the elements with ids lPrint and lClose while window.print runs, so they stay
     ' off the paper, then makes them visible again.
     AddHTML = "<head><title>" & EncodeText(ReportTitle) & "</title><script language=""javascript"" type=""text/javascript""> function fPrint(){ document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden""; window.print(); document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";}"
     AddHTML = "</script>"
     AddHTML = "<style type=""text/css"">"
     ' The mso-number-format rule is read by Excel when this HTML is opened there, keeping cell
     ' contents as text rather than reformatting them.
     AddHTML = "table.bodyStyle {" & vbCrLf & "background-color: white;" & vbCrLf & "}" & vbCrLf & "table.bodyStyle th {" & vbCrLf & "font-family:Arial;font-size:8pt; font-weight:bold;border-style:groove;" & vbCrLf & "border-bottom-width:2px;" & vbCrLf & "border-top-width:0px;" & vbCrLf & "border-right-width:0px;" & vbCrLf & "border-left-width:0px;}" & vbCrLf & "table.bodyStyle td.header {" & vbCrLf & "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf & "table.bodyStyle td {" & vbCrLf & "font-family:Arial;font-size:8pt;mso-number-format:\@;" & vbCrLf & "}table.bodyStyle td.total {" & vbCrLf & "font-family:Arial;font-size:8pt;border-style:groove;" & vbCrLf & "border-bottom-width:0px;" & vbCrLf & "border-top-width:1px;" & vbCrLf & "border-right-width:0px;" & vbCrLf & "border-left-width:0px;}" & vbCrLf
     AddHTML = "p.break { page-break-after: always; }" & vbCrLf
     ' Repeating thead on each printed page, together with the p.break page break, makes each
     ' group table start on a new page with its own headings.
     AddHTML = "@media print {thead {display: table-header-group;}}" & vbCrLf
     AddHTML = "</style> </head>" & vbCrLf
     AddHTML = "<body>" & vbCrLf

     ' By-vendor layout uses 6 columns; every subtotal row spans the first 5 for its label and
     ' puts the amount in the last one.
     If (mByVendor) Then
         Dim lPrevVendor As String = ""
         Dim lVendorID As Integer = 0
         Dim lPrevClient As String = ""
         Dim lClientID As Integer = 0
         Dim decTotals As Decimal = 0.0
         Dim decClientTotals As Decimal = 0.0
         Dim iColCount As Integer

         lVendorID = 0
         decTotals = 0.0
         iColCount = 6

         ' A client/vendor pair with balance forwards but no VendorDetails row gets one built from
         ' the balance-forward columns (EIN goes into FederalTaxID), so the main loop still visits
         ' the pair and prints its balance forward. A second balance-forward row for the same pair
         ' finds the row just added, so no duplicate is made. The added row sets no CheckAmount or
         ' PaymentDate.
         For Each dRow1 As DataRow In mDS.Tables("BalanceForwards").Rows

             If mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(AlmeVo.xNullFunctions.iNull(dRow1("ClientID")), 1) _
                              & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow1("VendorID"))).Count = 0 Then

                 Dim dRowVendorDetailRow As DataRow = mDS.Tables("VendorDetails").NewRow

                 dRowVendorDetailRow("VendorID") = AlmeVo.xNullFunctions.iNull(dRow1("VendorID"))
                 dRowVendorDetailRow("ClientID") = AlmeVo.xNullFunctions.iNull(dRow1("ClientID"))
                 dRowVendorDetailRow("LegalName") = dRow1("LegalName")
                 dRowVendorDetailRow("ClientName") = dRow1("ClientName")
                 dRowVendorDetailRow("CompanyName") = dRow1("CompanyName")
                 dRowVendorDetailRow("FederalTaxID") = dRow1("EIN")
                 mDS.Tables("VendorDetails").Rows.Add(dRowVendorDetailRow)
             End If
         Next

         ' The break tests below compare each row only with the previous one, so they depend on
         ' this ordering: rows of one company name come together, and within it rows of one client
         ' name.
         For Each dRow As DataRow In mDS.Tables("VendorDetails").Select("", "CompanyName, ClientName")

             Dim decVendorTotal As Decimal = 0

             For Each dNewRow As DataRow In mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 1) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 1))
                 decVendorTotal += AlmeVo.xNullFunctions.decNull(dNewRow("CheckAmount"))
             Next
             For Each drBal As DataRow In mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 1) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 1))
                 decVendorTotal += AlmeVo.xNullFunctions.decNull(drBal("Vendor1099Amount"))
             Next

             ' Writes the previous client's subtotal when the client or the vendor changes, but
             ' never before the first row, when lClientID is still 0. Example: rows (vendor 7,
             ' client 3) then (vendor 7, client 4) print client 3's subtotal and reset
             ' decClientTotals. This must run before the vendor block, which resets lClientID.
             If (AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 0) <> lClientID OrElse AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 0) <> lVendorID) AndAlso lClientID <> 0 Then
                 ' write out client total
                 AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevClient & " Total:<b></td>" & vbCrLf
                 AddHTML = "<td align = ""right""><b>" & FormatCurrency(decClientTotals, 2) & "</b></td></tr>" & vbCrLf
                 decClientTotals = 0.0
             End If
             ' On a vendor change, the previous vendor's table is closed with its total and a page
             ' break. lClientID is then reset to 0 so the new vendor's first client counts as new:
             ' for (vendor 7, client 3) followed by (vendor 9, client 3), client 3's balance
             ' forward for vendor 9 still prints.
             If AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 0) <> lVendorID Then
                 If lVendorID <> 0 Then
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevVendor & " Total:</b></td>" & vbCrLf
                     AddHTML = "<td align = ""right""><b>" & FormatCurrency(decTotals, 2) & "</b></td></tr>" & vbCrLf
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
                     AddHTML = "</table>" & vbCrLf
                     AddHTML = "<p class=""break""></p>" & vbCrLf
                     decTotals = 0.0
                     lClientID = 0
                 End If
                 ' write out new header
                 AddHTML = "<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">" & vbCrLf
                 ' Recorded here because the title row just below shows the vendor's company name.
                 lVendorID = AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 0)
                 lPrevVendor = EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CompanyName")))
                 ' write out the headers
                 AddHTML = "<thead>" & vbCrLf
                 AddHTML = "<tr><td class=""header"" colspan=""" & iColCount.ToString & """>" & EncodeText(ReportTitle) & " - " & lPrevVendor & "</td></tr>" & vbCrLf
                 AddHTML = "<tr><td class=""header"" colspan=""" & iColCount.ToString & """>Year Ending: " & mPeriodEndDate1.ToShortDateString & "</td></tr>" & vbCrLf
                 AddHTML = "<tr><td class=""header"" colspan=""" & iColCount.ToString & """>Run Date: " & Date.Today.ToShortDateString & "</td></tr>" & vbCrLf
                 AddHTML = "<tr><td>&nbsp;</td></tr>" & vbCrLf
                 AddHTML = "<tr>" & vbCrLf
                 AddHTML = "<th align=""left""></th>" & vbCrLf
                 AddHTML = "<th align=""left"">Client</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Posting Date</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Desc</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Check #</th>" & vbCrLf
                 AddHTML = "<th align=""right"">Amount</th>" & vbCrLf
                 AddHTML = "</tr>" & vbCrLf
                 AddHTML = "</thead>" & vbCrLf
                 AddHTML = "</tr>" & vbCrLf
             End If

             ' only write out balance forward if it is a new client ID
             If Not (lClientID = AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 0)) Then
                 Dim drBal() As DataRow = mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 1) _
                     & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 1))
                 For Each dr As DataRow In drBal
                     AddHTML = "<tr><td>&nbsp;</td>"
                     AddHTML = "<td align=""left"">" & EncodeText(IIf(AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0) = "", AlmeVo.xNullFunctions.sNull(dRow("ClientName"), 0), AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0))) & "</td>" & vbCrLf
                     AddHTML = "<td align=""center"">" & CDate(AlmeVo.xNullFunctions.dNull(dr("PostingDate"))).ToShortDateString & "</td>" & vbCrLf
                     AddHTML = "<td align=""left"">Balance Forward</td>" & vbCrLf
                     AddHTML = "<td align=""left"">&nbsp;</td>" & vbCrLf
                     AddHTML = "<td align=""right"">" & FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount")), 2) & "</td>" & vbCrLf
                     AddHTML = "</tr>" & vbCrLf
                     decTotals += AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount"))
                     decClientTotals += AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount"))
                 Next
                 lVendorID = AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 0)
                 lPrevVendor = EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CompanyName"), 0))
             End If

             ' Only non-zero checks get a line, so placeholder rows and zero-amount rows add no
             ' detail line, though they have already opened headers and printed balance forwards.
             If AlmeVo.xNullFunctions.decNull(dRow("CheckAmount")) <> 0 Then
                 AddHTML = "<tr>" & vbCrLf
                 AddHTML = "<td>&nbsp;</td>" & vbCrLf
                 AddHTML = "<td align=""left"">" & EncodeText(IIf(AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0) = "", AlmeVo.xNullFunctions.sNull(dRow("ClientName"), 0), AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0))) & "</td>" & vbCrLf
                 AddHTML = "<td align=""center"">" & CDate(AlmeVo.xNullFunctions.dNull(dRow("PaymentDate"))).ToShortDateString & "</td>" & vbCrLf
                 AddHTML = "<td align=""left"">" & EncodeText(AlmeVo.xNullFunctions.sNull(dRow("Memo"), 0)) & "</td>" & vbCrLf
                 AddHTML = "<td align=""center"">" & EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CheckNumber"), 0)) & "</td>" & vbCrLf
                 AddHTML = "<td align=""right"">" & FormatCurrency(AlmeVo.xNullFunctions.decNull(dRow("CheckAmount")), 2) & "</td>" & vbCrLf
                 AddHTML = "</tr>" & vbCrLf
                 decTotals += AlmeVo.xNullFunctions.decNull(dRow("CheckAmount"))
                 decClientTotals += AlmeVo.xNullFunctions.decNull(dRow("CheckAmount"))
             End If


             ' Kept for the next row's break test and as the already-encoded label of the client
             ' subtotal.
             lClientID = AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 0)
             lPrevClient = EncodeText(IIf(AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0) = "", AlmeVo.xNullFunctions.sNull(dRow("ClientName"), 0), AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0)))

         Next

         ' After the loop the last open group still needs its client subtotal and then its vendor
         ' total; Integer IDs convert to True when non-zero, so both are skipped when no row was
         ' read.
         If lClientID Then
             AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevClient & " Total:</b></td>" & vbCrLf
             AddHTML = "<td align = ""right"">" & FormatCurrency(decClientTotals, 2) & "</td></tr>" & vbCrLf
             decClientTotals = 0.0
         End If

         If lVendorID Then
             AddHTML = "<tr>" & vbCrLf
             AddHTML = "<td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevVendor & " Total:</b></td>" & vbCrLf
             AddHTML = "<td align = ""right"">" & FormatCurrency(decTotals, 2) & "</td></tr>" & vbCrLf
         End If

         AddHTML = "</table>" & vbCrLf
     Else
         ' By-client layout uses 8 columns, adding Vendor, Tax ID and the 1099 flag; subtotal
         ' labels span the first 7.
         Dim lClientID As Integer = 0
         Dim lPrevClient As String = ""
         Dim lPrevVendor As String = ""
         Dim lVendorID As Integer = 0
         Dim decTotals As Decimal = 0.0
         Dim decClientTotals As Decimal = 0.0
         Dim iColCount As Integer

         lVendorID = 0
         decTotals = 0.0
         iColCount = 8

         ' Same placeholder step as in the by-vendor layout, so pairs with only balance forwards
         ' still appear under their client.
         For Each dRow1 As DataRow In mDS.Tables("BalanceForwards").Rows

             If mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(AlmeVo.xNullFunctions.iNull(dRow1("ClientID")), 1) _
                              & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow1("VendorID"))).Count = 0 Then

                 Dim dRowVendorDetailRow As DataRow = mDS.Tables("VendorDetails").NewRow

                 dRowVendorDetailRow("VendorID") = AlmeVo.xNullFunctions.iNull(dRow1("VendorID"))
                 dRowVendorDetailRow("ClientID") = AlmeVo.xNullFunctions.iNull(dRow1("ClientID"))
                 dRowVendorDetailRow("LegalName") = dRow1("LegalName")
                 dRowVendorDetailRow("ClientName") = dRow1("ClientName")
                 dRowVendorDetailRow("CompanyName") = dRow1("CompanyName")
                 dRowVendorDetailRow("FederalTaxID") = dRow1("EIN")
                 mDS.Tables("VendorDetails").Rows.Add(dRowVendorDetailRow)
             End If
         Next

         ' Rows of one ClientID come together, ordered by vendor company name inside each client,
         ' which is what the client and vendor break tests below rely on.
         For Each dRow As DataRow In mDS.Tables("VendorDetails").Select("", "ClientID, CompanyName")

             Dim decVendorTotal As Decimal = 0

             For Each dNewRow As DataRow In mDS.Tables("VendorDetails").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 1) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 1))
                 decVendorTotal += AlmeVo.xNullFunctions.decNull(dNewRow("CheckAmount"))
             Next
             For Each drBal As DataRow In mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 1) & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 1))
                 decVendorTotal += AlmeVo.xNullFunctions.decNull(drBal("Vendor1099Amount"))
             Next

             ' On a client change, the open vendor total is written before the client total, then
             ' the table is closed with a page break and a new table opens. lVendorID is reset to
             ' 0, so for (client 3, vendor 7) followed by (client 4, vendor 7) the vendor test
             ' below still fires and prints client 4's balance forwards.
             If AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 0) <> lClientID Then
                 If lVendorID > 0 Then
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevVendor & " Total:</b></td>" & vbCrLf
                     AddHTML = "<td align = ""right"">" & FormatCurrency(decTotals, 2) & "</td></tr>" & vbCrLf
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
                     decTotals = 0.0
                     lVendorID = 0
                 End If
                 If lClientID <> 0 Then
                     ' write out client total
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevClient & " Total:</b></td>" & vbCrLf
                     AddHTML = "<td align = ""right"">" & FormatCurrency(decClientTotals, 2) & "</td></tr>" & vbCrLf
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
                     AddHTML = "</table>" & vbCrLf
                     AddHTML = "<p class=""break""></p>" & vbCrLf
                     decClientTotals = 0.0
                 End If

                 ' write out the headers
                 AddHTML = "<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">" & vbCrLf
                 ' The client ID and encoded display name are stored before the title row, which
                 ' shows the name.
                 lClientID = AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 0)
                 lPrevClient = EncodeText(IIf(AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0) = "", AlmeVo.xNullFunctions.sNull(dRow("ClientName"), 0), AlmeVo.xNullFunctions.sNull(dRow("LegalName"), 0)))
                 AddHTML = "<thead>" & vbCrLf
                 AddHTML = "<tr><td class=""header"" colspan=""" & iColCount.ToString & """>" & EncodeText(ReportTitle) & " - " & lPrevClient & "</td></tr>" & vbCrLf
                 AddHTML = "<tr><td class=""header"" colspan=""" & iColCount.ToString & """>Year Ending: " & mPeriodEndDate1.ToShortDateString & "</td></tr>" & vbCrLf
                 AddHTML = "<tr><td class=""header"" colspan=""" & iColCount.ToString & """>Run Date: " & Date.Today.ToShortDateString & "</td></tr>" & vbCrLf
                 AddHTML = "<tr><td>&nbsp;</td></tr>" & vbCrLf
                 AddHTML = "<tr>" & vbCrLf
                 AddHTML = "<th align=""left""></th>" & vbCrLf
                 AddHTML = "<th align=""left"">Vendor</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Tax ID</th>" & vbCrLf
                 AddHTML = "<th align=""left"">1099 Req.</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Posting Date</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Desc</th>" & vbCrLf
                 AddHTML = "<th align=""left"">Check #</th>" & vbCrLf
                 AddHTML = "<th align=""right"">Amount</th>" & vbCrLf
                 AddHTML = "</tr>" & vbCrLf
                 AddHTML = "</thead>" & vbCrLf
                 AddHTML = "</tr>" & vbCrLf
             End If
             ' A new vendor within the same client first gets the previous vendor's total, then
             ' the balance forwards for the new client/vendor pair, which count toward both
             ' running totals.
             If Not (lVendorID = AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 0)) Then
                 If lVendorID > 0 Then
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevVendor & " Total:</b></td>" & vbCrLf
                     AddHTML = "<td align = ""right"">" & FormatCurrency(decTotals, 2) & "</td></tr>" & vbCrLf
                     AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
                     decTotals = 0.0
                 End If
                 ' write out balance forwards for new vendor
                 Dim drBal() As DataRow = mDS.Tables("BalanceForwards").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(dRow("ClientID"), 1) _
                     & " AND VendorID = " & AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 1))
                 For Each dr As DataRow In drBal
                     AddHTML = "<tr><td>&nbsp;</td>"
                     AddHTML = "<td align=""left"">" & EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CompanyName"), 0)) & "</td>" & vbCrLf
                     ' The stored tax ID goes through SharedObjects.Functions.DECRYPT64 before
                     ' HTML encoding.
                     AddHTML = "<td align=""left"">" & EncodeText(SharedObjects.Functions.DECRYPT64(AlmeVo.xNullFunctions.sNull(dRow("FederalTaxID"), 0))) & "</td>" & vbCrLf
                     ' The Requires1099 value from the detail row is shown as Yes or No.
                     AddHTML = "<td align=""left"">" & IIf(CBool(AlmeVo.xNullFunctions.bNull(dRow("Requires1099"), 0)), "Yes", "No") & "</td>" & vbCrLf
                     AddHTML = "<td align=""center"">" & CDate(AlmeVo.xNullFunctions.dNull(dr("PostingDate"))).ToShortDateString & "</td>" & vbCrLf
                     AddHTML = "<td align=""left"">Balance Forward</td>" & vbCrLf
                     AddHTML = "<td align=""left"">&nbsp;</td>" & vbCrLf
                     AddHTML = "<td align=""right"">" & FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount")), 2) & "</td>" & vbCrLf
                     AddHTML = "</tr>" & vbCrLf
                     decTotals += AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount"))
                     decClientTotals += AlmeVo.xNullFunctions.decNull(dr("Vendor1099Amount"))
                 Next
                 ' Setting these after the balance forwards means later rows of the same vendor
                 ' skip this block and add only check lines.
                 lVendorID = AlmeVo.xNullFunctions.iNull(dRow("VendorID"), 0)
                 lPrevVendor = EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CompanyName"), 0))
             End If

             ' Same rule as the by-vendor layout: only non-zero check amounts produce a line, and
             ' each adds to both totals.
             If AlmeVo.xNullFunctions.decNull(dRow("CheckAmount")) <> 0 Then
                 AddHTML = "<tr>" & vbCrLf
                 AddHTML = "<td>&nbsp;</td>" & vbCrLf
                 AddHTML = "<td align=""left"">" & EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CompanyName"), 0)) & "</td>" & vbCrLf
                 AddHTML = "<td align=""left"">" & EncodeText(SharedObjects.Functions.DECRYPT64(AlmeVo.xNullFunctions.sNull(dRow("FederalTaxID"), 0))) & "</td>" & vbCrLf
                 AddHTML = "<td align=""left"">" & IIf(CBool(AlmeVo.xNullFunctions.bNull(dRow("Requires1099"), 0)), "Yes", "No") & "</td>" & vbCrLf
                 AddHTML = "<td align=""center"">" & CDate(AlmeVo.xNullFunctions.dNull(dRow("PaymentDate"))).ToShortDateString & "</td>" & vbCrLf
                 AddHTML = "<td align=""left"">" & EncodeText(AlmeVo.xNullFunctions.sNull(dRow("Memo"), 0)) & "</td>" & vbCrLf
                 AddHTML = "<td align=""center"">" & EncodeText(AlmeVo.xNullFunctions.sNull(dRow("CheckNumber"), 0)) & "</td>" & vbCrLf
                 AddHTML = "<td align=""right"">" & FormatCurrency(AlmeVo.xNullFunctions.decNull(dRow("CheckAmount")), 2) & "</td>" & vbCrLf
                 AddHTML = "</tr>" & vbCrLf
                 decTotals += AlmeVo.xNullFunctions.decNull(dRow("CheckAmount"))
                 decClientTotals += AlmeVo.xNullFunctions.decNull(dRow("CheckAmount"))
             End If

         Next

         ' The closing totals follow the same order as a client break: first the last vendor's
         ' total, then the last client's.
         If lVendorID > 0 Then
             AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevVendor & " Total:</b></td>" & vbCrLf
             AddHTML = "<td align = ""right"">" & FormatCurrency(decTotals, 2) & "</td></tr>" & vbCrLf
             AddHTML = "<tr><td colspan = """ & (iColCount - 1).ToString & """ align=""right"">&nbsp;</td></tr>" & vbCrLf
             decTotals = 0.0
         End If
         If lClientID Then
             AddHTML = "<tr>" & vbCrLf
             AddHTML = "<td colspan = """ & (iColCount - 1).ToString & """ align=""right""><b>" & lPrevClient & " Total:</b></td>" & vbCrLf
             AddHTML = "<td align = ""right"">" & FormatCurrency(decClientTotals, 2) & "</td></tr>" & vbCrLf
         End If

         AddHTML = "</table>" & vbCrLf
     End If

     ' CloseStream is called only after the closing tags have been written.
     AddHTML = "</body></html>" & vbCrLf
     CloseStream()
  Catch ex As Exception
   ' Any exception during rendering ends the report with its message in erMsg.
   erMsg = ex.Message
   Return False
  End Try

  Return True
 End Function

 ''' <summary>
 ''' Convert.ToString turns Nothing and DBNull into an empty string before HtmlEncode escapes markup
 ''' characters. lPrevVendor and lPrevClient are stored already encoded, so passing them through
 ''' here again would double-encode characters such as ampersands.
 ''' </summary>
 Private Shared Function EncodeText(ByVal value As Object) As String
  Return System.Net.WebUtility.HtmlEncode(Convert.ToString(value))
 End Function

 ''' <summary>
 ''' Creates a new mDS on each call, fills both tables, and renders only if both fills succeed.
 ''' </summary>
 Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
  mDS = New DataSet

  Try
   ' OleDb binds parameters by position, so this order (end date, then start date) must match the
   ' procedure's parameter order.
   Dim params() As System.Data.OleDb.OleDbParameter = New ArrayList From {
    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mPeriodEndDate1, "@PeriodEndDate"),
    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mPeriodStartDate, "@PeriodStartDate")
   }.ToArray(GetType(OleDb.OleDbParameter))

      ' Balance Forward
      If Not DT.ExecuteSPFill("[GetVendor1099AllBalanceForwardDetailData]", params, "BalanceForwards", mDS, erMsg) Then
       ' A False result from the fill stops the report before any HTML is written.
       Return False
      End If

      Dim params1 As New ArrayList
      ' The detail procedure takes three positional parameters: the invoice flag first, then the
      ' end and start dates.
      params1.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mbTreatCDInvoicesAsStandard, "@TreatCDInvoicesAsStandard"))
      params1.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, mPeriodEndDate1, "@PeriodEndDate"))
      params1.Add(AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, mPeriodStartDate, "@PeriodStartDate"))
      ' The detail rows are filled into a separate DataSet and moved into mDS below.
      Dim ds1 As DataSet = New DataSet()
      params = params1.ToArray(GetType(System.Data.OleDb.OleDbParameter))
      If Not DT.ExecuteSPFill("[GetVendor1099AllDetailData]", params, "VendorDetails", ds1, erMsg) Then
       Return False
      End If
      ' A DataTable can belong to only one DataSet, so a copy is added rather than the table
      ' itself. If mDS already has a VendorDetails table, the rows are merged into it instead.
      If mDS.Tables.Contains("VendorDetails") Then
       mDS.Tables("VendorDetails").Merge(ds1.Tables("VendorDetails").Copy)
      Else
       mDS.Tables.Add(ds1.Tables("VendorDetails").Copy)
      End If

  Catch ex As Exception
   erMsg = ex.Message
   Return False
  End Try

  ' The result of the HTML pass, including its erMsg, becomes the result of RunReport.
  Return RunHTMLReport(erMsg)
 End Function

End Class
