' Two overloads turn a report's URL or HTML into a PDF file and return the chosen path through the
' ByRef sFilePath. Each one first picks a target name: either the one from
' GenerateUserFriendlyReportName or a timestamp name ending in gUsr.RefID. It then sets the static
' EO.Pdf.HtmlToPdf.Options (header and footer from the class fields, Letter page size, output
' area), converts and saves. Because those options are process-wide, every call sets them again
' before converting. Conversion errors come back as erMsg with False, while anything escaping that
' is logged and rethrown.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing
Imports Reports
Imports CommonClasses
Imports CommonObjects
Imports CaliberData
Imports ControlsLib
Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices
Imports StaticObjects.Classes.UnifiedUserSettingsPath
Imports SharedObjects.Globals
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports LoggingService

Partial Public Class MassReportGenerator
    Implements IDisposable

    ''' <summary>
    ''' Writes into the Reports folder under gUnifiedUserSettingsPath. bUseWKHTML switches from the
    ''' EO.Pdf converter to WKHTMLPDFConverter, and bUserFriendly asks for a readable file name
    ''' instead of the timestamp name.
    ''' </summary>
    Public Function ConvertReportToPDF(ByRef sFilePath As String, ByVal rb As ReportBase, ByRef erMsg As String, Optional bUserFriendly As Boolean = False, Optional bUseWKHTML As Boolean = False) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", True)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim report As EO.Pdf.PdfDocument

                ' Creating the folder first keeps Save and the converters from failing on a
                ' missing directory.
                If Not Directory.Exists(gUnifiedUserSettingsPath & "Reports") Then
                    Directory.CreateDirectory(gUnifiedUserSettingsPath & "Reports")
                End If

                If Not bUserFriendly Then
                    ' Day, month, year, hour, minute, second, millisecond, Ticks and RefID are
                    ' joined without separators, and Ticks makes two calls unlikely to produce the
                    ' same name. Any older file at that path is deleted so Save writes a fresh
                    ' one.
                    sFilePath = gUnifiedUserSettingsPath & "Reports\report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
                    If IO.File.Exists(sFilePath) Then
                        IO.File.Delete(sFilePath)
                    End If
                Else
                    ' When the readable name cannot be built, the timestamp name is used instead.
                    ' On success, sFilePath keeps whatever GenerateUserFriendlyReportName put
                    ' there, and no old file is deleted on that path.
                    If Not (GenerateUserFriendlyReportName(sFilePath, 0, rb, erMsg)) Then : sFilePath = gUnifiedUserSettingsPath & "Reports\report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
                        If IO.File.Exists(sFilePath) Then
                            IO.File.Delete(sFilePath)
                        End If
                    End If
                End If

                If Not bUseWKHTML Then
                    report = New EO.Pdf.PdfDocument
                    ' The "&w" token in the header and footer templates becomes the report title.
                    ' When a template is Nothing, the static option keeps the value from any
                    ' earlier call.
                    If footer IsNot Nothing Then EO.Pdf.HtmlToPdf.Options.FooterHtmlFormat = footer.Replace("&w", rb.ReportTitle)
                    If header IsNot Nothing Then EO.Pdf.HtmlToPdf.Options.HeaderHtmlFormat = header.Replace("&w", rb.ReportTitle)

                    If rb.Landscape Then
                        ' Landscape swaps Letter's width and height. The 9.5 by 8 area starts 0.25
                        ' from the left and 0.5 from the top, so it ends at 9.75 across and 8.5
                        ' down, inside the 11 by 8.5 page.
                        EO.Pdf.HtmlToPdf.Options.PageSize = New SizeF(EO.Pdf.PdfPageSizes.Letter.Height, EO.Pdf.PdfPageSizes.Letter.Width)
                        EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 9.5, 8)
                    Else
                        EO.Pdf.HtmlToPdf.Options.PageSize = New SizeF(EO.Pdf.PdfPageSizes.Letter.Width, EO.Pdf.PdfPageSizes.Letter.Height)
                        ' Portrait uses an 8 by 9.5 area, ending at 8.25 across and 10 down on the
                        ' 8.5 by 11 page.
                        EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 8, 9.5)
                    End If

                    ' A URL takes priority, and the HTML text is used only when no URL is set.
                    If rb.URL IsNot Nothing Then
                        EO.Pdf.HtmlToPdf.ConvertUrl(rb.URL.ToString, report)
                    ElseIf rb.ReportHTML <> "" Then
                        EO.Pdf.HtmlToPdf.ConvertHtml(rb.ReportHTML, report)
                    End If
                    ' Resets the shared output area to 8 by 10 so a later conversion does not
                    ' inherit the landscape area.
                    EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 8, 10)
                    Try
                        report.Save(sFilePath)
                    Catch nex As Exception
                        Dim sMsg As String = nex.Message
                        ' The .NET message "format is not supported" is raised for a path it
                        ' rejects, such as a readable name with a disallowed character. The save
                        ' is retried under the timestamp name, and sFilePath is updated so the
                        ' caller gets the real file. Any other error is rethrown to the handler
                        ' below.
                        If sMsg.Trim.ToLower.Contains("format is not supported") Then
                            sFilePath = gUnifiedUserSettingsPath & "Reports\report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
                            report.Save(sFilePath)
                        Else : Throw nex
                        End If
                    End Try
                    report = Nothing

                Else
                    ' This branch applies no header, footer, page size or output area. The URL
                    ' call passes False as its third argument, while the HTML call leaves it out.
                    If rb.URL IsNot Nothing Then
                        WKHTMLPDFConverter.HTMLToPdf(rb.URL.ToString, sFilePath, False)
                    ElseIf rb.ReportHTML <> "" Then
                        WKHTMLPDFConverter.HTMLToPdf(rb.ReportHTML, sFilePath)
                    End If

                End If

            Catch ex As Exception
                ' Errors from naming, converting or saving end here, so the caller reads erMsg
                ' instead of catching an exception.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch fex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), fex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    ''' <summary>
    ''' Saves into the caller's inputFolderPath, which is joined to the name directly, so it needs a
    ''' trailing separator, and this overload does not create it. Only the EO.Pdf converter is used
    ''' here.
    ''' </summary>
    Public Function ConvertReportToPDF(ByRef sFilePath As String, ByVal rb As ReportBase, ByVal inputFolderPath As String, ByRef erMsg As String, Optional bUserFriendly As Boolean = False) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Reports.Run Report Group", True)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Try
                ' From a readable name only the file name part is kept, and it is moved into
                ' inputFolderPath.
                If bUserFriendly AndAlso GenerateUserFriendlyReportName(sFilePath, 0, rb, erMsg) Then
                    sFilePath = inputFolderPath & Path.GetFileName(sFilePath)
                Else
                    sFilePath = inputFolderPath & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
                    If IO.File.Exists(sFilePath) Then
                        IO.File.Delete(sFilePath)
                    End If
                End If

                Dim report As New EO.Pdf.PdfDocument
                If footer IsNot Nothing Then EO.Pdf.HtmlToPdf.Options.FooterHtmlFormat = footer.Replace("&w", rb.ReportTitle)
                If header IsNot Nothing Then EO.Pdf.HtmlToPdf.Options.HeaderHtmlFormat = header.Replace("&w", rb.ReportTitle)

                If rb.Landscape Then
                    EO.Pdf.HtmlToPdf.Options.PageSize = New SizeF(EO.Pdf.PdfPageSizes.Letter.Height, EO.Pdf.PdfPageSizes.Letter.Width)
                    EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 9.5, 8)
                Else
                    EO.Pdf.HtmlToPdf.Options.PageSize = New SizeF(EO.Pdf.PdfPageSizes.Letter.Width, EO.Pdf.PdfPageSizes.Letter.Height)
                    EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 8, 9.5)
                End If

                ' Unlike the first overload, non-empty HTML is preferred here. When the HTML is
                ' empty, rb.URL must be set, or the resulting exception comes back through erMsg.
                If rb.ReportHTML = "" Then
                    EO.Pdf.HtmlToPdf.ConvertUrl(rb.URL.ToString, report)
                Else : EO.Pdf.HtmlToPdf.ConvertHtml(rb.ReportHTML, report)
                End If
                EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 8, 10)
                Try
                    report.Save(sFilePath)
                Catch nex As Exception
                    Dim sMsg As String = nex.Message
                    ' Same fallback as the first overload, but the retry name is placed in
                    ' inputFolderPath.
                    If sMsg.Trim.ToLower.Contains("format is not supported") Then
                        sFilePath = inputFolderPath & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
                        report.Save(sFilePath)
                    Else : Throw nex
                    End If
                End Try
                report = Nothing
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch fex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), fex)
            Throw
        Finally
            ' Finally logs the elapsed time whether the call returns True, returns False or
            ' rethrows.
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

End Class
