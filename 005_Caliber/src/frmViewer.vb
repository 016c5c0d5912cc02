' Shows a report held in the wbMain browser and lets the user print it, preview it, set up the
' page, or export it. Reports export to PDF, except when the title is "Sign-in Sheet", which
' exports to Excel. The PDF path reads the browser's page-setup header and footer from the
' registry and rewrites their codes through SetHeaderFooter. It then converts the page HTML with
' EO.Pdf and draws each picture element over its hidden image at the laid-out position. The Excel
' path writes the HTML to a file, has Excel open it and resave it as a workbook, launches the
' result, and tsbExcel_Click shows any error message it returns.
Imports System
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security
Imports Microsoft.Win32
Imports EO.Pdf
Imports EO.Pdf.Acm
Imports Microsoft.Office.Interop.Excel
Imports Padding = EO.Pdf.Acm.AcmPadding
Imports Content = EO.Pdf.Acm.AcmContent
Imports Image = System.Drawing.Image
Imports PageLayout = EO.Pdf.Acm.AcmPageLayout
Imports Render = EO.Pdf.Acm.AcmRender
Imports HTMLConverter = EO.Pdf.HtmlToPdf
Imports HTMLConverterOptions = EO.Pdf.HtmlToPdfOptions
Imports HTMLResults = EO.Pdf.HtmlToPdfResult
Imports AlmeVo
Imports SharedObjects
Imports StaticObjects.Classes

