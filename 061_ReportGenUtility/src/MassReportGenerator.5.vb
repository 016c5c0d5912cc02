' Turns report results and their attachments into files on disk for later combining.
' HandleAPReportAttachments writes each attachment of a report as its own PDF: stored documents
' are downloaded from the database, check images are stamped and placed on a page, and any other
' attachment is treated as HTML and converted. Each PDF is appended to three caller-owned lists
' that stay index-aligned. ToSinglePDF writes each ran report's HTML to a .htm file, or reuses an
' existing local file, and collects the paths. GenerateIndividualReport gathers a report's stored
' parameters, caching the full parameter table in mDS on first use, and passes them to
' GenerateReportBody.
Imports System.IO
Imports DevExpress.XtraEditors
Imports EO.Pdf
Imports EO.Pdf.HtmlToPdf
Imports EO.Pdf.Drawing
Imports EO.Pdf.Contents
Imports Caliber.CustomReports
Imports CaliberPrinting
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports StaticObjects.Classes
Imports LoggingService
Imports System.Drawing.Printing

Partial Public Class MassReportGenerator
    Implements IDisposable

#Region "Member Variables"

#End Region

#Region "Sub-Routines for Generating PDF Reports"

    ''' <summary>
    ''' Each attachment written adds one entry to pdfReports, arFilestoDelete and arLandscape
    ''' together, so index i in every list refers to the same file. Landscape is always False here.
    ''' Entries added before a failure stay in the lists when False is returned. A report with no
    ''' attachments returns True and adds nothing.
    ''' </summary>
    Private Function HandleAPReportAttachments(ByRef pdfReports As List(Of PDFReportObject), ByRef arFilestoDelete As ArrayList, ByRef arLandscape As ArrayList, ByVal reportdir As String, ByVal rb As CommonClasses.ReportBase, ByRef erMsg As String) As Boolean
        Using cTimeProf As New CodeTimerProfiler("Run Report Group", System.Reflection.MethodInfo.GetCurrentMethod, False)
            Try
                If rb.HasAttachments Then
                    For Each doc In rb.Attachments
                        If TypeOf doc Is CommonClasses.Document Then
                            Dim arInvoiceReports As ArrayList = New ArrayList
                            arInvoiceReports.Add(ReportTypes.Correspondence)
                            arInvoiceReports.Add(ReportTypes.State_Correspondence)
                            arInvoiceReports.Add(ReportTypes.Authorization_Form)
                            Dim arRecReports As ArrayList = New ArrayList
                            arRecReports.Add(ReportTypes.Quote)
                            arRecReports.Add(ReportTypes.Ticket_Conversion)
                            arRecReports.Add(ReportTypes.Lease_Agreement_Request)
                            arRecReports.Add(ReportTypes.Vendor_Quote_Request)
                            Dim cDesc As String = "Attachment"
                            Dim rptType As ReportTypes = CType(rb.ReportID, ReportTypes)
                            ' A report ID found in neither list keeps "Attachment". The two lists
                            ' share no member, so at most one of these checks matches.
                            If arInvoiceReports.Contains(rptType) Then cDesc = "Invoice Attachment"
                            If arRecReports.Contains(rptType) Then cDesc = "Reconciliation Attachment"

                            Dim stat As Boolean

                            ' The name is built from date and time parts, the tick count, a new
                            ' GUID and the user RefID, joined with no separators. The GUID keeps
                            ' names from one call to the next apart.
                            Dim filename As String = reportdir & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & DateTime.Now.Millisecond & DateTime.Now.Ticks & System.Guid.NewGuid().ToString("N") & SharedObjects.Globals.gUsr.RefID & ".pdf"
                            Dim BinaryFileData() As Byte = Nothing

                            ' Reads DocBlob from the Documents row whose DocumentID equals the
                            ' attachment's ID. A failed download ends the whole method with False,
                            ' and later attachments are not processed.
                            stat = Globals.DT.DownloadObject(BinaryFileData, "Documents", "DocumentID", "DocBlob", DirectCast(doc, CommonClasses.Document).ID, erMsg)
                            If Not stat Then Return False
                            ' A Nothing or zero-length blob is skipped silently, with no file and
                            ' no list entries.
                            If Not BinaryFileData Is Nothing AndAlso BinaryFileData.Length > 0 Then
                                Dim OBJstream As FileStream = Nothing
                                ' The loop body runs once. Either the stream opens, or an
                                ' IOException returns False with its message. FileMode.Create
                                ' overwrites any file of the same name.
                                While OBJstream Is Nothing
                                    Try
                                        OBJstream = New FileStream(filename, FileMode.Create)
                                    Catch ioe As IO.IOException
                                        erMsg = ioe.Message
                                        Return False
                                    End Try
                                End While
                                OBJstream.Write(BinaryFileData, 0, BinaryFileData.Length)
                                OBJstream.Close()
                                OBJstream.Dispose()
                                pdfReports.Add(New PDFReportObject(filename, cDesc))
                                arFilestoDelete.Add(filename)
                                arLandscape.Add(False)
                            End If
                        ElseIf TypeOf doc Is PaymentImage Then  'Add Check Images to PDF
                            ' The .jpg is an intermediate file. It is deleted once the PDF has
                            ' been built from it.
                            Dim filename As String = reportdir & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & DateTime.Now.Millisecond & DateTime.Now.Ticks & SharedObjects.Globals.gUsr.RefID & ".pdf"
                            Dim jpgfilename As String = reportdir & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & DateTime.Now.Millisecond & DateTime.Now.Ticks & SharedObjects.Globals.gUsr.RefID & ".jpg"
                            Try
                                Dim pm As PaymentImage = DirectCast(doc, PaymentImage)
                                ' Only check images are handled, so other payment image types add
                                ' nothing. Any exception in this branch is swallowed by the empty
                                ' catch below, which drops that image and lets the loop go on.
                                If pm.ImageType = AlmeVo.Enums.PaymentImageTypes.Check Then
                                    'Load Image with detail crop off
                                    pm.LoadImage(3)
                                    'add check void or copy void image to pm.image
                                    Dim ms As System.IO.MemoryStream
                                    ' The stamp is an embedded GIF resource: "void" for a voided
                                    ' payment, "copy" otherwise.
                                    Dim imb As Bitmap = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("ReportGenUtility." & IIf(pm.Voided, "void", "copy") & ".gif"))
                                    Dim gfx As Graphics = Graphics.FromImage(pm.Image)
                                    imb.SetResolution(3.0F, 3.0F)
                                    Try
                                        ' Whitens a band starting 112 pixels above the bottom
                                        ' edge. For an image 1000 pixels tall, that is y=888 down.
                                        ' The rectangle's height runs past the image and is
                                        ' clipped. Errors from the fill are ignored.
                                        gfx.FillRectangle(System.Drawing.Brushes.White, New RectangleF(0, pm.Image.Height - 112, pm.Image.Width, pm.Image.Height - 112))
                                    Catch ex As Exception
                                    End Try

                                    ' Centers the stamp using pixel sizes. For example, an image
                                    ' 1200 wide with a stamp 400 wide gives x=400.
                                    gfx.DrawImage(imb, CInt((pm.Image.Width - imb.Width) / 2), CInt((pm.Image.Height - imb.Height) / 2))
                                    gfx.Dispose()
                                    imb.Dispose()
                                    ms = New System.IO.MemoryStream
                                    ' The stamped bitmap is re-encoded as JPEG in memory. The
                                    ' source image is then disposed and cleared, so pm no longer
                                    ' holds it.
                                    pm.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                                    Dim img() As Byte = ms.ToArray
                                    ms.Close()
                                    ms.Dispose()
                                    pm.Image.Dispose()
                                    pm.Image = Nothing
                                    If Not img Is Nothing Then
                                        Dim os As New FileStream(jpgfilename, FileMode.Create)
                                        os.Write(img, 0, img.Length)
                                        os.Flush()
                                        os.Close()
                                        os.Dispose()

                                    End If


                                    ' Builds a one-page PDF holding the JPEG reloaded from disk.
                                    Dim p As PdfDocument = New PdfDocument
                                    Dim pagetoadd As PdfPage = p.Pages.Add()
                                    Dim jpg As Image = Image.FromFile(jpgfilename)

                                    Dim img2 As EO.Pdf.Drawing.PdfImage = New PdfImage(jpg)

                                    Dim imgContent = New PdfImageContent(img2)
                                    Dim scale As Integer = 600

                                    ' Width is scaled to 600 units and height keeps the aspect
                                    ' ratio through floating division. A 1200×540 JPEG gives
                                    ' 600×270.
                                    imgContent.GfxMatrix.Scale(scale, scale * (jpg.Height / jpg.Width))
                                    pagetoadd.Contents.Add(imgContent)
                                    ' List entries are added only after a successful save. The
                                    ' Finally releases the JPEG handle and deletes the
                                    ' intermediate file whether or not the save worked.
                                    Try
                                        p.Save(filename)
                                        pdfReports.Add(New PDFReportObject(filename, "Payment Image"))
                                        arFilestoDelete.Add(filename)
                                        arLandscape.Add(False)
                                    Finally
                                        jpg.Dispose()
                                        File.Delete(jpgfilename)
                                    End Try
                                    jpg = Nothing
                                    img2 = Nothing
                                    imgContent = Nothing


                                End If

                            Catch ex As Exception
                            End Try

                        Else
                            ' Any other attachment is treated as HTML text through ToString. An
                            ' empty string adds nothing.
                            If doc.ToString <> "" Then
                                'html.. save to pdf
                                Dim DOC3 As EO.Pdf.PdfDocument = New EO.Pdf.PdfDocument()
                                Dim filename As String = reportdir & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & DateTime.Now.Millisecond & DateTime.Now.Ticks & SharedObjects.Globals.gUsr.RefID & ".pdf"
                                ' Clears any file of the same name before the converted document
                                ' is saved.
                                If File.Exists(filename) Then File.Delete(filename)
                                ConvertHtml(doc.ToString, DOC3)
                                Try
                                    DOC3.Save(filename)
                                Catch ex As Exception
                                    ' On a save error whose message contains "format is not
                                    ' supported", the save is retried once under the Reports
                                    ' folder of the unified settings path, using a newly built
                                    ' name. The list entries then record that second path. Any
                                    ' other error, or a failed retry, reaches the outer catch and
                                    ' returns False.
                                    If ex.Message.Trim.ToLower.Contains("format is not supported") Then  'disposing Image Error
                                        'Try adding Temp DIR
                                        filename = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\" & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & DateTime.Now.Millisecond & DateTime.Now.Ticks & SharedObjects.Globals.gUsr.RefID & ".pdf"
                                        DOC3.Save(filename)
                                    Else
                                        Throw ex
                                    End If


                                End Try

                                DOC3 = Nothing
                                pdfReports.Add(New PDFReportObject(filename, "Invoice Summary"))
                                arFilestoDelete.Add(filename)
                                arLandscape.Add(False)

                            End If

                        End If
                    Next
                End If
            Catch ex As Exception
                ' Any uncaught error ends the loop. Attachments not yet processed are skipped, and
                ' the message goes to erMsg.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function



    ''' <summary>
    ''' No PDF is built here. Each ran report becomes one path appended to HTMLFiles for the caller.
    ''' Reports are visited in reverse, so with three ran reports HTMLFiles receives indexes 2, 1, 0
    ''' in that order. reportsToCombine is local and is not returned.
    ''' </summary>
    Public Function ToSinglePDF(cmro As ClientMassReportObject, ByRef HTMLFiles As ArrayList, ByRef erMsg As String) As Boolean
        Using cTimeProf As New CodeTimerProfiler("Run Report Group", System.Reflection.MethodInfo.GetCurrentMethod, False)
            Try
                Dim REPORT_DIRECTORY As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\"

                ' Creates the Reports folder under the unified settings path if needed, because
                ' every .htm file is written there.
                If Not Directory.Exists(REPORT_DIRECTORY) Then Directory.CreateDirectory(REPORT_DIRECTORY)

                Dim reportsToCombine As ArrayList = New ArrayList

                Dim strFilename As String = ""
                For z As Integer = cmro.RanReports.Count - 1 To 0 Step -1
                    Dim rb As CommonClasses.ReportBase = DirectCast(cmro.RanReports.Item(z), CommonClasses.ReportBase)
                    ' A report with a local file and no HTML reuses that path unchanged. Otherwise
                    ' its HTML, which may be empty, is written to a new .htm file. With And, both
                    ' comparisons are always evaluated.
                    If rb.LocalFilePath <> "" And rb.ReportHTML = "" Then  'PDF File exists... Show that 
                        reportsToCombine.Add(rb.LocalFilePath)
                        HTMLFiles.Add(rb.LocalFilePath)
                    Else

                        strFilename = "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & DateTime.Now.Hour & DateTime.Now.Minute & DateTime.Now.Second & DateTime.Now.Millisecond & DateTime.Now.Ticks & SharedObjects.Globals.gUsr.RefID

                        ' FileMode.Create overwrites an existing file. Closing SW also closes FS.
                        Dim FS As New FileStream(REPORT_DIRECTORY & strFilename & ".htm", FileMode.Create, FileAccess.ReadWrite)
                        Dim SW As New StreamWriter(FS)

                        reportsToCombine.Add(REPORT_DIRECTORY & strFilename & ".htm")
                        HTMLFiles.Contains(REPORT_DIRECTORY & strFilename & ".htm")
                        HTMLFiles.Add(REPORT_DIRECTORY & strFilename & ".htm")
                        SW.Write(rb.ReportHTML)
                        SW.Flush()
                        SW.Close()
                        SW.Dispose()


                    End If
                    ' Generated names carry no GUID. The 5 ms pause lets the clock move on, so the
                    ' time and tick parts of the next name differ.
                    System.Threading.Thread.Sleep(5)
                Next


            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function


    ''' <summary>
    ''' This function retrieves the report data, fills the objects then renders the object to the PDF file
    ''' </summary>
    ''' <returns>True on success</returns>
    Private Function GenerateIndividualReport(ByRef cmro As ClientMassReportObject, ByVal clntID As Integer, ByVal clntMM As AlmeVo.Enums.CaliberMainModules, ByVal reportID As Integer, ByVal clientName As String, ByVal startDate As Date, ByVal endDate As Date, ByVal URDID As Integer, ByVal ReportGroupID As Integer, ByRef erMsg As String) As Boolean
        Using cTimeProf As New CodeTimerProfiler("Run Report Group", System.Reflection.MethodInfo.GetCurrentMethod, False)
            Try
                Dim reporttype As ReportTypes = CType(reportID, ReportTypes)
                ' A non-positive reportID holds a negated report type: -7 gives ReportTypes value
                ' 7, and 0 gives value 0. Every positive ID maps to Quick_Call. The parameter
                ' filter below still uses the original signed reportID.
                If reportID <= 0 Then
                    reporttype = CType((-1 * reportID), ReportTypes)
                Else
                    reporttype = AlmeVo.Enums.ReportTypes.Quick_Call
                End If

                Dim sel As String = ""
                ' The parameter table for all clients is loaded once by the stored procedure and
                ' kept in mDS. Later calls reuse it without going back to the database.
                If Not mDS.Tables.Contains("ReportParams") Then
                    sel = "EXEC [LoadAllClientReportParams]"
                    If Not Globals.DT.SelectFill(sel, "ReportParams", mDS, erMsg) Then
                        Return False
                    End If
                End If

                Dim arParams As ArrayList = New ArrayList
                Dim bHasUserParams As Boolean = False


                Dim rows() As DataRow
                Dim intCount As Integer
                Dim r As DataRow

                ' Keeps only rows matching this client, signed report ID and report group.
                rows = mDS.Tables("ReportParams").Select("ClientID = " & xNullFunctions.iNull(clntID, 1, True) & " AND ReportID = " & xNullFunctions.iNull(reportID, 1, True) & " AND ReportGroupID = " & xNullFunctions.iNull(ReportGroupID, 1, True))

                For intCount = 0 To rows.Length - 1
                    r = rows(intCount)
                    'Create the parameter and add it to our ArrayList
                    Dim param As Reports.ReportParam = New Reports.ReportParam(r)

                    ' User-type parameters are not passed on; only their presence is recorded in
                    ' the flag. With no matching rows, the list is empty and the flag stays False.
                    If param.ParamType = Reports.ReportParam.ParamTypes.User Then
                        bHasUserParams = True
                    Else
                        arParams.Add(param)
                    End If
                Next

                ' A False from GenerateReportBody is passed straight up, with erMsg left as that
                ' call set it.
                If Not GenerateReportBody(cmro, arParams, reporttype, reportID, bHasUserParams, erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function



#End Region

End Class
