' Generates ad-hoc reports for a batch of clients and writes them out as PDFs. Report definitions
' are loaded into a shared DataSet, and each client's listed reports are run. The PDFs go either
' one per client into dated client folders or into a single combined file. ToPDF builds one
' client's PDF from the reports it ran, including HTML text, local files and URLs, with an
' optional cover sheet, per-report bookmarks and landscape or portrait page settings, and then
' deletes its temporary files. GenerateUserFriendlyReportName picks a free output path and falls
' back to numbered suffixes when an existing file cannot be deleted.
Imports System.IO
Imports System.Data.SqlClient
Imports CommonObjects
Imports System.Reflection
Imports System.Threading
Imports CommonClasses
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports CaliberPrinting
Imports Caliber.CustomReports
Imports StaticObjects
Imports StaticObjects.Classes
Imports UserLibrary
Imports EmailFactory
Imports LoggingService
Imports EO.Pdf

Partial Public Class MassReportGenerator
    Implements IDisposable

#Region "Ad-Hoc Reports..."

    ''' <summary>
    ''' Returns False with erMsg set on any failure; the outer handler only logs and rethrows what
    ''' the inner one lets through. InputDirectory is rewritten only in per-client mode, and
    ''' sPDFPath is set only in combined mode.
    ''' </summary>
    Public Function GenerateAdHocReports(ByRef InputDirectory As String, bCombine As Boolean, ByRef sPDFPath As String, bShowTOC As Boolean, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Reports.Run Ad-Hoc Report Group", True)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' Nothing in this method sets this flag back, so it stays True after the method
                ' returns.
                mbAddHoc = True
                ' The previous DataSet is replaced, then the three tables UDR, CRDC and CRCS are
                ' loaded in order; the first failed load stops the run.
                Me.mDS = New DataSet
                If Not DT.SelectFill("EXEC [LoadUserReportDefinitions]", "UDR", Me.mDS, erMsg) Then
                    Return False
                End If
                If Not DT.SelectFill("EXEC [LoadUserReportDefinitionColumns]", "CRDC", Me.mDS, erMsg) Then
                    Return False
                End If
                If Not DT.SelectFill("EXEC [LoadUserReportDefinitionColumnSettings]", "CRCS", Me.mDS, erMsg) Then
                    Return False
                End If

                Dim sDate As String = ""

                Dim arFiles As New ArrayList
                For Each cmro As ClientMassReportObject In mArCMROS

                    sDate = GetMonth(cmro.EndDate.Month) & " - " & cmro.EndDate.Year

                    ' The first report that fails aborts the whole batch; output already written
                    ' for earlier clients is left in place.
                    For Each iID As Integer In cmro.ReportList
                        If Not GenerateIndividualReport(cmro, cmro.ClientID, cmro.ClientMM, iID, cmro.ClientLegalName, cmro.StartDate, cmro.EndDate, 1, 0, erMsg) Then
                            Return False
                        End If
                    Next


                    ' Per-client mode writes to InputDirectory\sDate\ClientShortName and creates
                    ' the folder when missing.
                    If Not bCombine Then
                        If Not Directory.Exists(InputDirectory & "\" & sDate & "\" & cmro.ClientShortName.Trim) Then
                            Directory.CreateDirectory(InputDirectory & "\" & sDate & "\" & cmro.ClientShortName.Trim)
                        End If

                        ' The name is the ClientID, an underscore, then the year, month, day,
                        ' hour, minute and second; for client 42 it starts with "42_" followed by
                        ' the timestamp digits.
                        Dim sFilename As String = InputDirectory.Trim & "\" & sDate & "\" & cmro.ClientShortName.Trim & "\" & cmro.ClientID & "_" & Date.Today.Year & Ensure2Digits(Date.Today.Month) & Ensure2Digits(Date.Today.Day) & Ensure2Digits(System.DateTime.Now.Hour) & Ensure2Digits(System.DateTime.Now.Minute) & Ensure2Digits(System.DateTime.Now.Second) & ".pdf"
                        If Not ToPDF(sFilename, cmro, bShowTOC, erMsg) Then
                            Return False
                        End If
                    Else
                        ' Combined mode collects one path per client in arFiles for the merge
                        ' below.
                        If Not ToSinglePDF(cmro, arFiles, erMsg) Then
                            Return False
                        End If

                    End If
                Next


                If bCombine Then
                    ' The combined file sits directly in InputDirectory and is returned to the
                    ' caller through sPDFPath.
                    Dim sFilename As String = InputDirectory.Trim & "\" & "AdHocReport_" & Date.Today.Year & Ensure2Digits(Date.Today.Month) & Ensure2Digits(Date.Today.Day) & Ensure2Digits(System.DateTime.Now.Hour) & Ensure2Digits(System.DateTime.Now.Minute) & Ensure2Digits(System.DateTime.Now.Second) & ".pdf"
                    sPDFPath = sFilename

                    Dim doc As New EO.Pdf.PdfDocument

                    For Each s As String In arFiles
                        ' HtmlToPdf.Options is static and ToPDF also changes it, so the header and
                        ' footer are reapplied before each conversion.
                        EO.Pdf.HtmlToPdf.Options.FooterHtmlFormat = Me.footer
                        EO.Pdf.HtmlToPdf.Options.HeaderHtmlFormat = Me.header
                        EO.Pdf.HtmlToPdf.ConvertUrl(s, doc)
                        ' A temp file that cannot be deleted is ignored rather than failing the
                        ' batch.
                        Try
                            File.Delete(s)
                        Catch ex As Exception

                        End Try
                    Next

                    doc.Save(sPDFPath)

                End If

                ' Points the caller at the dated folder; with no clients sDate is empty, so this
                ' only appends a backslash.
                If Not bCombine Then
                    InputDirectory = InputDirectory & "\" & sDate
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch Ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)

            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Reports.Run Ad-Hoc Report Group")
        End Try
    End Function


    ''' <summary>
    ''' Assembles cmro.RanReports into one PDF at sFilePath and returns False with erMsg when saving
    ''' or setup fails. ReportBase entries become pages, and any other entry is taken as the path of
    ''' a cover sheet.
    ''' </summary>
    Public Function ToPDF(sFilePath As String, cmro As ClientMassReportObject, bShowTOC As Boolean, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Reports.Run Report Group", False)
        Dim swTimer = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                ' HTML reports are written to this per-user temp folder before conversion.
                Dim sTempDir As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\TempPDF\"

                If Not Directory.Exists(sTempDir) Then
                    Directory.CreateDirectory(sTempDir)
                End If

                ' FileBank lists files to delete after saving; arPDF holds the items to append;
                ' arPage holds each item's landscape flag, looked up by arPDF index, so the two
                ' lists must stay aligned.
                Dim FileBank As New ArrayList
                Dim encodingFilename As String = ""
                Dim fs As FileStream
                Dim arPDF As New List(Of PDFReportObject)
                Dim arPage As New ArrayList

                Dim sCoverSheet As String = ""

                'I go backwards through the loop because if the RanAPReportRecipientSheets report is ran, it stores the Cover Sheet FIRST,
                'And I need the FIRST thing in the RanReports to be the RanAPReportRecipientSheet Cover Page.
                For iRReport As Integer = cmro.RanReports.Count - 1 To 0 Step -1
                    If TypeOf (cmro.RanReports(iRReport)) Is ReportBase Then

                        Dim rb As ReportBase = CType(cmro.RanReports(iRReport), ReportBase)

                        ' Each ReportBase adds exactly one flag here and one arPDF entry in
                        ' whichever branch below runs.
                        arPage.Add(rb.Landscape)
                        If rb.ReportHTML <> "" Or rb.LocalFilePath <> "" Then

                            encodingFilename = "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & System.DateTime.Now.Millisecond & gUsr.RefID


                            Dim bDupName As Boolean = True
                            While bDupName
                                If File.Exists(sTempDir & encodingFilename & ".htm") Then

                                    encodingFilename = "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & System.DateTime.Now.Millisecond & gUsr.RefID

                                Else
                                    bDupName = False
                                End If

                            End While

                            ' A local file with no HTML is used as it is, and because it goes into
                            ' FileBank it is deleted after the save.
                            If rb.LocalFilePath <> "" And rb.ReportHTML = "" Then

                                FileBank.Add(rb.LocalFilePath)

                                ' The bookmark title falls back to ReportName when the title read
                                ' through sNull is empty.
                                arPDF.Add(New PDFReportObject(rb.LocalFilePath, IIf(sNull(rb.ReportTitle, 0, True) = "", rb.ReportName, rb.ReportTitle)))

                            Else


                                ' HTML text is saved as a temp .htm file so it can be converted
                                ' through ConvertUrl like any other page.
                                fs = New FileStream(sTempDir + encodingFilename & ".htm", FileMode.Create, FileAccess.ReadWrite)
                                Dim sw As New StreamWriter(fs)

                                FileBank.Add(sTempDir + encodingFilename + ".htm")

                                sw.Write(rb.ReportHTML)
                                sw.Flush()
                                sw.Close()
                                sw.Dispose()

                                arPDF.Add(New PDFReportObject(sTempDir + encodingFilename + ".htm", IIf(sNull(rb.ReportTitle, 0, True) = "", rb.ReportName, rb.ReportTitle)))


                                Dim arXMLReports As New ArrayList
                                arXMLReports.Add(ReportTypes.AP_Invoice)
                                arXMLReports.Add(ReportTypes.AP_Invoice_Itemized)
                                arXMLReports.Add(ReportTypes.Asset_Report)
                                arXMLReports.Add(ReportTypes.Balance_Sheet)
                                arXMLReports.Add(ReportTypes.Deal_Valuation_Report)
                                arXMLReports.Add(ReportTypes.Net_Income)
                                arXMLReports.Add(ReportTypes.SAS70)

                                ' HandleAPReportAttachments runs only for these seven report types
                                ' and receives arPDF, FileBank and arPage; its failure makes ToPDF
                                ' return False.
                                If arXMLReports.Contains(CType(rb.ReportID, ReportTypes)) Then
                                    If Not HandleAPReportAttachments(arPDF, FileBank, arPage, sTempDir, rb, erMsg) Then
                                        Return False
                                    End If
                                End If

                            End If


                        Else

                            ' With neither HTML nor a local file, the report URL's local path is
                            ' converted directly and is not added to FileBank, so it is not
                            ' deleted.
                            arPDF.Add(New PDFReportObject(rb.URL.LocalPath, IIf(sNull(rb.ReportTitle, 0, True) = "", rb.ReportName, rb.ReportTitle)))

                        End If

                        Thread.Sleep(5)
                    Else
                        ' Because the loop runs backwards, the non-ReportBase entry with the
                        ' lowest index is assigned last and becomes the cover sheet.
                        sCoverSheet = CStr(cmro.RanReports(iRReport))
                    End If

                Next iRReport


                Dim doc As EO.Pdf.PdfDocument = Nothing
                ' An existing cover sheet becomes the base document, so reports follow its pages;
                ' it is also queued for deletion.
                If sCoverSheet <> "" AndAlso File.Exists(sCoverSheet) Then
                    doc = New EO.Pdf.PdfDocument(sCoverSheet)
                    FileBank.Add(sCoverSheet)
                End If

                If doc Is Nothing Then
                    doc = New EO.Pdf.PdfDocument
                End If

                For Each oPDF As PDFReportObject In arPDF

                    Try

                        Dim sDocToConvert As String = oPDF.Filename
                        Dim bLandscape As Boolean = False

                        ' 1-based start page recorded before appending; for example, after a
                        ' two-page cover sheet the first report starts at page 3.
                        oPDF.StartingPageNumber = doc.Pages.Count + 1

                        Try
                            ' A missing or non-Boolean flag leaves the page in portrait.
                            bLandscape = CType(arPage(arPDF.IndexOf(oPDF)), Boolean)
                        Catch ex As Exception

                        End Try

                        EO.Pdf.HtmlToPdf.Options.FooterHtmlFormat = footer
                        EO.Pdf.HtmlToPdf.Options.HeaderHtmlFormat = header

                        ' Sizes are in inches: landscape is 11 x 8.5 with 0.75 in side and 0.5 in
                        ' top and bottom margins, and portrait is 8.5 x 11 with those margins
                        ' swapped.
                        If bLandscape Then
                            EO.Pdf.HtmlToPdf.Options.OutputArea = New System.Drawing.RectangleF(0.75F, 0.5F, 9.5F, 7.5F)
                            EO.Pdf.HtmlToPdf.Options.PageSize = New System.Drawing.SizeF(11, 8.5)
                        Else
                            EO.Pdf.HtmlToPdf.Options.OutputArea = New System.Drawing.RectangleF(0.5F, 0.75F, 7.5F, 9.5F)
                            EO.Pdf.HtmlToPdf.Options.PageSize = New System.Drawing.SizeF(8.5, 11)
                        End If

                        ' PDF files are merged, and doc is replaced by the merged result;
                        ' everything else is rendered and appended to doc.
                        If sDocToConvert.ToLower.EndsWith(".pdf") Then
                            Dim pdfReport As New EO.Pdf.PdfDocument(sDocToConvert)
                            doc = PdfDocument.Merge(doc, pdfReport)
                        Else
                            EO.Pdf.HtmlToPdf.ConvertUrl(sDocToConvert, doc)
                        End If

                        ' Any error on one item is swallowed, so that report is skipped but still
                        ' gets a bookmark at its recorded start page.
                        Thread.Sleep(50)

                    Catch ex As Exception

                    End Try
                Next


                Try
                    ' The cover sheet bookmark is added first and points at page 0.
                    If sCoverSheet <> "" Then
                        Dim bookmark As New PdfBookmark("Cover Sheet")
                        bookmark.Destination = New PdfDestination(doc.Pages(0), PdfDestFitMode.FitWidth)
                        doc.Bookmarks.Add(bookmark)

                    End If
                    For Each oPDF As PDFReportObject In arPDF


                        Dim bookmark As New PdfBookmark(oPDF.ReportName)
                        ' The page index is clamped to the last page; for example, a start page of
                        ' 5 in a three-page document maps to index 2.
                        bookmark.Destination = New PdfDestination(doc.Pages(Math.Min(oPDF.StartingPageNumber - 1, Math.Max(0, doc.Pages.Count - 1))), PdfDestFitMode.FitWidth)
                        doc.Bookmarks.Add(bookmark)


                    Next
                    If bShowTOC Then
                        ' Opens the PDF with the bookmark panel showing.
                        doc.PageMode = PdfPageMode.UseOutlines
                    End If
                    doc.Save(sFilePath)
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

                Try
                    ' The Try surrounds the whole loop, so the first delete that fails skips the
                    ' rest silently.
                    For Each s As String In FileBank
                        File.Delete(s)
                    Next
                Catch
                End Try
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch Ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)

            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Sets sFilePath to a .pdf path and returns True. Tries base.pdf, then base(1).pdf and so on,
    ''' deleting any existing file; a file that cannot be deleted triggers a recursive call with the
    ''' next count. Beyond count 10, sFilePath is cleared and False is returned.
    ''' </summary>
    Private Function GenerateUserFriendlyReportName(ByRef sFilePath As String, iCount As Integer, rb As ReportBase, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Reports.Run Report Group", False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try

                If iCount <= 10 Then

                    Dim bPass As Boolean = True

                    Dim sPath As String = ""

                    If sFilePath = "" Then
                        ' The default base is the Reports folder plus ReportName with slashes
                        ' turned into dashes and colons removed, then an unpadded M-D-YYYY date
                        ' and hour and minute, for example "X 3-7-2020 95".
                        sFilePath = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\" & rb.ReportName.Replace("/", "-").Replace("\", "-").Replace(":", "") & " " & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & " " & System.DateTime.Now.Hour.ToString & System.DateTime.Now.Minute.ToString
                    End If

                    If iCount > 0 Then
                        sPath = sFilePath & "(" & iCount.ToString & ").pdf"
                    Else
                        sPath = sFilePath & ".pdf"
                    End If

                    If File.Exists(sPath) Then

                        Try
                            File.Delete(sPath)

                        Catch EX As Exception
                            iCount = iCount + 1
                            If Not GenerateUserFriendlyReportName(sFilePath, iCount, rb, erMsg) Then
                                Return False
                            Else
                                ' The recursive call has already written its own path into
                                ' sFilePath, so this level must not overwrite it.
                                bPass = False
                            End If

                        End Try
                    End If
                    If bPass Then
                        sFilePath = sPath
                    End If
                Else
                    ' Clearing sFilePath also makes every caller up the recursion see an empty
                    ' path.
                    sFilePath = ""
                    Return False
                End If
            Catch ex As Exception
                sFilePath = ""
                Return False
            End Try
            Return True
        Catch Ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), Ex)

            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

End Class
