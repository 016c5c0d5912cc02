' Shows reports in closable tabs, each holding a WebBrowser, and exports the selected tab's report
' to Excel, PDF, a client's web portal or an email draft. Each AddPage overload builds a tab whose
' Tag is a PageAttributes record. Selecting a tab copies that record's visibility flags onto the
' toolbar buttons, and each export reads the ReportBase and the UseWKHTML flag back from the same
' Tag. Exports run on BackgroundWorkers while the shared progress dialog is shown modally; each
' RunWorkerCompleted handler closes the dialog and re-enables its button. A serialized settings
' file in the user settings path remembers the sender address used for email exports.
Imports CommonClasses
Imports ControlsLib
Imports CaliberData
Imports AlmeVo
Imports Caliber.CustomReports
Imports Microsoft.Win32
Imports CaliberPrinting
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports DevExpress.XtraTab
Imports System.Linq
Imports Common_Objects
Imports UserLibrary
Imports System.Net.Mail
Imports System.ComponentModel
Imports EmailFactory
Imports EmailLibrary
Imports SharedObjects


''' <summary>
''' State is split between the form and the tabs: mRB and mHTML hold only the most recently added
''' report, while everything an export needs lives in each tab's Tag.
''' </summary>
Public Class frmSuperReportViewer

    ''' <summary>
    ''' Per-tab record stored in XtraTabPage.Tag. The SelectedPageChanged handler reads its four
    ''' button flags, and UseWKHTMLFor reads UseWKHTML.
    ''' </summary>
    Public Class PageAttributes
        'Stores the report object used to generate the HTML
        Public Property rb As ReportBase
        Public Property SendLetterButtonVisible As Boolean
        Public Property ExportToPDFButtonVisible As Boolean
        Public Property ExportToExcelButtonVisible As Boolean
        Public Property ExportToWebButtonVisible As Boolean
        ''' <summary>
        ''' Set only by the ReportBase overload of AddPage, and passed as the last argument to
        ''' ConvertReportToPDF.
        ''' </summary>
        Public Property UseWKHTML As Boolean
    End Class


    ''' <summary>
    ''' Overwritten by each HTML-string AddPage call, so it reflects only the latest such tab.
    ''' </summary>
    Private mHTML As String = ""
    ''' <summary>
    ''' Holds the report from the most recent ReportBase AddPage, or a new ReconciliationReport from
    ''' the HTML overloads. Exports do not read it; they take the report from the selected tab's
    ''' Tag.
    ''' </summary>
    Private mRB As ReportBase = Nothing
    ''' <summary>
    ''' The closing handler writes header, footer and margins here when the key is set and bGotValue
    ''' is True, then closes the key and sets it to Nothing.
    ''' </summary>
    Private rKEY As RegistryKey = Nothing
    Private footer As String = ""
    Private header As String = ""
    ''' <summary>
    ''' Each margin defaults to 0.75 and is saved on close under the matching margin_* value name.
    ''' </summary>
    Private margin_bottom As Decimal = 0.75
    Private margin_left As Decimal = 0.75
    Private margin_right As Decimal = 0.75
    Private margin_top As Decimal = 0.75
    ''' <summary>
    ''' Must be True together with a non-Nothing rKEY for the closing handler to write anything.
    ''' </summary>
    Private bGotValue As Boolean = False

    Private Const mMaxReportDisplaySizeInBytes As Long = 31426560 'Roughly 30MB; reports at least this large are only displayed after confirmation.
    Private Const mMaxReportExportSizeInBytes As Long = 1048576 '1MB; reports at least this large are exported with wkhtml.

    ''' <summary>
    ''' Shown in place of a report that reached the display limit when the user answers No. The
    ''' tab's report is still kept in its Tag, so exports keep working.
    ''' </summary>
    Private Const mReportTooBigString As String = "<html><body><h1 style=""font-family: Roboto,sans-serif"">The Report is too big to be displayed, but it is available for exporting to Excel/PDF/Email</h1></body></html>"
    ''' <summary>
    ''' Yes/No prompt text: Yes loads the full report, and No shows mReportTooBigString.
    ''' </summary>
    Private Const mReportTooBigWarningString As String = "The report is too big to be displayed, do you want to continue with the preview?" & vbCrLf & "If you choose NO, you also will be able to export it to Excel/PDF Formats"
    ''' <summary>
    ''' One progress dialog shared by all four exports. Each button shows it modally and the
    ''' matching RunWorkerCompleted closes it, so the user cannot start a second export while one is
    ''' running.
    ''' </summary>
    Private mPrgDlg As frmProgressDialog = New frmProgressDialog
    ''' <summary>
    ''' Last non-minimized window state, tracked by SizeChanged. Each AddPage reapplies it, so
    ''' adding a page brings a minimized viewer back.
    ''' </summary>
    Private winState As FormWindowState = FormWindowState.Normal
    Private mAppName As String = ""


    Public Event SendLetter_Click()
    ''' <summary>
    ''' Carries only the AbsolutePath of the clicked link; scheme, host and query string are
    ''' dropped.
    ''' </summary>
    Public Event Link_Clicked(url As String)

    ''' <summary>
    ''' InitializeComponent must run before any AddPage call, because every overload adds pages to
    ''' pvReports.
    ''' </summary>
    Public Sub New(sAppName As String)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        ' Add any initialization after the initializeComponent() call.
        mAppName = sAppName
        InitializeComponent()
        Me.Icon = Favicon
    End Sub

    ''' <summary>
    ''' Adds a tab for a ReportBase. The report loads from its URL when HtmlFileName exists on disk,
    ''' and from ReportHTML otherwise. The tab caption comes from GetPageText, so markup in
    ''' ReportTitle is stripped, while tp.Name keeps the raw title. A Nothing report is ignored and
    ''' no tab is added.
    ''' </summary>
    Public Sub AddPage(ByVal rb As ReportBase, Optional ByVal bShowSendLetterButton As Boolean = False)
        If rb Is Nothing Then Exit Sub
        Dim tp As New XtraTabPage
        Dim wb As New WebBrowser
        Dim sPageText As String = GetPageText(rb.ReportTitle)
        ' Every browser routes navigation through wb_Navigating, so link clicks raise Link_Clicked
        ' instead of leaving the report.
        AddHandler wb.Navigating, AddressOf wb_Navigating
        tp.Controls.Add(wb)
        mRB = rb 'retains the object from which the HTML is generated
        Dim oPage As New PageAttributes
        ' Uses Or, so both properties are read. The export buttons show if either one is
        ' non-empty; for example, an empty ReportHTML with a LocalFilePath set still shows them.
        Dim bShowExport As Boolean = (rb.ReportHTML <> "" Or rb.LocalFilePath <> "")
        oPage.rb = rb
        oPage.SendLetterButtonVisible = bShowSendLetterButton
        oPage.ExportToExcelButtonVisible = bShowExport
        oPage.ExportToPDFButtonVisible = bShowExport
        oPage.ExportToWebButtonVisible = ShowExportToWebButton(rb)
        ' The Tag is the only link between the tab and its report; every export and the
        ' button-visibility handler go through it.
        tp.Tag = oPage
        tp.Text = sPageText
        tp.Name = rb.ReportTitle
        tp.ShowCloseButton = DevExpress.Utils.DefaultBoolean.True
        pvReports.TabPages.Add(tp)
        wb.Location = New Point(0, 0)
        wb.Dock = DockStyle.Fill
        wb.BringToFront()

        'Create the settings that are used to decide how large of a report is viewable, and how large of one can be exported.
        Dim sMaxReportSize As String = Common_Objects.CommonFunctions.GetSetting("ReportViewer.MaxReportDisplaySizeInBytes")
        ' Any value of zero or less falls back to the constant, so a setting of 0 or -1 gives a
        ' display limit of 31426560 bytes.
        Dim mMaxReportDisplay As Long = xNullFunctions.lNull(sMaxReportSize, 0, True, Nothing)
        If mMaxReportDisplay <= 0 Then
            mMaxReportDisplay = mMaxReportDisplaySizeInBytes
        End If

        ' The export limit uses the same fallback: 0 or a negative value gives 1048576.
        Dim sMaxReportExportSIze As String = Common_Objects.CommonFunctions.GetSetting("ReportViewer.MaxReportExportSizeInBytes")
        Dim mMaxReportExport As Long = xNullFunctions.lNull(sMaxReportExportSIze, 0, True, Nothing)
        If mMaxReportExport <= 0 Then
            mMaxReportExport = mMaxReportExportSizeInBytes
        End If

        Dim mReportSize As Long
        ' Takes the file branch only when URL is set and HtmlFileName exists, and measures the
        ' file with FileLen in bytes. For example, a 40,000,000-byte file against the default
        ' limit of 31,426,560 triggers the Yes/No prompt.
        If mRB.URL IsNot Nothing AndAlso System.IO.File.Exists(mRB.HtmlFileName) Then
            'The report is an actual file.
            mReportSize = FileLen(mRB.HtmlFileName)
            If mReportSize >= mMaxReportDisplay Then
                Dim iResult As MsgBoxResult = MsgBox(mReportTooBigWarningString, MsgBoxStyle.YesNo, Title:="Report Preview")
                If iResult = MsgBoxResult.Yes Then
                    wb.Url = mRB.URL
                Else
                    wb.DocumentText = mReportTooBigString
                End If
            Else
                wb.Url = mRB.URL
            End If
        Else
            'The report isn't a file, but is present in the table as html.
            mReportSize = Len(mRB.ReportHTML)
            If mReportSize >= mMaxReportDisplay Then
                Dim iResult As MsgBoxResult = MsgBox(mReportTooBigWarningString, MsgBoxStyle.YesNo, Title:="Report Preview")
                If iResult = MsgBoxResult.Yes Then
                    wb.DocumentText = mRB.ReportHTML
                Else
                    wb.DocumentText = mReportTooBigString
                End If
            Else
                wb.DocumentText = mRB.ReportHTML
            End If
        End If


        ' Only this overload sets the flag. Each page keeps its own, which the PDF, portal and
        ' email exports read for the selected tab.
        oPage.UseWKHTML = (mReportSize >= mMaxReportExport)
        ' Navigation stays allowed so that link clicks raise Navigating and reach wb_Navigating.
        wb.AllowNavigation = True
        ' This overload keeps the browser's context menu; both HTML-string overloads turn it off.
        wb.IsWebBrowserContextMenuEnabled = True
        pvReports.SelectedTabPage = tp
        Me.WindowState = winState

    End Sub

    ''' <summary>
    ''' The HTML is wrapped in a GenericReportHolder so the tab carries a ReportBase for exports.
    ''' mRB is replaced only for Reconciliation reports, and the page's UseWKHTML stays False.
    ''' </summary>
    Public Sub AddPage(ByVal sHTML As String, ByVal rt As Enums.ReportTypes, ByVal sReportName As String)
        Dim tp As New XtraTabPage
        Dim wb As New WebBrowser
        AddHandler wb.Navigating, AddressOf wb_Navigating
        ' Built from the current connection values and gUsr, so the holder carries the signed-in
        ' user's context into later exports.
        Dim tmpReportBase As New Reports.GenericReportHolder(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), sReportName, sHTML)
        Dim oPage As New PageAttributes
        oPage.rb = tmpReportBase
        oPage.SendLetterButtonVisible = False
        ' The export buttons show for non-empty HTML or a LocalFilePath on the holder; an empty
        ' string with no file hides them.
        oPage.ExportToExcelButtonVisible = (sHTML <> "" Or tmpReportBase.LocalFilePath <> "")
        oPage.ExportToPDFButtonVisible = (sHTML <> "" Or tmpReportBase.LocalFilePath <> "")
        oPage.ExportToWebButtonVisible = ShowExportToWebButton(tmpReportBase)
        tp.Tag = oPage
        tp.Name = sReportName
        tp.Text = sReportName
        tp.ShowCloseButton = DevExpress.Utils.DefaultBoolean.True
        ' The tab is added to pvReports before the browser is placed on it, the reverse of the
        ' ReportBase overload. Both end with the browser filling the page.
        pvReports.TabPages.Add(tp)
        tp.Controls.Add(wb)
        wb.Location = New Point(0, 0)
        wb.Dock = DockStyle.Fill
        wb.BringToFront()
        mHTML = sHTML
        ' Only Reconciliation replaces mRB. Any other report type leaves mRB holding whatever an
        ' earlier call set.
        Select Case rt
            Case Enums.ReportTypes.Reconciliation
                mRB = New Reports.ReconciliationReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr))
                mRB.ReportHTML = mHTML
        End Select
        ' Unlike the ReportBase overload, there is no size check here; the HTML is loaded whatever
        ' its length.
        wb.DocumentText = mHTML
        wb.AllowNavigation = True
        wb.IsWebBrowserContextMenuEnabled = False
        pvReports.SelectedTabPage = tp
        Me.WindowState = winState

    End Sub

    ''' <summary>
    ''' Works like the three-argument overload, except the caller's ReportBase goes into the Tag, so
    ''' exports use that report while the browser shows sHTML. rb must not be Nothing, because
    ''' LocalFilePath is read from it directly. UseWKHTML stays False.
    ''' </summary>
    Public Sub AddPage(ByVal sHTML As String, ByVal rt As Enums.ReportTypes, ByVal sReportName As String, ByVal rb As ReportBase)
        Dim tp As New XtraTabPage
        Dim wb As New WebBrowser
        AddHandler wb.Navigating, AddressOf wb_Navigating
        tp.Name = sReportName
        tp.Text = sReportName
        Dim oPage As New PageAttributes
        oPage.rb = rb
        oPage.SendLetterButtonVisible = False
        oPage.ExportToExcelButtonVisible = (sHTML <> "" Or rb.LocalFilePath <> "")
        oPage.ExportToPDFButtonVisible = (sHTML <> "" Or rb.LocalFilePath <> "")
        oPage.ExportToWebButtonVisible = ShowExportToWebButton(rb)
        tp.Tag = oPage
        pvReports.TabPages.Add(tp)
        tp.Controls.Add(wb)
        tp.ShowCloseButton = DevExpress.Utils.DefaultBoolean.True
        wb.Location = New Point(0, 0)
        wb.Dock = DockStyle.Fill
        wb.BringToFront()
        mHTML = sHTML
        Select Case rt
            Case Enums.ReportTypes.Reconciliation
                mRB = New Reports.ReconciliationReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr))
                mRB.ReportHTML = mHTML
        End Select
        wb.DocumentText = mHTML
        wb.AllowNavigation = True
        wb.IsWebBrowserContextMenuEnabled = False
        pvReports.SelectedTabPage = tp
        Me.WindowState = winState
    End Sub

    ''' <summary>
    ''' Builds a tab caption from a title that may contain markup, one character at a time. Text
    ''' outside angle brackets is kept, and a closing bracket becomes a " - " separator unless it is
    ''' the last character or another tag follows at once. For example, "A&lt;br&gt;B" gives "A -
    ''' B", and "&lt;b&gt;Sales&lt;/b&gt;" gives " - Sales", which trims to "- Sales". Nothing
    ''' returns "".
    ''' </summary>
    Private Function GetPageText(ByVal txt As String) As String
        '1. Drop the text inside angle brackets
        '2. If more than 1 substring remains, separate them with a dash
        Dim sStr As String = ""
        Dim bInside As Boolean = False
        Dim sChar, sLastChar As String
        sLastChar = ""
        If txt Is Nothing Then Return ""
        For I As Integer = 0 To txt.Length - 1
            sChar = txt.Substring(I, 1)
            Select Case sChar
                Case "<"
                    If Not bInside Then
                        bInside = True
                    Else
                        ' A '<' directly after an opening '<' ends the tag state, and that second
                        ' '<' is kept as text, so "a<<b" gives "a<b".
                        If sLastChar = "<" Then
                            bInside = False
                        End If
                    End If
                Case ">"
                    ' Outside a tag, '>' is not special and is kept as literal text.
                    If bInside Then
                        'Find out if the string will be separated by a ">" being followed by a "<", if it is, a substring will begin
                        bInside = False
                        ' A '>' followed directly by '<' adds nothing, so adjacent tags such as
                        ' "</b><i>" do not produce a second separator.
                        If I < txt.Length - 1 Then
                            If txt.Substring(I + 1, 1) <> "<" Then
                                sChar = " - "
                            Else
                                sChar = ""
                            End If
                        Else
                            sChar = ""
                        End If
                    End If
            End Select
            If Not bInside Then
                sStr = sStr & sChar
            End If
            sLastChar = sChar
        Next
        'Now that we have it to the desired level, format a little
        sStr = sStr.Replace(" - - ", " - ")
        sStr = sStr.Trim(New Char() {" "c})
        Return sStr
    End Function

    ''' <summary>
    ''' Saves header, footer and margins to rKEY when it is set and bGotValue is True, then closes
    ''' the key and clears it so a later close writes nothing. Any exception is swallowed so the
    ''' form always closes.
    ''' </summary>
    Private Sub frmReportViewer_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If rKEY IsNot Nothing And bGotValue Then
                rKEY.SetValue("footer", footer)
                rKEY.SetValue("header", header)
                rKEY.SetValue("margin_bottom", margin_bottom)
                rKEY.SetValue("margin_left", margin_left)
                rKEY.SetValue("margin_right", margin_right)
                rKEY.SetValue("margin_top", margin_top)
                rKEY.Close()
                rKEY = Nothing
            End If
            ' Runs after the registry step in the same Try, so an exception from the writes skips
            ' this call.
            Functions.KillSRV()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Allows Export to Web only for a report with ClientID above 0 whose ToString, with every
    ''' "Reports." removed, is not in CommonFunctions.ReportExceptions. For example, "Reports.X" is
    ''' looked up as "X". And is used, so the list is checked even when ClientID is 0.
    ''' </summary>
    Private Function ShowExportToWebButton(ByVal rb As ReportBase) As Boolean
        If rb Is Nothing Then
            Return False
        Else
            Return rb.ClientID > 0 And Not Common_Objects.CommonFunctions.ReportExceptions.Contains(rb.ToString().Replace("Reports.", ""))
        End If
    End Function

    ''' <summary>
    ''' A Tag that is a bare ReportBase, or anything other than PageAttributes, gives False.
    ''' </summary>
    Private Function UseWKHTMLFor(ByVal tp As XtraTabPage) As Boolean
        Return TypeOf tp.Tag Is PageAttributes AndAlso CType(tp.Tag, PageAttributes).UseWKHTML
    End Function

    'monitors each new page navigated to by a webbrowser object
    'If the url is not blank (i.e. a user clicked on a link in the html being displayed),
    'the navigation is cancelled and the url is passed on through Link_Clicked.
    Private Sub wb_Navigating(sender As System.Object, e As WebBrowserNavigatingEventArgs)

        If e.Url.AbsoluteUri <> "about:blank" And Not e.Url.ToString.StartsWith("file") Then    'The second condition is added to avoid local file:/// links after the preceding condition was false, usually when focus was returnt to the report after open an email window

            RaiseEvent Link_Clicked(e.Url.AbsolutePath)
            ' Cancelling keeps the report in the browser. about:blank, which DocumentText loads,
            ' and file: URLs pass through.
            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' Each click assigns a new BackgroundWorker to the WithEvents field, which reattaches the
    ''' Handles methods. ShowDialog must follow RunWorkerAsync, because it does not return until
    ''' RunWorkerCompleted closes the dialog.
    ''' </summary>
    Private Sub btnExporttoExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExporttoExcel.Click
        btnExporttoExcel.Enabled = False

        mbwExportToExcel = New System.ComponentModel.BackgroundWorker()
        mbwExportToExcel.RunWorkerAsync()
        mPrgDlg.ShowDialog()
    End Sub

    Private WithEvents mbwExportToExcel As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Takes the report from the selected tab's Tag, whether that is a bare ReportBase or a
    ''' PageAttributes, and runs its Excel export. On failure it shows the error text that
    ''' RunExcelReport filled in. A tab without a Tag does nothing.
    ''' </summary>
    Private Sub mbwExportToExcel_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles mbwExportToExcel.DoWork
        Dim sErr As String = ""
        Dim tp As XtraTabPage = pvReports.SelectedTabPage
        If tp IsNot Nothing AndAlso tp.Tag IsNot Nothing Then
            Dim rb As ReportBase = Nothing
            If TypeOf tp.Tag Is ReportBase Then
                rb = tp.Tag
            ElseIf TypeOf tp.Tag Is PageAttributes Then
                rb = CType(tp.Tag, PageAttributes).rb
            End If
            If rb IsNot Nothing AndAlso Not rb.RunExcelReport(sErr) Then
                MsgBox(sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:=gBrandName)
            End If
        End If
    End Sub

    Private Sub mbwExportToExcel_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mbwExportToExcel.RunWorkerCompleted
        mPrgDlg.Close()
        btnExporttoExcel.Enabled = True
    End Sub

    ''' <summary>
    ''' Setting Cancel first means a caller that opened the viewer with ShowDialog gets Cancel back.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub bbiPRint_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPRint.ItemClick

        Try

            Dim tp As XtraTabPage = pvReports.SelectedTabPage
            If tp IsNot Nothing Then
                ' Controls(0) is the browser, because each AddPage adds it as the page's only
                ' control.
                Dim wb As WebBrowser = tp.Controls(0)

                wb.ShowPrintDialog()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
        End Try


    End Sub

    ''' <summary>
    ''' Preview is refused when the tab's report has both ReportHTML and LocalFilePath empty, and
    ''' the user is pointed to Print instead. A tab with no report in its Tag does nothing.
    ''' </summary>
    Private Sub bbiPrintPreview_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrintPreview.ItemClick

        Dim tp As XtraTabPage = pvReports.SelectedTabPage
        If tp IsNot Nothing Then
            Dim rb As ReportBase = Nothing
            If TypeOf tp.Tag Is ReportBase Then
                rb = tp.Tag
            ElseIf TypeOf tp.Tag Is PageAttributes Then
                rb = CType(tp.Tag, PageAttributes).rb
            End If
            If rb IsNot Nothing Then
                If rb.ReportHTML = "" And rb.LocalFilePath = "" Then
                    MsgBox("Print preview is not available for this report. Please select the Print button instead.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:="Print Preview Not Available")
                    Exit Sub
                End If
                Dim wb As WebBrowser = tp.Controls(0)
                wb.ShowPrintPreviewDialog()
            End If
        End If
    End Sub

    Private Sub bbiPrintSetup_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrintSetup.ItemClick
        Dim tp As XtraTabPage = pvReports.SelectedTabPage
        If tp IsNot Nothing Then
            Dim wb As WebBrowser = tp.Controls(0)
            wb.ShowPageSetupDialog()
        End If
    End Sub

    Private Sub btnSendLetter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSendLetter.Click
        RaiseEvent SendLetter_Click()      'the main window handles this event
    End Sub

    ''' <summary>
    ''' Prints every tab in tab order without a dialog. An exception stops the loop, so the
    ''' remaining tabs are not printed, and its message is shown.
    ''' </summary>
    Private Sub bbiPrintAll_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrintAll.ItemClick
        Try
            For Each tp As XtraTabPage In pvReports.TabPages
                Dim wb As WebBrowser = tp.Controls(0)
                wb.Print()
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub frmSuperReportViewer_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub


    ''' <summary>
    ''' Minimized is never stored, so winState is always Normal or Maximized when AddPage reapplies
    ''' it.
    ''' </summary>
    Private Sub frmSuperReportViewer_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        If Me.WindowState <> Windows.Forms.FormWindowState.Minimized Then
            winState = Me.WindowState
        End If
    End Sub

    ''' <summary>
    ''' Same worker pattern as the Excel export, using its own worker and the shared progress
    ''' dialog.
    ''' </summary>
    Private Sub btnExportToPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportToPDF.Click
        btnExportToPDF.Enabled = False

        mbwExportToPdf = New System.ComponentModel.BackgroundWorker()
        mbwExportToPdf.RunWorkerAsync()
        mPrgDlg.ShowDialog()
    End Sub

    Private WithEvents mbwExportToPdf As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Converts the selected tab's report to PDF, using that tab's UseWKHTML flag, and opens the
    ''' result. If conversion fails, the error text is shown and nothing opens. With no tab
    ''' selected, reading tp.Tag throws and the Catch shows the message.
    ''' </summary>
    Private Sub mbwExportToPDF_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles mbwExportToPdf.DoWork
        Try
            Dim sErr As String = ""
            Dim tp As XtraTabPage
            Dim rb As ReportBase = Nothing
            tp = pvReports.SelectedTabPage
            Dim rbLocal As ReportBase = Nothing
            If TypeOf tp.Tag Is ReportBase Then
                rbLocal = tp.Tag
            ElseIf TypeOf tp.Tag Is PageAttributes Then
                rbLocal = CType(tp.Tag, PageAttributes).rb
            End If
            If rbLocal IsNot Nothing Then
                rb = rbLocal
                Dim prg As New MassReportGenerator
                Dim sFilePath As String = ""
                If Not prg.ConvertReportToPDF(sFilePath, rb, sErr, True, UseWKHTMLFor(tp)) Then
                    MsgBox(sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Title:=gBrandName)
                    Exit Sub
                End If
                ' sFilePath was filled by ConvertReportToPDF; Process.Start opens it with the
                ' program registered for its extension.
                Process.Start(New ProcessStartInfo(sFilePath))

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:=gBrandName)
        End Try
    End Sub

    Private Sub mbwExportToPDF_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mbwExportToPdf.RunWorkerCompleted
        mPrgDlg.Close()
        btnExportToPDF.Enabled = True
    End Sub

    Private Sub btnExportToWeb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportToWeb.Click
        btnExportToWeb.Enabled = False

        mbwExportToWeb = New System.ComponentModel.BackgroundWorker()

        mbwExportToWeb.RunWorkerAsync()
        mPrgDlg.ShowDialog()
    End Sub

    Private WithEvents mbwExportToWeb As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Publishes the selected tab's report to the client's portal. It requires a ClientID and asks
    ''' ValidateExportToWebUsage whether the current user may export for that client. It reuses
    ''' HtmlFileName when that already ends in .pdf and converts otherwise. It then asks on the UI
    ''' thread for a folder and title, stores the file as a Document, and links it with
    ''' SaveWebDocRecord.
    ''' </summary>
    Private Sub mbwExportToWeb_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles mbwExportToWeb.DoWork
        Dim sErr As String = ""
        Dim sFilePath As String = ""
        Dim tp As XtraTabPage
        Dim rb As ReportBase = Nothing
        Dim sSQL As String = ""

        Try
            tp = pvReports.SelectedTabPage
            Dim rbLocal As ReportBase = Nothing
            If TypeOf tp.Tag Is ReportBase Then
                rbLocal = tp.Tag
            ElseIf TypeOf tp.Tag Is PageAttributes Then
                rbLocal = CType(tp.Tag, PageAttributes).rb
            End If

            If rbLocal IsNot Nothing Then
                rb = rbLocal
                ' A ClientID of 0 stops here, before any database call.
                If rb.ClientID = 0 Then
                    MsgBox("This report does not have a context to a specific Client and therefore cannot be exported to the web in this fashion.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:="Unable to Export")
                    Exit Sub
                End If
                Dim bAuthorized As Boolean = False
                sSQL = "EXEC ValidateExportToWebUsage " & xNullFunctions.iNull(rb.ClientID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
                ' bAuthorized starts False, so the export is refused unless SelectScalarObject
                ' sets it to True.
                Globals.DT.SelectScalarObject(sSQL, bAuthorized, "b", sErr)
                If Not bAuthorized Then
                    MsgBox("You are not authorized to use this feature.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:="Export to Portal Not Authorized")
                    Exit Sub

                End If
                Dim prg As New MassReportGenerator
                ' A file already ending in .pdf, in any letter case, is uploaded as it is;
                ' otherwise the converted copy's path is used.
                If Not rb.HtmlFileName.EndsWith(".pdf", StringComparison.InvariantCultureIgnoreCase) Then
                    If Not prg.ConvertReportToPDF(sFilePath, rb, sErr, True, UseWKHTMLFor(tp)) Then
                        MsgBox(sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Title:=gBrandName)
                        Exit Sub
                    End If
                Else
                    sFilePath = rb.HtmlFileName
                End If
            End If

        Catch ex As Exception
            ' Any failure above exits before the folder dialog, so nothing is saved.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:=gBrandName)
            Exit Sub
        End Try

        'Selected the folder to upload to
        Dim fld As frmCaliberWebFolder = Nothing
        ' DoWork runs on a worker thread, so the folder form is created and shown on the UI thread
        ' through Invoke, owned by mPrgDlg so it sits above the progress dialog. fld is captured
        ' by the lambda and read after Invoke returns.
        Dim dr As Windows.Forms.DialogResult = CType(Me.Invoke(New Func(Of Windows.Forms.DialogResult)(Function()
                                                                                                          fld = New frmCaliberWebFolder(rb.ClientID, rb.ClientName, rb.ReportTitle)
                                                                                                          Return fld.ShowDialog(mPrgDlg)
                                                                                                      End Function)), Windows.Forms.DialogResult)
        If dr = Windows.Forms.DialogResult.OK Then
            Dim iCatID As Integer = fld.WebCategoryID
            Dim sDocTitle As String = fld.DocumentTitle
            Dim sStrDir As String = fld.Folder
            Dim bResale As Boolean = fld.Resale
            'Store the Document
            Dim doc As New Document()
            doc.AddedBy = gUsr.DisplayFL
            ' The whole PDF is read into memory and stored in Bin, alongside its path.
            doc.Bin = File.ReadAllBytes(sFilePath)
            doc.CreatedBy = gUsr.RefID
            doc.DisplayOnWeb = True
            doc.DocPath = sFilePath
            doc.DocTitle = sDocTitle
            doc.Extension = ".pdf"
            doc.ItemType = Enums.ObjectTypes.Client
            doc.ItemID = rb.ClientID
            doc.State = Enums.ObjectStates.Active
            ' UniqueName is the text after the last backslash, so "dir\r1.pdf" gives "r1.pdf". A
            ' path with no backslash is used whole, because LastIndexOf returns -1.
            doc.UniqueName = sFilePath.Substring(sFilePath.LastIndexOf("\") + 1)
            doc.UploadDate = Now
            doc.WebCategoryID = iCatID
            ' The web record is written only after Save succeeds, and it uses doc.ID as read after
            ' Save.
            If doc.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), sErr) Then
                'Save the web doc info now
                '@DocID int, 
                '@ClientID int, 
                '@WebCategoryID int,
                '@Resale bit
                sSQL = "EXEC SaveWebDocRecord " & xNullFunctions.iNull(doc.ID, 1, True) & ", " & xNullFunctions.iNull(rb.ClientID, 1, True) & ", " & xNullFunctions.iNull(iCatID, 1, True) & ", " & xNullFunctions.bNull(bResale, 1, True)
                ' Cleared so that any message afterwards comes only from ExecuteSQL.
                sErr = ""
                Globals.DT.ExecuteSQL(sSQL, sErr, Nothing)
                If sErr <> "" Then MsgBox(sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:=gBrandName)
            Else
                MsgBox(sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:=gBrandName)
            End If

        End If

    End Sub

    Private Sub mbwExportToWeb_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mbwExportToWeb.RunWorkerCompleted
        mPrgDlg.Close()
        btnExportToWeb.Enabled = True
    End Sub

    ''' <summary>
    ''' Removes only the page whose close button was clicked; mRB and mHTML are not changed.
    ''' </summary>
    Private Sub pvReports_CloseButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles pvReports.CloseButtonClick
        Dim tp As XtraTabPage = CType(CType(e, DevExpress.XtraTab.ViewInfo.ClosePageButtonEventArgs).Page, XtraTabPage)
        pvReports.TabPages.Remove(tp)

    End Sub

    ''' <summary>
    ''' Copies the selected tab's flags to the toolbar. With no tab, or a Tag that is not
    ''' PageAttributes, the buttons keep whatever the previous tab set. The Email button has no flag
    ''' and is not changed here.
    ''' </summary>
    Private Sub pvReports_SelectedTabPageChanged(sender As Object, e As EventArgs) Handles pvReports.SelectedPageChanged
        Dim tp As XtraTabPage = Me.pvReports.SelectedTabPage
        If tp IsNot Nothing AndAlso TypeOf tp.Tag Is PageAttributes Then
            Dim pg As PageAttributes = tp.Tag
            btnSendLetter.Visible = pg.SendLetterButtonVisible
            btnExportToPDF.Visible = pg.ExportToPDFButtonVisible
            btnExporttoExcel.Visible = pg.ExportToExcelButtonVisible
            btnExportToWeb.Visible = pg.ExportToWebButtonVisible
        End If
    End Sub

    Private Sub btnEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEmail.Click
        btnEmail.Enabled = False

        mbwExportToEmail = New System.ComponentModel.BackgroundWorker()
        mbwExportToEmail.RunWorkerAsync()
        mPrgDlg.ShowDialog()
    End Sub

    Private WithEvents mbwExportToEmail As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Builds a PDF the same way as the portal export, then writes an .eml draft with the PDF
    ''' attached and opens it with the default handler for that extension. The sender address comes
    ''' from the saved settings. When it is empty, the user is asked once and a non-empty answer is
    ''' saved. Failures are reported by message box.
    ''' </summary>
    Private Sub mbwExportToEmail_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles mbwExportToEmail.DoWork
        Dim bAttachmentRestrictionOnEmail As Boolean = False
        Try
            Try
                Dim sErr As String = ""
                Dim tp As XtraTabPage
                Dim rb As ReportBase = Nothing
                tp = pvReports.SelectedTabPage
                Dim rbLocal As ReportBase = Nothing
                If TypeOf tp.Tag Is ReportBase Then
                    rbLocal = tp.Tag
                ElseIf TypeOf tp.Tag Is PageAttributes Then
                    rbLocal = CType(tp.Tag, PageAttributes).rb
                End If
                If rbLocal IsNot Nothing Then
                    rb = rbLocal
                    Dim prg As New MassReportGenerator
                    Dim sFilePath As String = ""
                    If Not rb.HtmlFileName.EndsWith(".pdf", StringComparison.InvariantCultureIgnoreCase) Then
                        If Not prg.ConvertReportToPDF(sFilePath, rb, sErr, True, UseWKHTMLFor(tp)) Then
                            MsgBox(sErr, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Title:=gBrandName)
                            Exit Sub
                        End If
                    Else
                        sFilePath = rb.HtmlFileName
                    End If

                    ' Reads the settings file on first use; later calls keep the copy already in
                    ' memory.
                    LoadSettings()

                    Dim cpams As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr)
                    Dim tmpUser As New User
                    If Not (EmailLibrary.Email.IsEmailBeta(cpams) And bAttachmentRestrictionOnEmail) Then
                        Dim sFromEmail As String = ""
                        If mFRVSettings IsNot Nothing Then sFromEmail = mFRVSettings.FromEmail
                        If sFromEmail = "" Then
                            ' An empty answer or Cancel ends the export without an email.
                            Dim sTmp As String = InputBox("Enter email to send report from.", "Enter Email Address")
                            If sTmp <> "" Then
                                sFromEmail = sTmp
                                If mFRVSettings Is Nothing Then mFRVSettings = New SRVSettings
                                mFRVSettings.FromEmail = sFromEmail
                                SaveSettings()
                            Else
                                Exit Sub
                            End If
                        End If
                        ' Using disposes the message and its attachment after the .eml is written,
                        ' which releases the PDF file.
                        Using eml As MailMessage = New MailMessage()
                        ' MailAddress throws on a malformed address, and the inner Catch reports
                        ' it.
                        eml.From = New MailAddress(sFromEmail)
                        Dim sSubject As String = "Report"
                        Try
                            ' Falls back to "Report" when ReportName is empty or reading it
                            ' throws.
                            sSubject = rb.ReportName
                            If sSubject = "" Then sSubject = "Report"
                        Catch ex As Exception

                        End Try
                        eml.Subject = sSubject
                        eml.IsBodyHtml = False
                        eml.Body = ""
                        eml.Attachments.Add(New Attachment(sFilePath))
                        ' If tmpEmail.eml cannot be deleted, for example because a mail client
                        ' still has it open, the loop tries tmpEmail[1].eml, tmpEmail[2].eml and
                        ' so on until a name is absent or deletable.
                        Dim sEmlPath As String = gUserSettingsPath & "tmpEmail.eml"
                        Dim iIdx As Integer = 0
                        Dim bTryAgain = True
                        While bTryAgain
                            Try
                                If File.Exists(sEmlPath) Then File.Delete(sEmlPath)
                                bTryAgain = False
                            Catch ex As Exception
                                iIdx += 1
                                sEmlPath = gUserSettingsPath & "tmpEmail[" & iIdx.ToString & "].eml"
                            End Try

                        End While

                        'Save the message with the attachment and open it in the default email program
                        MailUtility.Save(eml, sEmlPath, True)
                        ' Hands the .eml to the program registered for that extension, which opens
                        ' it as a draft.
                        Process.Start(sEmlPath)
                        End Using
                    End If
                End If

            Catch sysEx As System.Exception
                MsgBox(sysEx.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:=gBrandName)

            End Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub mbwExportToEmail_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles mbwExportToEmail.RunWorkerCompleted
        mPrgDlg.Close()
        btnEmail.Enabled = True
    End Sub


    ''' <summary>
    ''' Filled lazily by LoadSettings, or created on demand before saving; it holds only the sender
    ''' address.
    ''' </summary>
    Private mFRVSettings As SRVSettings = Nothing

    ''' <summary>
    ''' Serialized as a whole to fsrvettings.bin in the user settings path. The binder matches on
    ''' FullName, so renaming or moving this class would make existing files unreadable.
    ''' </summary>
    <Serializable()>
    Private Class SRVSettings
        Public Sub New()
            mFromEmailAddress = ""
        End Sub
        Private mFromEmailAddress As String
        Public Property FromEmail As String
            Get
                Return mFromEmailAddress
            End Get
            Set(value As String)
                mFromEmailAddress = value
            End Set
        End Property
    End Class

    'Only allows the settings class to be read back from the settings file
    Private NotInheritable Class SRVSettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' Accepts only the SRVSettings full type name and ignores the assembly name. Any other
        ''' type in the stream throws SerializationException, which LoadSettings catches.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            If typeName = GetType(SRVSettings).FullName Then Return GetType(SRVSettings)
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in the settings file.")
        End Function
    End Class

    ''' <summary>
    ''' Reads the file only while mFRVSettings is Nothing. A missing file gives a fresh empty
    ''' instance. A file that fails to open or deserialize leaves it Nothing, and callers then
    ''' create one when they need to save.
    ''' </summary>
    Private Sub LoadSettings()
        If mFRVSettings Is Nothing Then
            If File.Exists(gUserSettingsPath & "fsrvettings.bin") = True Then
                'the settings file is present
                Dim fs As FileStream = Nothing
                Dim bf As New BinaryFormatter()
                bf.Binder = New SRVSettingsBinder()
                Try
                    fs = New FileStream(gUserSettingsPath & "fsrvettings.bin", FileMode.Open)
                    mFRVSettings = bf.Deserialize(fs)
                    fs.Flush()
                    fs.Close()
                Catch ex As Exception
                    'something bad happeded
                    If fs IsNot Nothing Then
                        fs.Flush()
                        fs.Close()
                    End If
                End Try

            Else 'settings file doesn't exist
                mFRVSettings = New SRVSettings

            End If

        End If

    End Sub

    ''' <summary>
    ''' FileMode.Create overwrites the whole file. Any error, such as an unwritable settings path,
    ''' is swallowed, so the address then lives only in memory for this form.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If mFRVSettings Is Nothing Then mFRVSettings = New SRVSettings

            Dim fs As New FileStream(gUserSettingsPath & "fsrvettings.bin", FileMode.Create)
            Dim bf As New BinaryFormatter()
            Try
                bf.Serialize(fs, mFRVSettings)
            Finally
                fs.Close()
            End Try
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lets the user change the saved sender address. The prompt starts with the current value, and
    ''' an empty answer or Cancel keeps it.
    ''' </summary>
    Private Sub bbiOptions_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOptions.ItemClick
        LoadSettings()
        Dim sFromEmail As String = ""
        If mFRVSettings IsNot Nothing Then sFromEmail = mFRVSettings.FromEmail
        Dim sTmp As String = InputBox("Enter email to send report from.", "Enter Email Address", sFromEmail)
        If sTmp <> "" Then
            sFromEmail = sTmp
            If mFRVSettings Is Nothing Then mFRVSettings = New SRVSettings
            mFRVSettings.FromEmail = sFromEmail
            SaveSettings()
        End If
    End Sub
End Class
