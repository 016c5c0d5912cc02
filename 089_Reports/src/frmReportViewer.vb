' Shows report HTML in an embedded web browser, with print, print preview, page setup, Excel
' export and an optional send-letter button. Both constructors fill mHTML, which the Load handler
' loads into the browser, and mRB holds the ReportBase that Excel export runs on. The send-letter
' button only raises an event for the owning code to handle. On closing, the header, footer and
' margin values are written to the registry key if one is open and bGotValue is set.
Imports CommonClasses
Imports CaliberData
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Public Class frmReportViewer
    Dim mHTML As String = ""
    ''' <summary>
    ''' Stays Nothing when the HTML constructor gets any report type other than reconciliation,
    ''' which is why the export handler checks it first.
    ''' </summary>
    Dim mRB As ReportBase = Nothing
    Dim rKEY As RegistryKey = Nothing
    Dim footer As String = ""
    Dim header As String = ""
    ''' <summary>
    ''' These margins, with header and footer, are the values FormClosing writes to the registry.
    ''' </summary>
    Dim margin_bottom As Decimal = 0.75D
    Dim margin_left As Decimal = 0.75D
    Dim margin_right As Decimal = 0.75D
    Dim margin_top As Decimal = 0.75D
    ''' <summary>
    ''' FormClosing writes the stored values only when this is True and rKEY is set.
    ''' </summary>
    Dim bGotValue As Boolean = False
    ''' <summary>
    ''' Raised by the send-letter button.
    ''' </summary>
    Public Event SendLetter_Click()
    ''' <summary>
    ''' Takes the HTML from the report object. The send-letter button stays hidden unless asked for,
    ''' and Excel export is always offered.
    ''' </summary>
    Sub New(ByVal rb As ReportBase, Optional ByVal bShowSendLetterButton As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mRB = rb
        mHTML = mRB.ReportHTML
        btnSendLetter.Visible = bShowSendLetterButton

        btnExporttoExcel.Visible = True

    End Sub
    ''' <summary>
    ''' Only the Reconcilation type gets a ReportBase, built from the global connection settings and
    ''' given the same HTML. Any other type hides export and leaves mRB Nothing.
    ''' </summary>
    Sub New(sHTML As String, rt As AlmeVo.Enums.ReportTypes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mHTML = sHTML
        Select Case rt
            Case AlmeVo.Enums.ReportTypes.Reconcilation
                mRB = New ReconciliationReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                mRB.ReportHTML = mHTML
                btnExporttoExcel.Visible = True
            Case Else
                btnExporttoExcel.Visible = False
        End Select

    End Sub
    ''' <summary>
    ''' Exceptions are swallowed, so a registry failure never stops the form closing. The key is
    ''' closed and cleared after writing, so a later closing event writes nothing.
    ''' </summary>
    Private Sub frmReportViewer_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not rKEY Is Nothing And bGotValue = True Then
                rKEY.SetValue("footer", footer)
                rKEY.SetValue("header", header)
                rKEY.SetValue("margin_bottom", margin_bottom)
                rKEY.SetValue("margin_left", margin_left)
                rKEY.SetValue("margin_right", margin_right)
                rKEY.SetValue("margin_top", margin_top)
                rKEY.Close()
                rKEY = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Navigation is turned off after the report text is assigned, and the browser's own context
    ''' menu is hidden.
    ''' </summary>
    Private Sub frmReportViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        wbMain.DocumentText = mHTML
        wbMain.AllowNavigation = False
        wbMain.IsWebBrowserContextMenuEnabled = False

    End Sub
    Private Sub wbMain_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMain.DocumentCompleted

    End Sub
    Private Sub wbMain_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles wbMain.Navigated
    End Sub
    Private Sub wbMain_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles wbMain.Navigating
    End Sub
    Private Sub btnExporttoExcel_Click(sender As Object, e As EventArgs) Handles btnExporttoExcel.Click
        Dim mMsg As String = ""
        If mRB IsNot Nothing Then
            ' On failure RunExcelReport returns False and leaves its message in mMsg, which is
            ' shown here.
            If mRB.RunExcelReport(mMsg) = False Then
                MsgBox(mMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Cancel tells a caller that showed the form modally that it was dismissed.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        Try
            ' Any error from the print dialog is shown in a message box under the brand name.
            wbMain.ShowPrintDialog()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try


    End Sub
    Private Sub tsbPrintPreview_Click(sender As Object, e As EventArgs) Handles tsbPrintPreview.Click
        wbMain.ShowPrintPreviewDialog()

    End Sub
    Private Sub tsbPrintSetup_Click(sender As Object, e As EventArgs) Handles tsbPrintSetup.Click
        wbMain.ShowPageSetupDialog()
    End Sub
    Private Sub btnSendLetter_Click(sender As Object, e As EventArgs) Handles btnSendLetter.Click
        RaiseEvent SendLetter_Click()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
    End Sub
End Class
