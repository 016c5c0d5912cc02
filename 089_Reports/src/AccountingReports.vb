' Builds accounting reports on top of CommonClasses.ReportBase, each class passing its report type
' to the base constructor and overriding ReportName and RunReport. InvoiceSummary writes an HTML
' page from the Summary table of a DataSet handed in at construction, and its RunReport only
' delegates to RunHTMLReport. JournalEntryReport records in a private flag which kind of source
' its constructor received, and its RunReport also delegates to RunHTMLReport.
' KeysCustomReportGenerator fills a DataSet from two stored procedures for one calendar year and
' exposes it through CustomReportDataSet. Each overridden run method logs entry, times itself with
' a Stopwatch, logs and rethrows faults, and logs elapsed time in Finally.
Imports AlmeVo

''' <summary>
''' Renders one invoice and its workflow history as an HTML page in ReportHTML, reading only rows
''' already present in the DataSet given to the constructor.
''' </summary>
Public Class InvoiceSummary

    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Used as the InvoiceID filter value in both Select calls of RunHTMLReport.
    ''' </summary>
    Private mInvoiceID As Integer = 0
    ''' <summary>
    ''' Must hold a table named Summary with InvoiceID, InvoiceNumber, ClientName, PayeeName,
    ''' InvoiceDate, Amount, ActionDate, Action, Description and User columns. A missing table or
    ''' column surfaces as False from RunHTMLReport.
    ''' </summary>
    Private mDS As DataSet = Nothing

    ''' <summary>
    ''' Only stores the DataSet and invoice ID; no data is read until RunHTMLReport runs.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal ds As DataSet, ByVal InvoiceID As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.InvoiceSummary)
        Me.mInvoiceID = InvoiceID
        Me.mDS = ds
    End Sub

    ''' <summary>
    ''' This text is written as the centred heading row of the page, while ReportTitle goes into the
    ''' HTML title element.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Invoice Summary"
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole page in a StringBuilder and assigns it to ReportHTML only after every row
    ''' has been written. The return value tells success, and erMsg carries the exception message on
    ''' failure.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The lookup passes String.MakeByRefType so that GetMethod matches the signature with the
        ' ByRef erMsg parameter; a plain GetType(String) would not find this method.
        LoggingService.MethodTimeLogger.Enter(GetType(InvoiceSummary).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        ' Started before the Try so the Finally block can log the elapsed time whether the method
        ' returns True, returns False or throws.
        Dim sw As New Stopwatch
        sw.Start()
        Try
            ' The inner Catch turns any failure while building the page into a False result
            ' and leaves ReportHTML unchanged. This includes a missing Summary table or
            ' column. Those exceptions never reach the outer Catch; they are logged as faults
            ' here and their message is returned in erMsg.
            Try
                Dim b As New System.Text.StringBuilder
                b.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                b.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                b.Append("<head><title>")
                b.Append(ReportTitle)
                b.Append("</title>")
                b.Append("</head><body>")
                b.Append("<style type=""text/css"">")
                b.Append("table.bodyStyle {")
                b.Append(vbCrLf)
                b.Append("background-color: white;")
                b.Append(vbCrLf)
                b.Append("cellpadding:0;cellspacing:0;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle th {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                b.Append("cellpadding:0;cellspacing:0;")
                b.Append("border-style:groove;")
                b.Append(vbCrLf)
                b.Append("border-bottom-width:2px;")
                b.Append(vbCrLf)
                b.Append("border-top-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-right-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-left-width:0px;}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.header {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td.headerSec {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("table.bodyStyle td {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt;")
                ' The mso-number-format text rule makes spreadsheet programs that open this HTML
                ' keep cell values as text rather than converting them to numbers or dates.
                b.Append("mso-number-format:\@;")
                b.Append(vbCrLf)
                b.Append("}")
                b.Append("table.bodyStyle td.total {")
                b.Append(vbCrLf)
                b.Append("font-family:Arial;font-size:8pt;")
                b.Append("cellpadding:0;")
                b.Append("border-style:groove;")
                b.Append(vbCrLf)
                b.Append("border-bottom-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-top-width:1px;")
                b.Append(vbCrLf)
                b.Append("border-right-width:0px;")
                b.Append(vbCrLf)
                b.Append("border-left-width:0px;}")
                ' In print, thead is shown as a table header group, so the title row inside thead
                ' repeats at the top of each printed page.
                b.Append("@media print {")
                b.Append("thead {display: table-header-group;}")
                b.Append("}")
                b.Append(vbCrLf)
                b.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                b.Append("</style>")
                b.Append(vbCrLf)
                b.Append("<table class=""bodyStyle"" width = ""100%"" border = ""0"">")
                b.Append(vbCrLf)

                b.Append("<thead>")
                ' Width of the heading cell in columns; the body rows below each use one cell
                ' holding a nested table, so the span affects only the heading row.
                Dim titleSpan As Integer = 9
                b.Append("<tr><td colspan=""" & titleSpan.ToString & """ class=""header"">")
                b.Append(ReportName)
                b.Append("</td></tr>")
                b.Append("<tr><td>&nbsp;</td></tr>")
                b.Append(vbCrLf)
                b.Append("</thead>")

                b.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")
                b.Append(vbCrLf)
                ' The filter is built by string concatenation into a DataTable.Select expression,
                ' so the result can hold zero, one or several rows for the invoice.
                Dim drsSum() As DataRow = Me.mDS.Tables("Summary").Select("InvoiceID = " & xNullFunctions.iNull(Me.mInvoiceID, 1, True))
                ' When no row matches, the loop body never runs and the page holds only the
                ' heading and the closing tags.
                For Each dr As DataRow In drsSum
                    b.Append("<tr><td class=""bodyStyle""><b>Invoice Number:</b> ")
                    b.Append(xNullFunctions.sNull(dr("InvoiceNumber"), 0, True))
                    b.Append("</td></tr>")
                    b.Append(vbCrLf)
                    b.Append("<tr><td class=""bodyStyle""><b>Client:</b> ")
                    ' Client, payee, description and user text are HTML-encoded so characters such
                    ' as < or & show as text instead of breaking the markup.
                    b.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("ClientName"), 0, True)))
                    b.Append("</td></tr>")
                    b.Append(vbCrLf)
                    b.Append("<tr><td class=""bodyStyle""><b>Payee:</b> ")
                    b.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("PayeeName"), 0, True)))
                    b.Append("</td></tr>")
                    b.Append(vbCrLf)
                    b.Append("<tr><td class=""bodyStyle""><b>Invoice Date:</b> ")
                    ' ToShortDateString follows the current culture, so the same date can print in
                    ' different orders on different machines.
                    b.Append(CDate(xNullFunctions.dNull(dr("InvoiceDate"), 0, True)).ToShortDateString)
                    b.Append("</td></tr>")
                    b.Append(vbCrLf)
                    b.Append("<tr><td class=""bodyStyle""><b>Invoice Amount:</b> ")
                    ' FormatCurrency also uses the current culture for the symbol, separators and
                    ' decimal places.
                    b.Append(FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)))
                    b.Append("</td></tr>")
                    b.Append(vbCrLf)
                    b.Append("<td width=""33%"">&nbsp;</td>")
                    b.Append(vbCrLf)
                    b.Append("</tr>")
                    b.Append(vbCrLf)
                    b.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0""cellpadding-left=""4"" border=""0"">")
                    b.Append(vbCrLf)

                    ' Runs the same filter over the same Summary table as the outer query, so each
                    ' matching Summary row supplies one history line with its own ActionDate,
                    ' Action, Description and User.
                    Dim drsTran() As DataRow = Me.mDS.Tables("Summary").Select("InvoiceID = " & xNullFunctions.iNull(Me.mInvoiceID, 1, True))
                    Dim j As Integer = 0
                    For j = 0 To drsTran.Length - 1

                        Dim drTran As DataRow

                        drTran = drsTran(j)
                        b.Append("<tr>")
                        b.Append("<td class=""bodyStyle"">")
                        b.Append(CDate(xNullFunctions.dNull(drTran("ActionDate"), 0, True)).ToShortDateString)
                        b.Append("</td>")
                        b.Append(vbCrLf)

                        Dim WFAction As String = ""

                        ' Maps the numeric Action value to a display label. For example, a value
                        ' equal to Enums.WorkFlowActionTypes.On_Hold_Cleared becomes "On Hold
                        ' Cleared".
                        Select Case CType(xNullFunctions.iNull(drTran("Action"), 0, True), AlmeVo.Enums.WorkFlowActionTypes)
                            Case Enums.WorkFlowActionTypes.AP_Approved
                                WFAction = "AP Approved"
                            Case Enums.WorkFlowActionTypes.AP_Approved_Cleared
                                WFAction = "AP Approved Cleared"
                            Case Enums.WorkFlowActionTypes.Board_Approved
                                WFAction = "Board Approved"
                            Case Enums.WorkFlowActionTypes.Board_Approved_Cleared
                                WFAction = "Board Approved Cleared"
                            Case Enums.WorkFlowActionTypes.Created
                                WFAction = "Created"
                            Case Enums.WorkFlowActionTypes.Detail_Line_Item_Removed
                                WFAction = "Line Item Removed"
                            Case Enums.WorkFlowActionTypes.Manager_Approved
                                WFAction = "Manager Approved"
                            Case Enums.WorkFlowActionTypes.Manager_Approved_Cleared
                                WFAction = "Manager Approved Cleared"
                            Case Enums.WorkFlowActionTypes.On_Hold
                                WFAction = "On Hold"
                            Case Enums.WorkFlowActionTypes.On_Hold_Cleared
                                WFAction = "On Hold Cleared"
                            Case Enums.WorkFlowActionTypes.Paid
                                WFAction = "Paid"
                            Case Enums.WorkFlowActionTypes.Paid_Cleared
                                WFAction = "Paid Cleared"
                            Case Enums.WorkFlowActionTypes.Posted_to_GL
                                WFAction = "Posted to GL"
                            Case Enums.WorkFlowActionTypes.Posted_to_GL_Cleared
                                WFAction = "Posted to GL Cleared"
                            Case Enums.WorkFlowActionTypes.Ready_To_Pay
                                WFAction = "Ready To Pay"
                            Case Enums.WorkFlowActionTypes.Ready_To_Pay_Cleared
                                WFAction = "Ready To Pay Cleared"
                            Case Enums.WorkFlowActionTypes.Received
                                WFAction = "Received"
                            Case Enums.WorkFlowActionTypes.Received_Cleared
                                WFAction = "Received Cleared"
                            Case Enums.WorkFlowActionTypes.Rejected
                                WFAction = "Rejected"
                            Case Enums.WorkFlowActionTypes.Rejected_Cleared
                                WFAction = "Rejected Cleared"
                            Case Enums.WorkFlowActionTypes.Validated
                                WFAction = "Validated"
                            Case Enums.WorkFlowActionTypes.Validated_Cleared
                                WFAction = "Validated Cleared"
                            ' Any value not listed above, including a future enum member, produces
                            ' an empty action cell instead of an error.
                            Case Else
                                WFAction = ""
                        End Select
                        b.Append("<td class=""bodyStyle"">")
                        b.Append(WFAction)
                        b.Append("</td>")
                        b.Append(vbCrLf)
                        b.Append("<td class=""bodyStyle"">")
                        b.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drTran("Description"), 0, True)))
                        b.Append("</td>")
                        b.Append(vbCrLf)
                        b.Append("<td class=""bodyStyle"">")
                        b.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drTran("User"), 0, True)))
                        b.Append("</td>")
                        b.Append(vbCrLf)
                        b.Append("</tr>")
                        b.Append(vbCrLf)

                    Next 'InnerTran
                    b.Append("</table></td></tr>")
                    b.Append(vbCrLf)

                    ' Leaves the outer loop after its first pass, so the invoice header block is
                    ' written once even when several rows match. The history table written above
                    ' still lists all of them.
                    Exit For
                Next 'Tran
                b.Append("</table></td></tr>")
                b.Append(vbCrLf)
                b.Append("</table>")
                b.Append(vbCrLf)
                b.Append("</body></html>")

                ' Assigning only here leaves ReportHTML as it was when an exception interrupts the
                ' build.
                ReportHTML = b.ToString
            Catch ex As Exception
                erMsg = ex.Message
                LoggingService.MethodTimeLogger.Fault(GetType(InvoiceSummary).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(InvoiceSummary).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            ' Runs on every exit path, so a timing entry is logged even after a fault.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(InvoiceSummary).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Produces no output of its own; success and erMsg come straight from RunHTMLReport.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(InvoiceSummary).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            If Not RunHTMLReport(erMsg) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(InvoiceSummary).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(InvoiceSummary).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

End Class

Partial Public Class JournalEntryReport

    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Overwritten by every constructor, so the Today default is never used by a constructed
    ''' instance.
    ''' </summary>
    Private mPostingDate As Date = Date.Today
    ''' <summary>
    ''' Set only by the constructor that takes a WinForms DataGridView; otherwise Nothing.
    ''' </summary>
    Private mDG As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Set by the two constructors that take a DevExpress GridView; Nothing when the DataGridView
    ''' constructor is used.
    ''' </summary>
    Private mGV As DevExpress.XtraGrid.Views.Grid.GridView
    Private mAutoReverse As Boolean = False
    Private mReverseDate As Date
    ''' <summary>
    ''' Records which constructor built the instance, and so which of mGV, mDG or the entry lists
    ''' hold the source data.
    ''' </summary>
    Private mVersion As JournalEntryReport.ReportVersion
    ''' <summary>
    ''' Filled, together with mGLReversals, only by the constructor that marks the Lists version;
    ''' Nothing for the other two.
    ''' </summary>
    Private mGLEntries As Generic.List(Of CaliberData.GeneralLedgerEntry)
    Private mGLReversals As Generic.List(Of CaliberData.GeneralLedgerEntry)

    ''' <summary>
    ''' Takes a DevExpress grid view as the source. The reverse date is stored even when
    ''' bAutoReverse is False.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal dg As DevExpress.XtraGrid.Views.Grid.GridView,
                   ByVal sClientName As String, ByVal dPostingDate As Date, ByVal bAutoReverse As Boolean,
                   ByVal dReverseDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.JournalEntryReport)
        Me.ClientName = sClientName
        Me.ReportTitle = "Journal Entry Report"
        Me.mGV = dg
        Me.mPostingDate = dPostingDate
        Me.mAutoReverse = bAutoReverse
        Me.mReverseDate = dReverseDate
        mVersion = ReportVersion.DevExpress
    End Sub

    ''' <summary>
    ''' Same as the DevExpress overload but takes a WinForms DataGridView and sets the Microsoft
    ''' version.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal dg As System.Windows.Forms.DataGridView,
                   ByVal sClientName As String, ByVal dPostingDate As Date, ByVal bAutoReverse As Boolean,
                   ByVal dReverseDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.JournalEntryReport)
        Me.ClientName = sClientName
        Me.ReportTitle = "Journal Entry Report"
        Me.mDG = dg
        Me.mPostingDate = dPostingDate
        Me.mAutoReverse = bAutoReverse
        Me.mReverseDate = dReverseDate
        mVersion = ReportVersion.Microsoft
    End Sub

    ''' <summary>
    ''' Stores the ledger entries and reversals as well as the grid view, and marks the instance as
    ''' the Lists version.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal lEntries As Generic.List(Of CaliberData.GeneralLedgerEntry),
                   ByVal lReversals As Generic.List(Of CaliberData.GeneralLedgerEntry),
                   ByVal dg As DevExpress.XtraGrid.Views.Grid.GridView,
                   ByVal sClientName As String, ByVal dPostingDate As Date, ByVal bAutoReverse As Boolean,
                   ByVal dReverseDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.JournalEntryReport)
        Me.ClientName = sClientName
        Me.ReportTitle = "Journal Entry Report"
        Me.mGV = dg
        Me.mPostingDate = dPostingDate
        Me.mAutoReverse = bAutoReverse
        Me.mReverseDate = dReverseDate
        Me.mGLEntries = lEntries
        Me.mGLReversals = lReversals
        mVersion = ReportVersion.Lists
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "JournalEntryReport"
        End Get
    End Property


    ''' <summary>
    ''' Passes erMsg through RunHTMLReport and returns its result; exceptions from it are logged and
    ''' rethrown.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(JournalEntryReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            If RunHTMLReport(erMsg) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(JournalEntryReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(JournalEntryReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Nested and Private, so only code inside JournalEntryReport can read or set the version.
    ''' </summary>
    Private Enum ReportVersion As Integer
        DevExpress = 0
        Microsoft = 1
        Lists = 2
    End Enum

End Class

''' <summary>
''' Fetches raw data for a custom report into a DataSet that callers read through
''' CustomReportDataSet after RunReport returns True.
''' </summary>
Public Class KeysCustomReportGenerator

    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Nothing until the first RunReport, then replaced by a new DataSet on every run.
    ''' </summary>
    Private mDSData As DataSet
    Private mReportStartDate As Date
    Private mReportDate As Date

    ''' <summary>
    ''' ClientID, set here, is the only client value passed to the stored procedures; dReportDate
    ''' only picks the year.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dReportDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.KeysReportGenerator)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mReportDate = dReportDate
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "KeysReportDataGen"
        End Get
    End Property

    ''' <summary>
    ''' Fills table Data from Custom_KeysReportData and then table YTDData from
    ''' Custom_KeysReportDataYTD. If the first fill fails it returns False at once, the second
    ''' procedure never runs, and mDSData keeps whatever the first fill left in it.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(KeysCustomReportGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            Dim sDate As Date
            sDate = mReportDate
            Dim dDateStart As Date
            Dim dDateEnd As Date
            ' Only the year of the report date is kept. A report date in any month of year N gives
            ' a start of 1 January of year N at midnight.
            dDateStart = New Date(sDate.Year, 1, 1)
            ' One year after the start, less one minute, gives 31 December of year N at 23:59:00
            ' as the upper bound sent to both procedures.
            dDateEnd = dDateStart.AddYears(1).AddMinutes(-1)
            ' A new DataSet per run keeps tables from an earlier run from mixing with this one.
            mDSData = New DataSet
            ' ArrayList.ToArray with an element type returns an array of OleDbParameter, which
            ' CType then casts to the typed array that ExecuteSPFill takes.
            Dim params() As OleDb.OleDbParameter = CType((New ArrayList From {
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, dDateStart, "@InputStartDate", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, dDateEnd, "@InputEndDate", ParameterDirection.Input, 0)
                    }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            ' Parameter names must match those declared by the stored procedure; the result is
            ' loaded into mDSData under the table name Data.
            If Not DT.ExecuteSPFill("[Custom_KeysReportData]", params, "Data", mDSData, erMsg) Then
                Return False
            End If

            ' Fresh parameter objects are built rather than reusing the first array, since an
            ' ADO.NET parameter can belong to only one command's parameter collection at a time.
            params = CType((New ArrayList From {
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, dDateStart, "@InputStartDate", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, dDateEnd, "@InputEndDate", ParameterDirection.Input, 0)
                    }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            ' Same client and date range as the first call, loaded into the same DataSet as table
            ' YTDData.
            If Not DT.ExecuteSPFill("[Custom_KeysReportDataYTD]", params, "YTDData", mDSData, erMsg) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(KeysCustomReportGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(KeysCustomReportGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Returns the object held in the field, not a copy, so changes a caller makes are seen by this
    ''' instance.
    ''' </summary>
    Public ReadOnly Property CustomReportDataSet() As DataSet
        Get
            Return mDSData
        End Get
    End Property

    ''' <summary>
    ''' Follows the shared timing and fault-logging pattern and returns True.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(KeysCustomReportGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(KeysCustomReportGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(KeysCustomReportGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class


''' <summary>
''' Creating an instance calls Globals.KillDT from the constructor; the object keeps no state of its
''' own.
''' </summary>
Public Class KillDT
    Public Sub New()
        Globals.KillDT()
    End Sub
End Class
