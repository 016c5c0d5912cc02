' Shows one payment's invoice lines and its check and stub images, and offers a full-size view of
' an Avid proof-of-payment PDF. The Load handler calls LoadCheckSettings and LoadCheckImages, sets
' the void label and button states, and shows the first page. LoadCheckImages builds mCheckPages,
' a list of CheckPage objects indexed by page number minus one, in one of two ways. For a cleared,
' final Avid payment, a BackgroundWorker renders the PDF pages while a modal fStatus dialog blocks
' until the worker completes. Otherwise, the pages come from GetCheckImages rows. The PDF bytes
' kept in mAvidPdfBytes let btnViewFullSize open the original document later.
Option Explicit On

Imports APClasses
Imports System.Drawing.Printing
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports Common_Objects
Imports CaliberPrinting
Imports AlmeVo
Imports Serilog
Imports System.IO
Imports System.Windows.Forms

Partial Public Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Runs LoadPaymentDetails for the current payment and adds one dgMain row per result row. Each
    ''' row's Tag keeps its source DataRow, so the unformatted values stay with the grid row. Any
    ''' failure is logged and rethrown to the caller.
    ''' </summary>
    Private Sub LoadPaymentDetails()

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", False)


        Try


            Dim ds As DataSet = New DataSet
            Dim ErrMsg As String = ""
            Dim s As String = ""

            s = "EXEC LoadPaymentDetails " & xNullFunctions.iNull(curPayment.PaymentID)

            ' When SelectFill fails, its error text becomes the exception message, so callers see
            ' the database's reason.
            If Not DT.SelectFill(s, "Inv", ds, ErrMsg) Then
                Throw New Exception(ErrMsg)
            End If

            Dim r As DataRow

            Dim tRow As DataGridViewRow

            ' Clearing the rows first means that loading another payment replaces the earlier
            ' lines instead of adding to them.
            dgMain.Rows.Clear()

            For Each r In ds.Tables("Inv").Rows
                tRow = New DataGridViewRow()
                tRow.Tag = r

                ' The argument order must match dgMain's column order. The three money columns
                ' hold formatted currency strings, not numbers; the raw decimals remain available
                ' through tRow.Tag.
                tRow.CreateCells(dgMain, xNullFunctions.sNull(r("InvoiceNumber")), xNullFunctions.sNull(r("VendorCode")), xNullFunctions.sNull(r("Description")), xNullFunctions.sNull(r("AccountName")), xNullFunctions.sNull(r("CostCenterName")), FormatCurrency(xNullFunctions.decNull(r("Amount")), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), FormatCurrency(xNullFunctions.decNull(r("Balance")), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), FormatCurrency(xNullFunctions.decNull(r("Applied")), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))

                dgMain.Rows.Add(tRow)
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)

            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")

        End Try

    End Sub


    ''' <summary>
    ''' A failure while loading check settings or images is logged and shown in a message box, but
    ''' does not stop the form from loading. Any other failure is logged and rethrown.
    ''' </summary>
    Private Sub frmViewPayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)

        Try

            Try
                LoadCheckSettings()
                LoadCheckImages()
            Catch ex As Exception
                _logger.Error(ex, "Error loading the check image for payment " & If(curPayment Is Nothing, 0, curPayment.PaymentID))
                XtraMessageBox.Show("An error occurred while loading the check image: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            Dim bChecked As Boolean = curPayment.Printed
            ' Both void buttons are disabled once the payment is voided, so a voided payment
            ' cannot be voided or reissued again from here.
            btnVoid.Enabled = Not curPayment.Voided
            btnVoidReissue.Enabled = Not curPayment.Voided

            ' The bIsFirst guard attaches doc_PrintPage only once. A second AddHandler would make
            ' each PrintPage event run the handler twice.
            If bIsFirst Then
                AddHandler doc.PrintPage, AddressOf doc_PrintPage
                bIsFirst = False
            End If

            EnableButtons()

            ' On the Avid path, ShowDialog in LoadCheckImages returns only after the worker
            ' finishes, so the pages are already built here. mCheckPages can still be empty, for
            ' example when the GetCheckImages fill fails or the PDF text is empty. In that case,
            ' the picture boxes are left unchanged.
            If mCheckPages.Count > 0 Then
                pbCheck.Image = CType(mCheckPages(0), CheckPage).Check.Image
                pbStub.Image = CType(mCheckPages(0), CheckPage).Stub.Image
            End If

            ' A reason of "Lost" gives "VOIDED: Lost". An empty reason gives just "VOIDED", with
            ' no colon.
            If curPayment.Voided Then
                lblVoid.Text = "VOIDED" & IIf(curPayment.VoidReason = "", "", ": ") & curPayment.VoidReason
            Else
                lblVoid.Text = ""
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try



    End Sub

    ''' <summary>
    ''' Previous is enabled unless the selected Parentdg row is the first row, and Next is enabled
    ''' unless it is the last row. For example, with 5 rows and index 4 selected, Next is disabled
    ''' because 4 &lt; 4 is false. Parentdg must have a selected row, or SelectedRows(0) throws, and
    ''' that exception is logged and rethrown.
    ''' </summary>
    Private Sub EnableButtons()

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", False)

        Try

            btnPrevious.Enabled = Parentdg.SelectedRows(0).Index > 0
            btnNext.Enabled = Parentdg.SelectedRows(0).Index < Parentdg.Rows.Count - 1
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    Private Sub LoadCheckImages()

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", False)

        Try


            Dim errMsg As String = ""
            Dim ds As DataSet = New DataSet
            Dim s As String = ""
            ' Clearing the state first keeps pages, the stretch mode and the full-size PDF of a
            ' previously viewed payment from carrying over.
            mCheckPages.Clear()

            pbCheck.SizeMode = PictureBoxSizeMode.StretchImage
            btnViewFullSize.Visible = False
            mAvidPdfBytes = Nothing

            ' Only a cleared, final Avid payment with a positive Avid ID takes this path.
            ' Completion is posted to the UI thread, and that thread stays busy until ShowDialog
            ' starts pumping messages. Because of this, fStatus is always assigned before
            ' RunWorkerCompleted tries to close it, and Exit Sub is reached only after the worker
            ' is done.
            If curPayment.PaymentType1 = AlmeVo.Enums.PaymentTypes.Avid AndAlso curPayment.AvidSubmissionStatus = "Cleared" AndAlso curPayment.AvidIsFinalState AndAlso curPayment.AvidPaymentID > 0 Then
                bwAvidPoP = New System.ComponentModel.BackgroundWorker
                bwAvidPoP.WorkerSupportsCancellation = True
                bwAvidPoP.RunWorkerAsync()
                fStatus = New frmStatus("Loading Avid Proof of Payment", True)
                fStatus.ShowDialog()
                Exit Sub
            End If

            s = "EXEC GetCheckImages " & xNullFunctions.iNull(curPayment.PaymentID)
            ' If the fill fails, nothing is reported and mCheckPages stays empty.
            If DT.SelectFill(s, "CI", ds, errMsg) Then

                If ds.Tables("CI").Rows.Count > 0 Then
                    Dim r As DataRow
                    For Each r In ds.Tables("CI").Rows
                        Dim pimg As PaymentImage = New PaymentImage(r)
                        Dim cp As CheckPage
                        pimg.LoadImage(res)

                        ' A page number below 1 is treated as page 1.
                        If pimg.PageNumber < 1 Then pimg.PageNumber = 1

                        ' A new CheckPage is appended whenever the row's page exceeds the current
                        ' count. Indexing by PageNumber - 1 therefore holds when rows arrive in
                        ' ascending page order with no gaps. For example, rows for pages 1, 1, 2
                        ' create index 0, reuse index 0, then create index 1.
                        If pimg.PageNumber > mCheckPages.Count Then
                            ' The page dimensions come from ckSet when check settings are loaded,
                            ' and default to 1 otherwise.
                            cp = New CheckPage(If(ckSet Is Nothing, 1, ckSet.Dimensions), res, pimg.PageNumber)
                            mCheckPages.Add(cp)
                        Else


                            cp = CType(mCheckPages(pimg.PageNumber - 1), CheckPage)
                        End If

                        If pimg.ImageType = AlmeVo.Enums.PaymentImageTypes.Check Then
                            cp.Check = pimg

                            ' Only the page-1 check image is stamped. The overlay is the "void" or
                            ' "copy" GIF resource, chosen by curPayment.Voided. The bottom 112
                            ' pixels are blanked to white first, and any failure of that fill is
                            ' ignored so the stamp is still drawn.
                            If pimg.PageNumber = 1 AndAlso pimg.Image IsNot Nothing Then
                                Dim bmp As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & IIf(curPayment.Voided, ".void", ".copy") & ".gif"))
                                Dim g As Graphics = Graphics.FromImage(pimg.Image)

                                ' Giving the overlay the same resolution as the check makes
                                ' DrawImage draw it at a matching physical scale.
                                bmp.SetResolution(res, res)
                                Try
                                    g.FillRectangle(Brushes.White, New RectangleF(0, pimg.Image.Height - 112, pimg.Image.Width, pimg.Image.Height - 112))
                                Catch ex As Exception
                                End Try
                                ' The overlay is centred on the check. For example, a
                                ' 2550-pixel-wide check and an 850-pixel-wide overlay give x =
                                ' 850.
                                g.DrawImage(bmp, CInt((pimg.Image.Width - bmp.Width) / 2), CInt((pimg.Image.Height - bmp.Height) / 2))
                                g.Dispose()
                                bmp.Dispose()
                            End If
                        Else
                            cp.Stub = pimg
                        End If
                    Next
                Else
                    ' When the procedure returns no rows, a single placeholder page 1 is built
                    ' with its own check and stub. This way the first page always exists on this
                    ' path.
                    Dim cp As New CheckPage
                    Dim pCheck As New PaymentImage
                    Dim pStub As New PaymentImage
                    pCheck.ImageType = AlmeVo.Enums.PaymentImageTypes.Check
                    pCheck.PageNumber = 1
                    pCheck.LoadImage(res)

                    pStub.ImageType = AlmeVo.Enums.PaymentImageTypes.Stub
                    pStub.PageNumber = 1
                    pStub.LoadImage(res)

                    cp.Check = pCheck
                    cp.Stub = pStub
                    mCheckPages.Add(cp)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try


    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It fetches the proof of payment, blocking on .Result, then
    ''' decodes the base64 PDF and keeps the bytes for btnViewFullSize. Each PDF page is rendered as
    ''' a check image in mCheckPages.
    ''' </summary>
    Private Sub bwAvidPoP_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwAvidPoP.DoWork

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)

        Try


            Dim errMsg As String = ""
            Dim proofOfPayment As Common_Objects.Avid.ProofOfPaymentModel = (New Common_Objects.Avid.AvidApi(errMsg)).GetProofOfPayment(curPayment.AvidPaymentID).Result

            ' An empty encoded document adds no pages and leaves mAvidPdfBytes as Nothing, so the
            ' full-size button opens nothing.
            If Not String.IsNullOrEmpty(proofOfPayment.EncodedProofOfPayment) Then
                Try
                    Dim pdfBytes() As Byte = Convert.FromBase64String(proofOfPayment.EncodedProofOfPayment)
                    mAvidPdfBytes = pdfBytes
                    Using pdfDocument As PdfiumViewer.PdfDocument = PdfiumViewer.PdfDocument.Load(New IO.MemoryStream(pdfBytes))

                        For i As Integer = 1 To pdfDocument.PageCount
                            Dim pageSize As SizeF = pdfDocument.PageSizes(i - 1)
                            ' Every page is rendered 2550 pixels wide, with the height and DPI
                            ' scaled to match. For example, a 612×792-point page gives a scale of
                            ' about 4.167, a height of 3300 and a render DPI of 300.
                            Dim targetWidth As Integer = 2550
                            Dim scaleFactor As Double = targetWidth / pageSize.Width
                            Dim targetHeight As Integer = CInt(scaleFactor * pageSize.Height)
                            Dim renderDpi As Integer = CInt(72 * scaleFactor)
                            Dim bitmap As Bitmap = CType(pdfDocument.Render(i - 1, targetWidth, targetHeight, renderDpi, renderDpi, True), Bitmap)

                            Dim pageImage As New PaymentImage
                            pageImage.PaymentID = curPayment.PaymentID
                            pageImage.ImageType = AlmeVo.Enums.PaymentImageTypes.Check
                            pageImage.PageNumber = i
                            pageImage.Image = bitmap
                            pageImage.Image.SetResolution(res, res)

                            Dim cp As New CheckPage
                            ' mCheckPages was cleared and i counts up from 1, so each page is
                            ' appended in order.
                            If pageImage.PageNumber > mCheckPages.Count Then
                                cp = New CheckPage(If(ckSet Is Nothing, 1, ckSet.Dimensions), res, pageImage.PageNumber)
                                mCheckPages.Add(cp)
                            Else
                                cp = CType(mCheckPages(pageImage.PageNumber - 1), CheckPage)
                            End If

                            ' ImageType is set to Check just above, so each rendered page is
                            ' stored as cp.Check and the Stub branch is not reached on this path.
                            If pageImage.ImageType = AlmeVo.Enums.PaymentImageTypes.Check Then
                                cp.Check = pageImage

                                ' The first page gets the same whitened strip and centred
                                ' void/copy stamp as scanned checks.
                                If pageImage.PageNumber = 1 Then
                                    Dim resourceImage As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & IIf(curPayment.Voided, ".void", ".copy") & ".gif"))
                                    Dim g As Graphics = Graphics.FromImage(pageImage.Image)
                                    resourceImage.SetResolution(res, res)
                                    Try
                                        g.FillRectangle(Brushes.White, New RectangleF(0, pageImage.Image.Height - 112, pageImage.Image.Width, pageImage.Image.Height - 112))
                                    Catch ex As Exception
                                    End Try
                                    g.DrawImage(resourceImage, CInt((pageImage.Image.Width - resourceImage.Width) / 2), CInt((pageImage.Image.Height - resourceImage.Height) / 2))
                                    g.Dispose()
                                    resourceImage.Dispose()
                                End If
                            Else
                                cp.Stub = pageImage
                            End If
                        Next
                    End Using
                Catch ex As Exception
                    ' Decode and render errors are caught and shown here, so they do not reach
                    ' e.Error, and the full-size button still becomes visible.
                    XtraMessageBox.Show($"Error getting Avid Proof of Payment: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends. Zoom keeps the aspect ratio of the rendered PDF
    ''' pages. The full-size button is shown only if DoWork did not throw. Closing fStatus lets the
    ''' ShowDialog call in LoadCheckImages return.
    ''' </summary>
    Private Sub bwAvidPoP_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwAvidPoP.RunWorkerCompleted
        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)

        Try

            pbCheck.SizeMode = PictureBoxSizeMode.Zoom
            btnViewFullSize.Visible = e.Error Is Nothing

            If fStatus IsNot Nothing Then
                fStatus.Close()
                fStatus.Dispose()
            End If

            If e.Error IsNot Nothing Then
                XtraMessageBox.Show($"Error getting Avid Proof of Payment: {e.Error.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the kept PDF bytes to a temporary file named after the payment ID, overwriting any
    ''' earlier file for the same payment. The file is opened through the shell's associated
    ''' application. Failures are shown in a message box and not rethrown.
    ''' </summary>
    Private Sub btnViewFullSize_Click(sender As Object, e As System.EventArgs) Handles btnViewFullSize.Click

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)

        Try


            If mAvidPdfBytes IsNot Nothing Then
                Try
                    ' Open PDF in default viewer
                    Dim tempPath As String = IO.Path.Combine(IO.Path.GetTempPath(), $"AvidPayment_{curPayment.PaymentID}.pdf")
                    File.WriteAllBytes(tempPath, mAvidPdfBytes)
                    Process.Start(New ProcessStartInfo() With {.FileName = tempPath, .UseShellExecute = True})
                Catch ex As Exception
                    XtraMessageBox.Show($"Error opening PDF: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try


    End Sub

    ''' <summary>
    ''' Builds a 2550×1050 placeholder stub with red diagonals forming an X. A centred "missing"
    ''' label sits in a bordered, mostly opaque white box, and the result is shown in pbStub.
    ''' bmpStub is not disposed here because the picture box keeps displaying it.
    ''' </summary>
    Private Sub CreateMissingStubImage()

        Dim sw = System.Diagnostics.Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Payment Viewer.View Payment Details", False)

        Try


            bmpStub = New Bitmap(2550, 1050)
            bmpStub.SetResolution(res, res)
            Dim g As Graphics = Graphics.FromImage(bmpStub)
            Dim mf As Font = New Font("Arial", 24, FontStyle.Regular)
            Dim messAr As String = " Check Stub Image Missing"
            Dim messSz As SizeF = g.MeasureString(messAr, mf)

            ' The label is centred on the bitmap. For a measured text width w, x = (2550 - w) / 2,
            ' and y is found the same way from the height.
            Dim linePt As Point = New Point(CInt((bmpStub.Width - g.MeasureString(messAr, mf).Width) / 2), CInt((bmpStub.Height - g.MeasureString(messAr, mf).Height) / 2))
            Dim messRect As Rectangle = New Rectangle(linePt.X, linePt.Y, CInt(messSz.Width), CInt(messSz.Height))

            Using p As New Pen(Color.Firebrick, 6)
                g.DrawLine(p, 0, 0, bmpStub.Width, bmpStub.Height)
                g.DrawLine(p, bmpStub.Width, 0, 0, bmpStub.Height)
            End Using
            ' An alpha of 230 lets the red lines show faintly through the box behind the label.
            Using b As New SolidBrush(System.Drawing.Color.FromArgb(230, 255, 255, 255))
                g.FillRectangle(b, messRect)
            End Using
            Using p As New Pen(Color.Black, 2)
                g.DrawRectangle(p, messRect)
            End Using
            g.DrawString(messAr, mf, Brushes.Black, linePt)
            mf.Dispose()
            g.Dispose()

            pbStub.Image = bmpStub
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub


End Class
