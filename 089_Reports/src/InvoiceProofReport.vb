' Builds an HTML "invoice proof" listing for the invoices held in a grid. The grid is either a
' standard DataGridView or a DJDataGridView, and each constructor stores exactly one of them.
' RunReport must run first. It loads every invoice's line items into the shared DataSet mDS under
' table "ILI" and decides through mbIncludeCCColumn whether a cost-center column is needed. It
' loads the cost-center list into table "CC" only when that column is on, and then calls
' RunHTMLReport. RunHTMLReport walks the same grid again, renders only visible rows and stores the
' page in mHTML. Both grid branches in each method produce the same layout and must be changed
' together.
Imports System.Data
Imports CommonClasses
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports LoggingService


Public Class InvoiceProofReport
    Inherits ReportBase
#Region "Public Members"
    ''' <summary>
    ''' Holds the "ILI" line-item table and, when the cost-center column is on, the "CC" table.
    ''' RunReport creates it anew on each run and RunHTMLReport only reads from it.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Set only by the DataGridView constructor; rows are read through DataBoundItem as
    ''' DataRowView.
    ''' </summary>
    Private mdgv As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Set only by the DJDataGridView constructor; rows are read from AllRows, with the DataRow
    ''' taken from each row's Tag.
    ''' </summary>
    Private mdjdgv As ControlsLib.DJDataGridView
    ''' <summary>
    ''' Printed as the second centered header line under the title, so it should describe the filter
    ''' the grid currently shows.
    ''' </summary>
    Private mFilterStatus As String = ""
    ''' <summary>
    ''' Turns on the extra cost-center column in both header rows, in invoice rows and in line-item
    ''' rows. RunReport sets it before any HTML is built, which keeps every row at the same cell
    ''' count.
    ''' </summary>
    Private mbIncludeCCColumn As Boolean = False
    ''' <summary>
    ''' Constructor for a standard DataGridView source; mdjdgv stays Nothing, so every later branch
    ''' takes the mdgv path.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, ByVal dv As System.Windows.Forms.DataGridView, ByVal FilterStatus As String)
        MyBase.new(_cp, AlmeVo.Enums.ReportTypes.InvoiceProofReport)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mdgv = dv
        mFilterStatus = FilterStatus
    End Sub
    ''' <summary>
    ''' Constructor for a DJDataGridView source; mdgv stays Nothing, so the ElseIf branches in both
    ''' methods handle the rows.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, ByVal dv As ControlsLib.DJDataGridView, ByVal FilterStatus As String)
        MyBase.new(_cp, AlmeVo.Enums.ReportTypes.InvoiceProofReport)
        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mdjdgv = dv
        mFilterStatus = FilterStatus
    End Sub
    ''' <summary>
    ''' Fixed name of this report, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "InvoiceProofReport"
        End Get
    End Property
    ''' <summary>
    ''' Loads the data and then builds the HTML. It returns False with erMsg set when a load fails
    ''' or an exception is caught. When no grid was supplied, it returns False and leaves erMsg as
    ''' it was.
    ''' </summary>
    Public Overloads Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The Using block covers the whole body, so the logger object is disposed on every exit,
        ' including each early Return False.
        Using MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimeLogger.cSharedReportGroup, True)
            Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

            Try
                Dim qstring As String = ""
                ' A fresh DataSet on each run, so line items from a previous run are not mixed in.
                mDS = New DataSet

                ' Line items are loaded for every grid row, visible or not. Only visible rows are
                ' rendered later, so hidden rows still cost a query each.
                If mdgv IsNot Nothing Then
                    For Each oRow As System.Windows.Forms.DataGridViewRow In mdgv.Rows
                        Dim drv As DataRowView = oRow.DataBoundItem
                        With drv
                            Dim iInvoice As Integer
                            ' The invoice ID is read through iNull and embedded as a number in the
                            ' stored procedure call, for example "EXEC LoadInvoiceLineItems 42".
                            iInvoice = iNull(.Row("InvoiceID"), 0, True)
                            qstring = "EXEC LoadInvoiceLineItems " & iNull(iInvoice, 0, True)
                            ' Every call fills the same "ILI" table name. RunHTMLReport relies on
                            ' that table holding items for all invoices, because it picks each
                            ' invoice's items out by InvoiceID. The first failing call stops the
                            ' run.
                            If Not DT.SelectFill(qstring, "ILI", mDS, erMsg) Then
                                Return False
                            End If
                        End With
                    Next
                ElseIf mdjdgv IsNot Nothing Then
                    ' Same per-invoice load as above, but the DataRow comes from the row's Tag
                    ' instead of a bound DataRowView.
                    For Each oRow As System.Windows.Forms.DataGridViewRow In mdjdgv.AllRows
                        Dim dr As DataRow = oRow.Tag
                        With dr
                            Dim iInvoice As Integer
                            iInvoice = iNull(.Item("InvoiceID"), 0, True)
                            qstring = "EXEC LoadInvoiceLineItems " & iNull(iInvoice, 0, True)
                            If Not DT.SelectFill(qstring, "ILI", mDS, erMsg) Then
                                Return False
                            End If
                        End With
                    Next
                End If

                ' The table is absent when no SelectFill call created it, for example when neither
                ' grid was given or the grid had no rows. Rendering would then fail on the missing
                ' table, so the method stops here.
                If mDS.Tables("ILI") Is Nothing Then
                    Return False
                End If

                ' The first trigger for the cost-center column is any loaded line item with a
                ' positive CostCenterID.
                Dim drc() = mDS.Tables("ILI").Select("CostCenterID > 0")
                If drc.Length > 0 Then
                    mbIncludeCCColumn = True
                End If
                ' The second trigger, checked only when no line item has a cost center, is any
                ' grid row with a positive PaymentCCID. The loop stops at the first such row.
                If Not mbIncludeCCColumn Then
                    If mdgv IsNot Nothing Then
                        For Each oRow As System.Windows.Forms.DataGridViewRow In mdgv.Rows
                            Dim drv As DataRowView = oRow.DataBoundItem
                            With drv
                                If .Row("PaymentCCID") > 0 Then
                                    mbIncludeCCColumn = True
                                    Exit For
                                End If
                            End With
                        Next
                    ElseIf mdjdgv IsNot Nothing Then
                        For Each oRow As System.Windows.Forms.DataGridViewRow In mdjdgv.AllRows
                            Dim dr As DataRow = oRow.Tag
                            With dr
                                If .Item("PaymentCCID") > 0 Then
                                    mbIncludeCCColumn = True
                                    Exit For
                                End If
                            End With
                        Next
                    End If
                End If
                ' The full cost-center list is loaded only when the column will be shown.
                ' RunHTMLReport reads "CC" only under the same flag, so the table never has to
                ' exist otherwise.
                If mbIncludeCCColumn Then
                    qstring = "EXEC LoadAllCostCenters"
                    If Not DT.SelectFill(qstring, "CC", mDS, erMsg) Then
                        Return False
                    End If
                End If
                ' The HTML step runs only after mDS and mbIncludeCCColumn are ready. Its failure
                ' is passed on unchanged.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

            Catch ex As Exception
                ' Any exception, including a row whose DataBoundItem or Tag is not the expected
                ' type, becomes the error message and a False result.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function
    ''' <summary>
    ''' Renders the page from the grid and mDS into mHTML. It expects RunReport to have filled mDS
    ''' first, because without it the "ILI" lookup throws, and the catch then returns False.
    ''' </summary>
    Public Overloads Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, MethodTimeLogger.cSharedReportGroup, True)
            Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

            Try
                ' The page is built by appending to one StringBuilder. Values from the records go
                ' in as they are, with no HTML encoding.
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                ' Column span used only by the three centered header lines. The body rows
                ' themselves have 8 cells, or 9 when the cost-center column is on.
                Dim icols As Integer = 8
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                sb.Append("</head><body>")
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th.NoLine {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.headerSec {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                ' mso-number-format with @ asks Excel to keep cell contents as text if the page is
                ' opened there.
                sb.Append("font-family:Arial;font-size:8pt;" &
                          "mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.bold {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)

                ' An outer layout table wraps the styled bodyStyle table that holds all report
                ' rows.
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Title, filter status and today's date are each a separate centered row, followed
                ' by a blank spacer row.
                sb.Append("<tr><td colspan=""" & icols.ToString & """ class=""header"">" & ReportTitle & "</td></tr>")
                sb.Append("<tr><td colspan=""" & icols.ToString & """ class=""header"">" & mFilterStatus & "</td></tr>")
                sb.Append("<tr><td colspan=""" & icols.ToString & """ class=""header"">" & Date.Today.ToShortDateString & "</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)

                '* Column headers                                          *
                '********************************************************

                sb.Append("<tr>")
                sb.Append(vbCrLf)
                ' The empty first cell acts as a left indent and appears in every row, so the
                ' columns line up.
                sb.Append("<th></th>")
                sb.Append(vbCrLf)
                ' The first header row labels the invoice-level columns (client, date, payee). Its
                ' blank cells sit over the invoice number, the two spacer cells and the invoice
                ' amount.
                sb.Append("<th class=""NoLine"" align=""left"">Client</th>")
                sb.Append(vbCrLf)
                sb.Append("<th class=""NoLine"" align=""left"">Invoice Date</th>")
                sb.Append(vbCrLf)
                sb.Append("<th class=""NoLine"" align=""left""></th>")
                sb.Append(vbCrLf)
                sb.Append("<th class=""NoLine"" align=""left"">Payee</th>")
                sb.Append(vbCrLf)
                ' The cost-center header is added to both header rows under the same flag, so the
                ' header cell counts match the body rows.
                sb.Append(IIf(mbIncludeCCColumn, "<th class=""NoLine"" align=""left"">Cost Center</th>" & vbCrLf, ""))
                sb.Append("<th class=""NoLine""></th>")
                sb.Append(vbCrLf)
                sb.Append("<th class=""NoLine""></th>")
                sb.Append(vbCrLf)
                sb.Append("<th class=""NoLine"" align=""right""></th>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                ' The second header row labels the line-item columns. Description spans 2 columns
                ' here while line-item rows span it over 3. Both layouts give Invoice # as the
                ' fourth column and Amount, Open Amt and Invoice Amt as the last three.
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<th></th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""left"" colspan=""2"">&nbsp;&nbsp;&nbsp;Description</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""left"">Invoice #</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""left"">&nbsp;&nbsp;&nbsp;Expense Account</th>")
                sb.Append(vbCrLf)
                sb.Append(IIf(mbIncludeCCColumn, "<th align=""left"">&nbsp;&nbsp;&nbsp;Cost Center</th>" & vbCrLf, ""))
                sb.Append("<th align=""right"">Amount</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"">Open Amt</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"">Invoice Amt</th>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                '* Run through the datagridview to build the report.       *
                '********************************************************
                If mdgv IsNot Nothing Then
                    ' Only visible grid rows are rendered. Each one produces a bold invoice row,
                    ' then one row per line item, then a spacer row.
                    For Each drv As System.Windows.Forms.DataGridViewRow In mdgv.Rows
                        If drv.Visible = True Then
                            ' Invoice-level values come from an InvoiceViewerRecord built on the
                            ' grid row's underlying DataRow.
                            Dim rec As New InvoiceViewerRecord(CType(drv.DataBoundItem, DataRowView).Row, Nothing)
                            sb.Append("<tr>")
                            sb.Append(vbCrLf)
                            sb.Append("<td></td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.ClientName)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.InvoiceDate.ToShortDateString)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.InvoiceNumber)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.PayeeName)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            ' When the column is on, the invoice row shows the cost center of the
                            ' bank account as "Number-Name". The cell is empty when
                            ' BankAccountCCID is not positive or has no match in "CC". If several
                            ' rows match, the last one wins.
                            If mbIncludeCCColumn Then
                                Dim ICName As String = ""
                                If rec.BankAccountCCID > 0 Then
                                    Dim drcCC() = mDS.Tables("CC").Select("CostCenterID = " & iNull(rec.BankAccountCCID, 1, True))
                                    For Each dr As DataRow In drcCC
                                        ICName = sNull(dr.Item("CostCenterNumber"), 0, True) & "-" & sNull(dr.Item("CostCenterName"), 0, True)
                                    Next
                                End If
                                sb.Append("<td class=""bold"" align=""left"">")
                                sb.Append(ICName)
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                            End If
                            ' Two empty cells sit under Amount and Open Amt, so the invoice total
                            ' lands under Invoice Amt.
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""right"">")
                            sb.Append(FormatCurrency(rec.InvoiceAmount))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                            ' Line items for this invoice are picked from the combined "ILI" table
                            ' by ID, for example "InvoiceID = 42".
                            Dim drc() As DataRow = mDS.Tables("ILI").Select("InvoiceID = " & iNull(rec.InvoiceID, 1, True))
                            For Each dr As DataRow In drc
                                sb.Append("<tr>")
                                sb.Append(vbCrLf)
                                sb.Append("<td></td>")
                                sb.Append("<td align=""left"" colspan=""3"">&nbsp;&nbsp;&nbsp;")
                                sb.Append(sNull(dr.Item("Description"), 0, True))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""left"">&nbsp;&nbsp;&nbsp;")
                                sb.Append(sNull(dr.Item("ExpenseAccount"), 0, True))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                ' The line-item cost-center cell is empty when CostCenterName is
                                ' empty. Otherwise it reads Number-Name, for example "100-Ops".
                                sb.Append(IIf(mbIncludeCCColumn, "<td align=""left"">&nbsp;&nbsp;&nbsp;" & IIf(sNull(dr.Item("CostCenterName"), 0, True) = "", "", sNull(dr.Item("CostCenterNumber"), 0, True) & "-" & sNull(dr.Item("CostCenterName"), 0, True)) & "</td>" & vbCrLf, ""))
                                Dim bVC As Boolean = False
                                ' A line counts as a vendor credit when either the VendorCredit or
                                ' the ManualVendorCredit flag is set. This flag flips the sign of
                                ' the displayed amounts.
                                If bNull(dr.Item("VendorCredit"), 0, True) Or bNull(dr.Item("ManualVendorCredit"), 0, True) Then
                                    bVC = True
                                End If
                                sb.Append("<td align=""right"">")
                                ' For a credit with Amount 100 the cell shows -100; any other line
                                ' shows 100.
                                sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True) * IIf(bVC, -1, 1)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                If bVC Then
                                    sb.Append("<td align=""right"">")
                                    ' The open amount of a credit is the negated amount plus the
                                    ' applied amount. With Amount 100 and AmountApplied 30 this
                                    ' gives -70.
                                    sb.Append(FormatCurrency((decNull(dr.Item("Amount"), 0, True) * -1) + decNull(dr.Item("AmountApplied"), 0, True)))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                Else
                                    sb.Append("<td align=""right"">")
                                    ' The open amount of a normal line is the amount minus the
                                    ' applied amount. With Amount 100 and AmountApplied 30 this
                                    ' gives 70.
                                    sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True) - decNull(dr.Item("AmountApplied"), 0, True)))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                End If
                                ' The trailing empty cell keeps the line-item row under the
                                ' Invoice Amt column, which line items leave blank.
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("</tr>")
                                sb.Append(vbCrLf)
                            Next
                            ' A spacer row separates one invoice block from the next.
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                            sb.Append(vbCrLf)
                        End If

                    Next
                ElseIf mdjdgv IsNot Nothing Then
                    ' Mirrors the DataGridView branch cell for cell. Any column change above has
                    ' to be repeated here.
                    For Each drv As System.Windows.Forms.DataGridViewRow In mdjdgv.AllRows
                        If drv.Visible = True Then
                            ' The InvoiceViewerRecord is built from the DataRow stored in the
                            ' row's Tag.
                            Dim rec As New InvoiceViewerRecord(drv.Tag, Nothing)
                            sb.Append("<tr>")
                            sb.Append(vbCrLf)
                            sb.Append("<td></td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.ClientName)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.InvoiceDate.ToShortDateString)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.InvoiceNumber)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""left"">")
                            sb.Append(rec.PayeeName)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            If mbIncludeCCColumn Then
                                Dim ICName As String = ""
                                ' Same bank-account cost-center lookup as in the other branch; the
                                ' cell stays empty when nothing matches.
                                If rec.BankAccountCCID > 0 Then
                                    Dim drcCC() = mDS.Tables("CC").Select("CostCenterID = " & iNull(rec.BankAccountCCID, 1, True))
                                    For Each dr As DataRow In drcCC
                                        ICName = sNull(dr.Item("CostCenterNumber"), 0, True) & "-" & sNull(dr.Item("CostCenterName"), 0, True)
                                    Next
                                End If
                                sb.Append("<td class=""bold"" align=""left"">")
                                sb.Append(ICName)
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                            End If
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td class=""bold"" align=""right"">")
                            sb.Append(FormatCurrency(rec.InvoiceAmount))
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("</tr>")
                            sb.Append(vbCrLf)
                            ' Line items are again selected from the combined "ILI" table by this
                            ' invoice's ID.
                            Dim drc() As DataRow = mDS.Tables("ILI").Select("InvoiceID = " & iNull(rec.InvoiceID, 1, True))
                            For Each dr As DataRow In drc
                                sb.Append("<tr>")
                                sb.Append(vbCrLf)
                                sb.Append("<td></td>")
                                sb.Append("<td align=""left"" colspan=""3"">&nbsp;&nbsp;&nbsp;")
                                sb.Append(sNull(dr.Item("Description"), 0, True))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""left"">&nbsp;&nbsp;&nbsp;")
                                sb.Append(sNull(dr.Item("ExpenseAccount"), 0, True))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append(IIf(mbIncludeCCColumn, "<td align=""left"">&nbsp;&nbsp;&nbsp;" & IIf(sNull(dr.Item("CostCenterName"), 0, True) = "", "", sNull(dr.Item("CostCenterNumber"), 0, True) & "-" & sNull(dr.Item("CostCenterName"), 0, True)) & "</td>" & vbCrLf, ""))
                                Dim bVC As Boolean = False
                                ' Same vendor-credit test as the other branch; the sign handling
                                ' below must stay identical to it.
                                If bNull(dr.Item("VendorCredit"), 0, True) Or bNull(dr.Item("ManualVendorCredit"), 0, True) Then
                                    bVC = True
                                End If
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True) * IIf(bVC, -1, 1)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                If bVC Then
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency((decNull(dr.Item("Amount"), 0, True) * -1) + decNull(dr.Item("AmountApplied"), 0, True)))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                Else
                                    sb.Append("<td align=""right"">")
                                    sb.Append(FormatCurrency(decNull(dr.Item("Amount"), 0, True) - decNull(dr.Item("AmountApplied"), 0, True)))
                                    sb.Append("</td>")
                                    sb.Append(vbCrLf)
                                End If
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append(vbCrLf)
                                sb.Append("</tr>")
                                sb.Append(vbCrLf)
                            Next
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                            sb.Append(vbCrLf)
                        End If
                    Next
                End If

                ' Closes the styled body table and the outer layout table, then ends the document.
                sb.Append("</table></td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table></td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' mHTML is assigned only when the whole page was built. When an exception occurs,
                ' it keeps whatever value it had before.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

#End Region
#Region "Private Shared"
#End Region
End Class