Public Class frmViewer
    ''' <summary>
    ''' header and footer are reset and refilled from the registry on every PDF export, so nothing
    ''' carries over from an earlier export.
    ''' </summary>
    Private footer As String = ""
    Private header As String = ""
    Private htm As String = ""
    Private mTitle As String = "Report Viewer"
	Sub New(ByVal title As String)
		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		Me.Icon = SharedObjects.Globals.Favicon
		mTitle = title
		Me.Text = "Report Viewer - " & mTitle
		' Exactly one export button is shown: Excel for the title "Sign-in Sheet", PDF for any
		' other title.
		tsbPDF.Visible = mTitle <> "Sign-in Sheet"
		tsbExcel.Visible = mTitle = "Sign-in Sheet"
	End Sub
	Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        wbMain.ShowPrintDialog()
    End Sub
    Private Sub tsbReprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPreview.Click
        wbMain.ShowPrintPreviewDialog()
    End Sub
    Private Sub tsbPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPageSetup.Click
        wbMain.ShowPageSetupDialog()
    End Sub

	Private Sub tsbPDF_Click(sender As Object, e As EventArgs) Handles tsbPDF.Click
        sfd.FileName = mTitle.Replace(" ", "_") & ".pdf"

        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim strPDFFile As String = sfd.FileName

			EO.Pdf.Runtime.AddLicense("YOUR_EO_PDF_LICENSE_KEY")
            Dim imgs As New System.Collections.Generic.List(Of Image)
            Try
                ' The current user's page setup is tried first, with the machine-wide key opened
                ' read-only as fallback; if neither exists, header and footer stay empty.
                Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)
                If key Is Nothing Then
                    key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", False)
                End If
                footer = ""
                header = ""
                If key IsNot Nothing Then
                    Try
                        footer = CStr(key.GetValue("footer", ""))
                        header = CStr(key.GetValue("header", ""))
                    Finally
                        key.Close()
                        key.Dispose()
                    End Try
                End If
                ' ByRef lets SetHeaderFooter rewrite footer and header in place before they are
                ' handed to the converter.
                SetHeaderFooter(footer)
                SetHeaderFooter(header)
                Dim doc As PdfDocument = New PdfDocument()
                ' Images are hidden rather than removed, so they still take their space in the
                ' layout; their positions are used below to draw the real pictures on top.
                htm = "<html><style>img {visibility: hidden; page-break-inside: avoid;}</style><body>" & wbMain.DocumentText & "</body></html>"
                ' 11 by 8.5 inches, a landscape letter page.
                HTMLConverter.Options.PageSize = New SizeF(11, 8.5)
                HTMLConverter.Options.FooterHtmlFormat = footer
                HTMLConverter.Options.HeaderHtmlFormat = header
                Dim r As HTMLResults = HTMLConverter.ConvertHtml(htm, doc)
                Dim endLoop As Boolean = False
                Dim pk As Integer = 0
                ' Picture elements are expected with ids pic0, pic1 and so on; the loop stops at
                ' the first missing id, so a gap in the numbering skips every later picture.
                Do
                    Dim pic As HtmlElement = r.HtmlDocument.GetElementById("pic" & pk)
                    If Not pic Is Nothing Then
                        Dim origImg As Image = Image.FromFile(pic.Src.Replace("file://", ""))
                        imgs.Add(origImg)
                        Dim img As New AcmImage(origImg)
                        img.Style.Width = pic.Size.Width
                        img.Style.Height = pic.Size.Height
                        Dim blk As New AcmBlock(img)
                        blk.Style.Left = pic.Location.X
                        blk.Style.Top = pic.Location.Y
                        ' Each picture is drawn on the page where the converter placed its
                        ' element, with zero padding so the element's Left and Top are used as
                        ' they are.
                        Dim r2 As New Render(pic.Location.Page, 0, New PageLayout() {New PageLayout(New AcmPadding(0))})
                        r2.Render(blk)
                        pk += 1
                    Else
                        endLoop = True
                    End If
                Loop Until endLoop
                doc.Save(strPDFFile)
                If (System.IO.File.Exists(strPDFFile)) Then
                    Process.Start(strPDFFile)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error Generating PDF File")
            Finally
                ' Loaded images are disposed only here, after Save, and also when an error cuts
                ' the export short.
                For Each loadedImg As Image In imgs
                    loadedImg.Dispose()
                Next
            End Try
        End If
	End Sub

    Private Sub On_BeforeRenderPage(sender As Object, e As PdfPageEventArgs)

	End Sub

	Private Sub On_AfterRenderPage(sender As Object, e As PdfPageEventArgs)

	End Sub

    ''' <summary>
    ''' Maps browser page-setup codes to EO.Pdf text, e.g. "Page &amp;p of &amp;P" becomes "Page
    ''' {page_number} of {total_pages}". Replace is case-sensitive, so &amp;p and &amp;P, &amp;T and
    ''' &amp;t, and &amp;D and &amp;d each map differently. Time and date codes are fixed at the
    ''' moment of export.
    ''' </summary>
    Private Sub SetHeaderFooter(ByRef str As String)
        str = str.Replace("&p", "{page_number}")
        str = str.Replace("&P", "{total_pages}")
        str = str.Replace("&b", vbCrLf)
        str = str.Replace("&T", Format(DateTime.Now, "HH:mm"))
        str = str.Replace("&D", DateTime.Today.ToShortDateString)
        str = str.Replace("&d", DateTime.Today.ToLongDateString)
        str = str.Replace("&t", DateTime.Now.ToShortTimeString)
	End Sub

	Private Function ExportToExcel(ByRef erMsg As String) As Boolean
        Try
            Dim FileExt As String = ""
            Dim str As String = Me.wbMain.DocumentText
            Dim saveLocF As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\"

            ' If the directory does not exist, create it
            If Directory.Exists(saveLocF) = False Then
                Directory.CreateDirectory(saveLocF)
            End If

            ' Parts are joined without separators or padding, e.g. month 3, hour 9, minute 5 and
            ' second 7 give signsheet3, then the year, then 957, then the user's RefID.
            Dim file As String = "signsheet" & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & SharedObjects.Globals.gUsr.RefID
            If str <> "" Then
                Dim myFileStream As FileStream = New FileStream(saveLocF & file & ".htm", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                Dim mySW As StreamWriter = New StreamWriter(myFileStream)
                mySW.Write(str)
                mySW.Flush()
                mySW.Close()
                mySW.Dispose()
            End If


            Dim m_xlApp As Application = New Application
            m_xlApp.DisplayAlerts = False
            Dim m_xlWorkBooks As Workbooks = m_xlApp.Workbooks
            Dim m_xlWorkBook As Workbook
            ' With no document text no .htm file was written, so the export stops here with a
            ' message instead of opening a file.
            If str <> "" Then
                m_xlWorkBook = m_xlWorkBooks.OpenXML(saveLocF & file & ".htm")
            Else
                erMsg = "Nothing to export."
                Return False
            End If
            Dim m_xlWorkSheet As Worksheet = m_xlWorkBook.Worksheets.[Item](1)
            m_xlWorkSheet.UsedRange.EntireColumn.AutoFit()
            Dim xFile As String = ""
            ' Versions 12.0 and 14.0, or any version above 14 as read through
            ' xNullFunctions.iNull, get the .xlsx format; older versions get .xls.
            If m_xlApp.Version = "12.0" Or m_xlApp.Version = "14.0" Or xNullFunctions.iNull(m_xlApp.Version, 0, True) > 14 Then
                FileExt = ".xlsx"
                xFile = saveLocF & file & FileExt
                Try
                    m_xlWorkSheet.SaveAs(xFile, Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook) ' 12.0 or later formats
                Catch ex As Exception
                End Try
            Else
                FileExt = ".xls"
                xFile = saveLocF & file & FileExt
                Try
                    m_xlWorkSheet.SaveAs(xFile, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel9795)
                Catch ex As Exception
                End Try
            End If
            m_xlWorkBook.Close()
            m_xlWorkBooks.Close()
            m_xlApp.Quit()
            m_xlApp = Nothing
            Common_Objects.Globals.releaseObject(m_xlApp)
            ' Opens the saved workbook with whatever program the shell associates with its
            ' extension.
            Dim pInto As ProcessStartInfo = New ProcessStartInfo(xFile)
            Process.Start(pInto)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
	End Function

	Private Sub tsbExcel_Click(sender As Object, e As EventArgs) Handles tsbExcel.Click
        Dim erMsg As String = ""
        ' ExportToExcel returns False with erMsg set when it fails; the message is shown under the
        ' brand name.
        If Not ExportToExcel(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
	End Sub
End Class
