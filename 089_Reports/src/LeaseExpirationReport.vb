' Builds a lease expiration report as an HTML string. RunReport runs one of two stored procedures
' to fill a DataSet: table 0 holds one row per unit, and table 1 holds the billing rows linked to
' units by ItemID. For each unit, the billing rows are priced by calculation type and scaled by
' frequency into an annual amount, shown beside the unit's lease dates, ownership and square
' footage. When cost-center splitting is on, RunReport writes one header, one content page per
' distinct GroupCCID with page breaks between them, and one footer; otherwise RunHTMLReport writes
' a single page. Square-foot rates are cached per billing record for the object's lifetime, and
' every rendering method depends on RunReport having filled the data first.
Imports CommonClasses
Imports AlmeVo

Public Class LeaseExpirationReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Filled by RunReport. If a rendering method runs before that, the access to Tables throws
    ''' inside its Try, and the method returns False with erMsg set.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' RunReport truncates this to midnight before sending it to the stored procedure; each page
    ''' header then prints it as a short date.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Cache of BillingRecordSQFT entries, created on first use and searched linearly by billing
    ''' record ID. It is never cleared, so totals fetched in one run are reused by later runs of the
    ''' same object, on both the split and the single-page path.
    ''' </summary>
    Private mARSQFTObjects As ArrayList
    ''' <summary>
    ''' Selects the rental stored procedure in RunReport instead of the standard one.
    ''' </summary>
    Private mBRentalClient As Boolean = False
    ''' <summary>
    ''' When True, RunReport renders one page per distinct GroupCCID instead of a single page for
    ''' all units.
    ''' </summary>
    Private mSplitCC As Boolean = False
    ''' <summary>
    ''' Passed as the third stored-procedure argument; how it limits the rows is decided by the
    ''' procedure.
    ''' </summary>
    Private mNumDays As Integer = 0

    ''' <summary>
    ''' Holds the result of GetBillingRecordSQFTObject for one billing record: the total square
    ''' footage returned by GetTotalSQFootage, and the billed amount divided by that total.
    ''' </summary>
    Private Class BillingRecordSQFT
        Private mBillingRecordID As Integer = 0
        Private mTotalSQFt As Decimal = 0.0
        Private mCostPerSQFT As Decimal = 0.0

        Public Sub New()

        End Sub


        Public Property BillingRecordID() As Integer
            Get
                Return mBillingRecordID
            End Get
            Set(ByVal Value As Integer)
                mBillingRecordID = Value
            End Set
        End Property

        Public Property TotalSQFT() As Decimal
            Get
                Return mTotalSQFt
            End Get
            Set(ByVal Value As Decimal)
                mTotalSQFt = Value
            End Set
        End Property

        Public Property CostPerSQFT() As Decimal
            Get
                Return mCostPerSQFT
            End Get
            Set(ByVal Value As Decimal)
                mCostPerSQFT = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Only stores its arguments; nothing is loaded or rendered until RunReport is called.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal bRentalClient As Boolean, ByVal bSplitCC As Boolean, ByVal iNumDays As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.LeaseExpirationReport)
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mASOfDate = dAsOfDate
        mBRentalClient = bRentalClient
        mSplitCC = bSplitCC
        mNumDays = iNumDays
    End Sub

    ''' <summary>
    ''' Fixed identifier, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "LeaseExpirationReport"
        End Get
    End Property

    ''' <summary>
    ''' Writes the opening shared by all split pages: doctype, head with title and print script,
    ''' style rules and the outer table that each content page adds a row to. RunHTMLReportFooter
    ''' closes that table. Returns False with the exception message in erMsg on failure.
    ''' </summary>
    Public Function RunHTMLReportHeader(ByRef erMsg As String, ByRef html As Text.StringBuilder) As Boolean
        Try

            html.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            html.Append("<head><title>")
            html.Append(Me.ReportTitle)
            html.Append("</title>")
            html.Append("<script language=""javascript"" type=""text/javascript""> ")
            ' Hides the elements with ids lPrint and lClose while the browser print dialog runs,
            ' then shows them again.
            html.Append("function fPrint()")
            html.Append("{")
            html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
            html.Append(" document.all.lClose.style.visibility = ""hidden"";")
            html.Append(" window.print();")
            html.Append(" document.all.lPrint.style.visibility = ""visible"";")
            html.Append(" document.all.lClose.style.visibility = ""visible"";")
            html.Append("}")
            html.Append("</script> </head><body>")

            html.Append("<style type=""text/css"">")
            html.Append("table.bodyStyle {")
            html.Append(vbCrLf)
            html.Append("background-color: white;")
            html.Append(vbCrLf)
            html.Append("cellpadding:0;cellspacing:0;")
            html.Append("}")
            html.Append(vbCrLf)
            html.Append("table.bodyStyle th {")
            html.Append(vbCrLf)
            html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            html.Append("cellpadding:0;cellspacing:0;")
            html.Append("border-style:groove;")
            html.Append(vbCrLf)
            html.Append("border-bottom-width:2px;")
            html.Append(vbCrLf)
            html.Append("border-top-width:0px;")
            html.Append(vbCrLf)
            html.Append("border-right-width:0px;")
            html.Append(vbCrLf)
            html.Append("border-left-width:0px;}")
            html.Append(vbCrLf)

            html.Append("table.bodyStyle td.header {")
            html.Append(vbCrLf)
            html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            html.Append("}")
            html.Append(vbCrLf)
            html.Append("table.bodyStyle td {")
            html.Append(vbCrLf)
            html.Append("font-family:Arial;font-size:8pt;")
            ' Excel style that makes Excel treat cell contents as text when it opens this HTML, so
            ' unit and account numbers are not converted to numbers.
            html.Append("mso-number-format:\@;")
            html.Append(vbCrLf)
            html.Append("}")

            html.Append("table.bodyStyle td.total {")
            html.Append(vbCrLf)
            html.Append("font-family:Arial;font-size:8pt;")
            html.Append("cellpadding:0;")
            html.Append("border-style:groove;")
            html.Append(vbCrLf)
            html.Append("border-bottom-width:0px;")
            html.Append(vbCrLf)
            html.Append("border-top-width:1px;")
            html.Append(vbCrLf)
            html.Append("border-right-width:0px;")
            html.Append(vbCrLf)
            html.Append("border-left-width:0px;}")
            ' Repeats the thead block at the top of every printed page when a table runs over
            ' several pages.
            html.Append("@media print {")
            html.Append("thead {display: table-header-group;}")
            html.Append("}")
            html.Append(vbCrLf)
            html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            ' Only this header defines p.break. RunReport inserts such paragraphs between
            ' cost-center pages so each one starts on a new printed page.
            html.Append("p.break { page-break-after: always; }")

            html.Append(vbCrLf)
            html.Append("</style>")
            html.Append(vbCrLf)
            html.Append("<table width = ""100%"" border = ""0"">")
            html.Append(vbCrLf)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Appends one cost center's inner table: a title with the cost center name, the client name,
    ''' the as-of date and the column headings, then one row per table 0 unit whose GroupCCID equals
    ''' ccid. The per-unit annual amount is computed exactly as in RunHTMLReport, so any pricing
    ''' change must be made in both places.
    ''' </summary>
    Public Function RunHTMLReportContentPage(ByRef erMsg As String, ByRef html As Text.StringBuilder, ByVal ccid As Integer, ByVal ccname As String) As Boolean

        Try
            html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
            ' Used as the colspan of the three title rows, so it must match the nine th cells
            ' below.
            Dim iNumCols As Integer = 9

            html.Append("<thead>")
            html.Append("<tr><td class=""header"" colspan=""")
            html.Append(iNumCols.ToString)
            html.Append(""">")
            html.Append(Me.ReportTitle)
            html.Append("-")
            ' The cost center name is HTML-encoded, while the report title before it is inserted
            ' as is.
            html.Append(System.Net.WebUtility.HtmlEncode(ccname))
            html.Append("</td></tr>")
            html.Append("<tr><td class=""header"" colspan=""")
            html.Append(iNumCols.ToString)
            html.Append(""">")
            html.Append(System.Net.WebUtility.HtmlEncode(Me.ClientName))
            html.Append("</td></tr>")
            html.Append("<tr><td class=""header"" colspan=""")
            html.Append(iNumCols.ToString)
            html.Append(""">")
            html.Append(mASOfDate.ToShortDateString)
            html.Append("</td></tr>")
            html.Append("<tr><td>&nbsp;</td></tr>")
            html.Append("<tr>")
            html.Append("<th>Unit #</th>")
            html.Append("<th align=""left"">Account #</th>")
            html.Append("<th align=""left"">Display Name</th>")
            html.Append("<th align=""left"">Unit Address</th>")
            html.Append("<th align=""right"">Annual Amount</th>")
            html.Append("<th align=""center"">Start Date</th>")
            html.Append("<th align=""center"">Expiration</th>")
            html.Append("<th align=""right"">Ownership %</th>")
            html.Append("<th align=""right"">SQ FT</th>")
            html.Append("</tr>")
            html.Append("</thead>")

            Dim dr As DataRow
            ' Only units of the requested cost center are listed; an id with no units yields
            ' headings and no rows.
            For Each dr In mDS.Tables(0).Select("GroupCCID = " & xNullFunctions.iNull(ccid, 1, True))

                Dim BilledAmount As Decimal = 0
                ' Reset for each unit; it accumulates all of that unit's billing rows converted to
                ' a yearly figure.
                Dim UnitAnnual As Decimal = 0.0
                Dim SQFTRate As Decimal = 0.0

                ' Billing rows of this unit are the table 1 rows whose ItemID equals the unit's
                ' UnitID.
                Dim drSubs() As DataRow = mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(dr.Item("UnitID"), 0))
                Dim drSub As DataRow
                For Each drSub In drSubs
                    Dim CalcType As Integer = xNullFunctions.iNull(drSub.Item("CalcType"), 0)
                    Dim iBillingRecordID As Integer = xNullFunctions.iNull(drSub.Item("BillingRecordID"), 0)

                    ' Each billing row's amount is read fresh. aRate below starts from it, so
                    ' Fixed rows and any CalcType of zero or less bill it unchanged.
                    BilledAmount = xNullFunctions.iNull(drSub.Item("Amount"), 0)

                    ' The square-foot rate is looked up before the Select Case so the SQFT branch
                    ' can use it. The lookup is cached per billing record, so the first amount
                    ' seen for an ID fixes its rate.
                    If CalcType = AlmeVo.Enums.BillingRecordCalcTypes.SQFT Then
                        SQFTRate = GetBillingRecordSQFTObject(iBillingRecordID, BilledAmount).CostPerSQFT
                    End If

                    Dim sum As Integer = 0
                    Dim aRate As Decimal = BilledAmount
                    Select Case CalcType
                        Case Enums.BillingRecordCalcTypes.Fixed
                            ' flat amount is billed as is
                        Case Enums.BillingRecordCalcTypes.EvenDist
                            ' Even distribution splits the amount over every table 1 row carrying
                            ' the same BillingRecordID, across all units and not only this cost
                            ' center; for example, 900 over 3 rows gives 300.00.
                            aRate = Math.Round(BilledAmount / mDS.Tables(1).Select("BillingRecordID = " & xNullFunctions.iNull(iBillingRecordID, 1, True)).Length, 2)
                        Case Enums.BillingRecordCalcTypes.SQFT
                            ' Square-foot billing is the rate times this unit's billable square
                            ' feet. For example, 1200 over 4000 total square feet is 0.30, and a
                            ' 500 square foot unit gets 150.00.
                            aRate = Math.Round(CDec(SQFTRate * xNullFunctions.iNull(dr.Item("BillableSQFT"), 0)), 2)
                            sum += xNullFunctions.iNull(dr.Item("BillableSQFT"), 0)
                        Case Enums.BillingRecordCalcTypes.BillingValue
                            ' The amount is multiplied by the unit's BillingValue column and
                            ' rounded to cents.
                            aRate = Math.Round(CDec(BilledAmount * xNullFunctions.decNull(dr.Item("BillingValue"))), 2)
                        Case Else
                            ' Any other positive calc type bills the unit's ownership share. The
                            ' percentage becomes a fraction rounded to eight places, so 1000 at
                            ' 2.5 percent is 1000 x 0.025 = 25.00.
                            If CalcType > 0 Then
                                aRate = Math.Round(BilledAmount * Math.Round((xNullFunctions.decNull(dr.Item("Ownership")) / 100), 8), 2)
                            End If
                    End Select

                    Dim iFrequency As Integer = xNullFunctions.iNull(drSub.Item("Frequency"), 0)

                    ' Converts the per-period charge to a year; a monthly 150.00 adds 1800.00. Any
                    ' frequency not listed adds nothing to the annual amount.
                    Select Case iFrequency
                        Case Enums.Frequencies.Monthly
                            UnitAnnual += (aRate * 12)
                        Case Enums.Frequencies.Quarterly
                            UnitAnnual += (aRate * 4)
                        Case Enums.Frequencies.SemiAnnually
                            UnitAnnual += (aRate * 2)
                        Case Enums.Frequencies.Annually
                            UnitAnnual += (aRate)
                        Case Else
                            ' one time and ??
                    End Select
                Next

                html.Append("<tr>")
                html.Append("<td>")
                html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("UnitNumber"))))
                html.Append("</td>")
                html.Append("<td align=""left"">")
                html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("AccountNumber"))))
                html.Append("</td>")
                html.Append("<td align=""left"">")
                html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("DisplayName"))))
                html.Append("</td>")
                html.Append("<td align=""left"">")
                html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Address1"))))
                html.Append("</td>")
                html.Append("<td align=""right"">")
                ' FormatCurrency uses the current regional settings for the symbol and separators.
                html.Append(FormatCurrency(xNullFunctions.decNull(UnitAnnual)))
                html.Append("</td>")
                html.Append("<td align=""center"">")
                ' Start and expiration come from RentalStartDate and RentalEndDate and show only
                ' the date part.
                html.Append(xNullFunctions.dNull(dr.Item("RentalStartDate")).ToShortDateString)
                html.Append("</td>")
                html.Append("<td align=""center"">")
                html.Append(xNullFunctions.dNull(dr.Item("RentalEndDate")).ToShortDateString)
                html.Append("</td>")
                html.Append("<td align=""right"">")
                ' Ownership is displayed rounded to two places, while the pricing above used the
                ' unrounded value.
                html.Append(Math.Round(xNullFunctions.decNull(dr.Item("Ownership")), 2))
                html.Append("</td>")
                html.Append("<td align=""right"">")
                html.Append(xNullFunctions.iNull(dr.Item("BillableSQFT")))
                html.Append("</td>")
                html.Append("</tr>")

            Next

            html.Append("</td></tr></table>")

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Closes the outer table opened by RunHTMLReportHeader and ends the document. It is meant to
    ''' be called once, after the last content page.
    ''' </summary>
    Public Function RunHTMLReportFooter(ByRef erMsg As String, ByRef html As Text.StringBuilder) As Boolean
        Try
            html.Append("</table>")
            html.Append(vbCrLf)
            html.Append("</body></html>")
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the cached entry for brID if there is one. Otherwise it runs GetTotalSQFootage for
    ''' the client and billing record, sets the cost per square foot to Amount divided by that
    ''' total, and caches the result. Because later calls return the cached entry, their Amount
    ''' argument is ignored.
    ''' </summary>
    Private Function GetBillingRecordSQFTObject(ByVal brID As Integer, ByVal Amount As Decimal) As BillingRecordSQFT
        If mARSQFTObjects Is Nothing Then mARSQFTObjects = New ArrayList

        Dim item As BillingRecordSQFT
        For Each item In mARSQFTObjects
            If item.BillingRecordID = brID Then
                Return item
            End If
        Next

        Dim sSQL As String = ""
        Dim reporttotals As New BillingRecordSQFT
        Dim iTotalSQFT As Decimal = 0.0
        Dim costSQFT As Decimal = 0.0

        sSQL = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(Me.ClientID, 1, True) & ", " & xNullFunctions.iNull(brID, 1, True)
        ' The total is used only when the query succeeds and is nonzero, which guards the
        ' division. A failed query or a zero total leaves the cost at 0, so SQFT rows for that
        ' record price at 0.00.
        If DT.SelectScalarInteger(sSQL, iTotalSQFT) AndAlso iTotalSQFT <> 0 Then
            costSQFT = Amount / iTotalSQFT
        End If

        reporttotals.BillingRecordID = brID
        reporttotals.CostPerSQFT = costSQFT
        reporttotals.TotalSQFT = iTotalSQFT

        ' Cached even when the cost is 0, so a failing or zero total is not queried again for this
        ' object.
        mARSQFTObjects.Add(reporttotals)

        Return reporttotals

    End Function

    ''' <summary>
    ''' Loads the data and renders the report into mHTML, returning False with erMsg set when
    ''' loading or rendering fails. The outer handler logs and rethrows anything that escapes the
    ''' inner one, and the Finally block logs the elapsed time in every case.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try


                Dim sSQL As String = ""

                ' A new DataSet each run discards previously loaded rows; the square-foot cache is
                ' kept.
                mDS = New DataSet
                ' Drops the time of day so the stored procedure and the page headers both see only
                ' the date.
                mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 0, 0, 0)

                ' Rental clients use a different stored procedure with the same three arguments:
                ' client, as-of date and day count.
                If mBRentalClient Then
                    sSQL = "EXEC [LoadLeaseExpirationRentalReportData] " & xNullFunctions.iNull(Me.ClientID, 0, True) & ", " & xNullFunctions.dNull(mASOfDate, 1, True) & ", " & xNullFunctions.iNull(mNumDays, 1, True)

                Else
                    sSQL = "EXEC [LoadLeaseExpirationReportData] " & xNullFunctions.iNull(Me.ClientID, 0, True) & ", " & xNullFunctions.dNull(mASOfDate, 1, True) & ", " & xNullFunctions.iNull(mNumDays, 1, True)

                End If

                ' Rendering reads two result tables from this fill, units first and billing rows
                ' second.
                If Not DT.SelectFillDataset(sSQL, "data", mDS, erMsg) Then Return False

                If mSplitCC Then

                    ' Builds the distinct cost centers in first-seen order. listCCID mirrors
                    ' listCC's ids so Contains can catch duplicates, and each name comes from the
                    ' first unit row of that cost center.
                    Dim listCC As New ArrayList
                    Dim listCCID As New ArrayList
                    For Each dr As DataRow In mDS.Tables(0).Rows
                        If Not listCCID.Contains(xNullFunctions.iNull(dr.Item("GroupCCID"), 0, True)) Then
                            listCC.Add(New SharedObjects.ComboObj(xNullFunctions.iNull(dr.Item("GroupCCID"), 0, True), xNullFunctions.sNull(dr.Item("CostCenter"), 0, True)))
                            listCCID.Add(xNullFunctions.iNull(dr.Item("GroupCCID"), 0, True))
                        End If
                    Next

                    ' With no unit rows there is nothing to split, so the single-page report is
                    ' produced instead.
                    If listCC.Count > 0 Then
                        Dim html As New Text.StringBuilder

                        If Not RunHTMLReportHeader(erMsg, html) Then Return False

                        Dim item As SharedObjects.ComboObj
                        For Each item In listCC
                            If Not RunHTMLReportContentPage(erMsg, html, item.ID, item.Text) Then Return False
                            ' A page-break paragraph goes between cost centers but not after the
                            ' last one; three cost centers get two breaks.
                            If listCC.IndexOf(item) <> listCC.Count - 1 Then
                                html.Append("<p class=""break"">&nbsp;</p>")
                                html.Append(vbCrLf)
                            End If
                        Next
                        If Not RunHTMLReportFooter(erMsg, html) Then Return False
                        ' Reached only when the header, every page and the footer succeeded. Any
                        ' False returns early and leaves mHTML as it was.
                        mHTML = html.ToString
                    Else
                        If Not RunHTMLReport(erMsg) Then Return False
                    End If

                Else

                    If Not RunHTMLReport(erMsg) Then Return False

                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Renders all units as one page in a single pass. It inlines the same head, styles and pricing
    ''' loop as the split path, but has no cost-center title and no p.break style, and the result
    ''' replaces mHTML. mDS must already be loaded by RunReport.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                Dim html As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                html.Append("<head><title>")
                html.Append(Me.ReportTitle)
                html.Append("</title>")
                html.Append("<script language=""javascript"" type=""text/javascript""> ")
                html.Append("function fPrint()")
                html.Append("{")
                html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                html.Append(" document.all.lClose.style.visibility = ""hidden"";")
                html.Append(" window.print();")
                html.Append(" document.all.lPrint.style.visibility = ""visible"";")
                html.Append(" document.all.lClose.style.visibility = ""visible"";")
                html.Append("}")
                html.Append("</script> </head><body>")
                html.Append("<style type=""text/css"">")
                html.Append("table.bodyStyle {")
                html.Append(vbCrLf)
                html.Append("background-color: white;")
                html.Append(vbCrLf)
                html.Append("cellpadding:0;cellspacing:0;")
                html.Append("}")
                html.Append(vbCrLf)
                html.Append("table.bodyStyle th {")
                html.Append(vbCrLf)
                html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                html.Append("cellpadding:0;cellspacing:0;")
                html.Append("border-style:groove;")
                html.Append(vbCrLf)
                html.Append("border-bottom-width:2px;")
                html.Append(vbCrLf)
                html.Append("border-top-width:0px;")
                html.Append(vbCrLf)
                html.Append("border-right-width:0px;")
                html.Append(vbCrLf)
                html.Append("border-left-width:0px;}")
                html.Append(vbCrLf)
                html.Append("table.bodyStyle td.header {")
                html.Append(vbCrLf)
                html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                html.Append("}")
                html.Append(vbCrLf)
                html.Append("table.bodyStyle td {")
                html.Append(vbCrLf)
                html.Append("font-family:Arial;font-size:8pt;")
                html.Append("mso-number-format:\@;")
                html.Append(vbCrLf)
                html.Append("}")

                html.Append("table.bodyStyle td.total {")
                html.Append(vbCrLf)
                html.Append("font-family:Arial;font-size:8pt;")
                html.Append("cellpadding:0;")
                html.Append("border-style:groove;")
                html.Append(vbCrLf)
                html.Append("border-bottom-width:0px;")
                html.Append(vbCrLf)
                html.Append("border-top-width:1px;")
                html.Append(vbCrLf)
                html.Append("border-right-width:0px;")
                html.Append(vbCrLf)
                html.Append("border-left-width:0px;}")
                html.Append("@media print {")
                html.Append("thead {display: table-header-group;}")
                html.Append("}")
                html.Append(vbCrLf)
                html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                html.Append("</style>")
                html.Append(vbCrLf)
                html.Append("<table width = ""100%"" border = ""0"">")
                html.Append(vbCrLf)

                html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                Dim iNumCols As Integer = 9

                html.Append("<thead>")
                html.Append("<tr><td class=""header"" colspan=""")
                html.Append(iNumCols.ToString)
                html.Append(""">")
                html.Append(Me.ReportTitle)
                html.Append("</td></tr>")
                html.Append("<tr><td class=""header"" colspan=""")
                html.Append(iNumCols.ToString)
                html.Append(""">")
                html.Append(System.Net.WebUtility.HtmlEncode(Me.ClientName))
                html.Append("</td></tr>")
                html.Append("<tr><td class=""header"" colspan=""")
                html.Append(iNumCols.ToString)
                html.Append(""">")
                html.Append(mASOfDate.ToShortDateString)
                html.Append("</td></tr>")
                html.Append("<tr><td>&nbsp;</td></tr>")
                html.Append("<tr>")
                html.Append("<th>Unit #</th>")
                html.Append("<th align=""left"">Account #</th>")
                html.Append("<th align=""left"">Display Name</th>")
                html.Append("<th align=""left"">Unit Address</th>")
                html.Append("<th align=""right"">Annual Amount</th>")
                html.Append("<th align=""center"">Start Date</th>")
                html.Append("<th align=""center"">Expiration</th>")
                html.Append("<th align=""right"">Ownership %</th>")
                html.Append("<th align=""right"">SQ FT</th>")
                html.Append("</tr>")
                html.Append("</thead>")

                Dim dr As DataRow
                ' Every unit row is listed, regardless of cost center.
                For Each dr In mDS.Tables(0).Rows

                    Dim BilledAmount As Decimal = 0.0
                    Dim UnitAnnual As Decimal = 0.0
                    Dim SQFTRate As Decimal = 0.0

                    Dim drSubs() As DataRow = mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(dr.Item("UnitID"), 0))
                    Dim drSub As DataRow
                    For Each drSub In drSubs
                        Dim CalcType As Integer = xNullFunctions.iNull(drSub.Item("CalcType"), 0)
                        Dim iBillingRecordID As Integer = xNullFunctions.iNull(drSub.Item("BillingRecordID"), 0)

                        BilledAmount = xNullFunctions.iNull(drSub.Item("Amount"), 0)

                        ' The square-foot cache is shared with the split path, so a rate fixed
                        ' there is reused here for the same billing record.
                        If CalcType = AlmeVo.Enums.BillingRecordCalcTypes.SQFT Then
                            SQFTRate = GetBillingRecordSQFTObject(iBillingRecordID, BilledAmount).CostPerSQFT
                        End If

                        Dim sum As Integer = 0
                        Dim aRate As Decimal = BilledAmount
                        Select Case CalcType
                            Case Enums.BillingRecordCalcTypes.Fixed
                                ' flat amount is billed as is
                            Case Enums.BillingRecordCalcTypes.EvenDist
                                ' Divides by the number of rows for this billing record in the
                                ' whole of table 1, as in the split path.
                                aRate = Math.Round(BilledAmount / mDS.Tables(1).Select("BillingRecordID = " & xNullFunctions.iNull(iBillingRecordID, 1, True)).Length, 2)
                            Case Enums.BillingRecordCalcTypes.SQFT
                                aRate = Math.Round(CDec(SQFTRate * xNullFunctions.iNull(dr.Item("BillableSQFT"), 0)), 2)
                                sum += xNullFunctions.iNull(dr.Item("BillableSQFT"), 0)
                            Case Enums.BillingRecordCalcTypes.BillingValue
                                aRate = Math.Round(CDec(BilledAmount * xNullFunctions.decNull(dr.Item("BillingValue"))), 2)
                            Case Else
                                If CalcType > 0 Then
                                    ' Ownership is a percentage, so it is divided by 100 before
                                    ' multiplying; for example, 2.5 percent of 1000 gives 25.00.
                                    aRate = Math.Round(BilledAmount * Math.Round((xNullFunctions.decNull(dr.Item("Ownership")) / 100), 8), 2)
                                End If
                        End Select

                        Dim iFrequency As Integer = xNullFunctions.iNull(drSub.Item("Frequency"), 0)

                        ' Only the four listed frequencies contribute to the annual amount; other
                        ' values leave it unchanged.
                        Select Case iFrequency
                            Case Enums.Frequencies.Monthly
                                UnitAnnual += (aRate * 12)
                            Case Enums.Frequencies.Quarterly
                                UnitAnnual += (aRate * 4)
                            Case Enums.Frequencies.SemiAnnually
                                UnitAnnual += (aRate * 2)
                            Case Enums.Frequencies.Annually
                                UnitAnnual += (aRate)
                            Case Else
                                ' one time and ??
                        End Select
                    Next

                    html.Append("<tr>")
                    html.Append("<td>")
                    html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("UnitNumber"))))
                    html.Append("</td>")
                    html.Append("<td align=""left"">")
                    html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("AccountNumber"))))
                    html.Append("</td>")
                    html.Append("<td align=""left"">")
                    html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("DisplayName"))))
                    html.Append("</td>")
                    html.Append("<td align=""left"">")
                    html.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Address1"))))
                    html.Append("</td>")
                    html.Append("<td align=""right"">")
                    html.Append(FormatCurrency(xNullFunctions.decNull(UnitAnnual)))
                    html.Append("</td>")
                    html.Append("<td align=""center"">")
                    html.Append(xNullFunctions.dNull(dr.Item("RentalStartDate")).ToShortDateString)
                    html.Append("</td>")
                    html.Append("<td align=""center"">")
                    html.Append(xNullFunctions.dNull(dr.Item("RentalEndDate")).ToShortDateString)
                    html.Append("</td>")
                    html.Append("<td align=""right"">")
                    html.Append(Math.Round(xNullFunctions.decNull(dr.Item("Ownership")), 2))
                    html.Append("</td>")
                    html.Append("<td align=""right"">")
                    html.Append(xNullFunctions.iNull(dr.Item("BillableSQFT")))
                    html.Append("</td>")
                    html.Append("</tr>")

                Next

                html.Append("<tr><td>&nbsp;</td></tr>")
                html.Append("<tr>")

                html.Append("</td></tr></table>")
                html.Append("</table>")
                html.Append(vbCrLf)
                html.Append("</body></html>")
                ' Stored only after the whole document is built. An exception earlier returns
                ' False and leaves mHTML untouched.
                mHTML = html.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function


End Class
