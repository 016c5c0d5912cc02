' Shows one accounts-payable payment with its invoice lines and its check and stub images, and
' lets the user print copies, void, void and reissue, view a cleared check from the bank, or send
' a stop payment. The caller sets Payment, and optionally Invoice, before showing the form. Load
' then reads check settings, builds the page list mCheckPages, reloads the payment by ID and
' starts a background test of whether the bank has an image of the check. For a cleared
' proof-of-payment payment, the stored images are skipped and a PDF fetched by a worker is
' rendered into the same page list. Bank calls run on BackgroundWorkers while the modal status
' form fStatus blocks the UI; completion handlers and talbero events close it. Results reach the
' caller through DialogResult, NeedToSaveInvoice and PaymentVoided.
Imports AlmeVo
Imports APClasses
Imports System.IO
Imports System.Data.OleDb
Imports CaliberData
Imports SharedObjects
Imports Common_Objects
Imports Caliber.BankingIntegration.Models
Imports Caliber.BankingIntegration.Clients
Imports System.Linq
Imports DevExpress.XtraEditors
Imports ControlsLib

Public Class frmViewPayment

    ''' <summary>
    ''' Worker that fetches a cleared check image from the bank. btnViewClearedCheck_Click creates a
    ''' new one on each click, and its DoWork picks a branch by bank type.
    ''' </summary>
    Private WithEvents bwViewCheck As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Worker that downloads the proof-of-payment PDF and renders its pages. LoadCheckImages starts
    ''' it and then blocks on the status dialog until it finishes.
    ''' </summary>
    Private WithEvents bwAvidPoP As System.ComponentModel.BackgroundWorker

    Private curInvoice As APClasses.Invoice
    Private curPayment As APClasses.Payment
    ''' <summary>
    ''' LoadCheckImages resets this to Nothing on every call. btnViewFullSize_Click does nothing
    ''' while it is Nothing.
    ''' </summary>
    Private mAvidPdfBytes As Byte() = Nothing ' Stores the decoded PDF bytes from Avid
    ''' <summary>
    ''' Shared by LoadCheckSettings and doc_PrintPage. LoadCheckImages and GetNextBatchID declare
    ''' their own local SQL that hides this field.
    ''' </summary>
    Private SQL As String = ""
    ''' <summary>
    ''' Data access object passed to the constructor. Every query and stored procedure in the form
    ''' goes through it.
    ''' </summary>
    Private DT As CaliberData.Data
    Private bmpCheckwCopy As System.Drawing.Bitmap
    Private bmpCheck As System.Drawing.Bitmap 'check image
    Private bmpStub As System.Drawing.Bitmap 'stub image
    Private doc As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Resolution set on loaded and rendered images and passed to new CheckPage objects.
    ''' doc_PrintPage lowers it by the printer's MICR skew adjustment, for example a skew of 4 gives
    ''' 300. The new value then holds for every later image load in this form instance.
    ''' </summary>
    Private res As Integer = 304
    ''' <summary>
    ''' Filled by LoadCheckSettings, which must run before LoadCheckImages because new pages are
    ''' sized from ckSet.Dimensions. ckSet.Position picks the print layout in doc_PrintPage.
    ''' </summary>
    Private ckSet As CheckSetting
    Private bPrintCopy As Boolean = True
    ''' <summary>
    ''' Passed to Payment.Void. No code in this form assigns it, so it stays 0.
    ''' </summary>
    Private mTokenID As Integer = 0
    ''' <summary>
    ''' CheckPage objects in page order: index i holds page i+1. LoadCheckImages or the PDF worker
    ''' fills it, and display, page navigation and printing read it.
    ''' </summary>
    Private mCheckPages As New ArrayList
    ''' <summary>
    ''' 1-based page shown in the stub picture box. btnPrintCopy_Click uses it as its loop counter
    ''' so doc_PrintPage knows which page to draw, then restores the old value.
    ''' </summary>
    Private curPageNumber As Integer = 1
    ''' <summary>
    ''' Set only after a successful void, by either void path, so the caller knows the linked
    ''' invoice changed.
    ''' </summary>
    Private bNeedToSaveInvoice As Boolean = False
    ''' <summary>
    ''' Modal status form shared by the three ShowDialog callers. Whichever completion handler or
    ''' talbero event runs closes it, and that releases the blocked ShowDialog.
    ''' </summary>
    Private WithEvents fStatus As frmStatus
    ''' <summary>
    ''' Created in ApCheckImageAvailable or bwViewCheck_DoWork. It is declared WithEvents, so its
    ''' ItemNotFound and CancelWaitThread events are handled below. The stop-payment TALBERO branch
    ''' calls it directly.
    ''' </summary>
    Private WithEvents talbero As QUAVENO.Integration
    ''' <summary>
    ''' Set by talbero_ItemNotFound while the status dialog is up, and read by
    ''' btnViewClearedCheck_Click after the dialog returns.
    ''' </summary>
    Private bNoItemFound As Boolean = False
    Private bDemoMode As Boolean = False
    ''' <summary>
    ''' Set only by btnVoid_Click. Void and reissue leaves it False.
    ''' </summary>
    Private mPaymentVoided As Boolean = False
    ''' <summary>
    ''' Started by LoadPayment for bank-integrated check payments. Its DoWork shows the
    ''' cleared-check and stop-payment buttons and decides which of them is enabled.
    ''' </summary>
    Private WithEvents bwCheckAvailable As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Bank flags set by LoadPayment from the payment's GL account. More than one can be true. Stop
    ''' payment and image availability test them in fixed, different orders.
    ''' </summary>
    Private mbBankIsTALBERO As Boolean = False
    Private mbBankIsELMENIA As Boolean = False
    Private mbBankIsBIS As Boolean = False
    Private mbBankIsBIS2 As Boolean = False

    ''' <summary>
    ''' True after a successful void, whether by btnVoid or by void and reissue.
    ''' </summary>
    Public ReadOnly Property NeedToSaveInvoice() As Boolean
        Get
            Return bNeedToSaveInvoice
        End Get
    End Property

    ''' <summary>
    ''' Optional. When set, LoadCheckSettings uses its ClientID ahead of the payment's, and
    ''' VoidPayment takes its APBasis.
    ''' </summary>
    Public Property Invoice() As APClasses.Invoice
        Get
            Return curInvoice
        End Get
        Set(ByVal Value As APClasses.Invoice)
            curInvoice = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form loads, or Load does nothing. Load reloads the payment by
    ''' PaymentID and replaces this reference, so the getter may later return a different object
    ''' than the one set.
    ''' </summary>
    Public Property Payment() As APClasses.Payment
        Get
            Return curPayment
        End Get
        Set(ByVal Value As APClasses.Payment)
            curPayment = Value
        End Set
    End Property

    Public ReadOnly Property PaymentVoided() As Boolean
        Get
            Return mPaymentVoided
        End Get
    End Property

    ''' <summary>
    ''' Stores the data object that every later query uses. The icon and skin are applied before the
    ''' caller can show the form.
    ''' </summary>
    Public Sub New(ByRef mdt As CaliberData.Data)
        MyBase.New()

        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.LookAndFeel.SetSkinStyle(Common_Objects.Globals.CurrentTheme)

        DT = mdt
    End Sub

    ''' <summary>
    ''' Reads the payment with the given ID into curPayment, fills the invoice grid, sets the four
    ''' bank flags and, for bank-integrated checks, starts the background availability test.
    ''' </summary>
    Public Sub LoadPayment(ByVal pID As Integer)

        Dim RS As New DataSet
        Dim sTemp As String = ""
        Dim strSQL As String = ""
        ' Both bank buttons start hidden. bwCheckAvailable_DoWork shows them and sets their
        ' enabled state when it finishes, so for payments that skip that worker they stay hidden.
        btnStopPayment.Enabled = True
        btnViewClearedCheck.Enabled = True
        btnStopPayment.Visible = False
        btnViewClearedCheck.Visible = False

        strSQL = "EXEC LoadPayment " & xNullFunctions.iNull(pID, 1, True)
        DT.SelectFill(strSQL, "P", RS, sTemp)

        Try
            ' Only the first row is used, because the loop exits after handling it. With no rows,
            ' curPayment keeps its previous value and nothing else on the form changes.
            For Each row As DataRow In RS.Tables("P").Rows
                curPayment = New APClasses.Payment(row, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                If curPayment Is Nothing Then
                    Exit Sub
                Else
                    ' LoadPaymentDetails reads curPayment.PaymentID, so it must run after the
                    ' assignment above.
                    LoadPaymentDetails()
                    mbBankIsTALBERO = CommonFunctions.BankIsQUAVENO(curPayment.PaymentGLAccountID1, False)
                    mbBankIsELMENIA = CommonFunctions.BankIsELMENIA(curPayment.PaymentGLAccountID1)
                    mbBankIsBIS = CommonFunctions.IsBankIntegrationPartner(curPayment.PaymentGLAccountID1)
                    mbBankIsBIS2 = IsBankBis2(curPayment.PaymentGLAccountID1)
                    ' The availability test runs only when some bank flag is set and the payment
                    ' is a check, manual check or CAB bill pay. For example, an ACH payment on a
                    ' TALBERO account starts no worker, so both bank buttons stay hidden.
                    If (mbBankIsELMENIA Or mbBankIsTALBERO Or mbBankIsBIS Or mbBankIsBIS2) And (
                            curPayment.PaymentType1 = Enums.PaymentTypes.Check Or
                            curPayment.PaymentType1 = Enums.PaymentTypes.ManualCheck Or
                            curPayment.PaymentType1 = Enums.PaymentTypes.CAB_Bill_Pay
                        ) Then
                        bwCheckAvailable = New ComponentModel.BackgroundWorker
                        ' Runs ApCheckImageAvailable off the UI thread so the form finishes
                        ' loading without waiting for the bank.
                        bwCheckAvailable.RunWorkerAsync()
                    End If
                    Exit Sub
                End If
            Next
        Catch ex1 As ArgumentNullException
            MsgBox("Your credentials are missing. Please check the Advanced Integration settings for the bank in your Master Bank List.", MsgBoxStyle.Critical, AlmeVo.Globals.gBrandName)
        Catch ex As Exception
            MsgBox("Error while loading the payment.", MsgBoxStyle.Critical, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Fills dgMain with the invoices this payment paid. Each grid row keeps its source DataRow in
    ''' Tag.
    ''' </summary>
    Private Sub LoadPaymentDetails()

        Dim RS As New DataSet
        Dim sTemp As String = ""
        Dim strSQL As String = ""

        strSQL = "EXEC LoadPaymentDetails " & xNullFunctions.iNull(curPayment.PaymentID, 1, True)
        DT.SelectFill(strSQL, "Inv", RS, sTemp)

        '* Populate DataGridView
        dgMain.Rows.Clear()
        For Each row As DataRow In RS.Tables("Inv").Rows
            Dim newRow As New DataGridViewRow
            newRow.Tag = row
            ' The cell order must match the grid's column order. Values go through the
            ' xNullFunctions helpers, and the three amounts are shown with FormatCurrency, which
            ' uses the current culture.
            newRow.CreateCells(dgMain, _
                xNullFunctions.sNull(row("InvoiceNumber"), 0, True), _
                xNullFunctions.sNull(row("VendorCode"), 0, True), _
                xNullFunctions.sNull(row("Description"), 0, True), _
                xNullFunctions.sNull(row("AccountName"), 0, True), _
                xNullFunctions.sNull(row("CostCenterName"), 0, True), _
                FormatCurrency(xNullFunctions.decNull(row("Amount"), 0, True)), _
                FormatCurrency(xNullFunctions.decNull(row("Balance"), 0, True)), _
                FormatCurrency(xNullFunctions.decNull(row("Applied"), 0, True)))

            dgMain.Rows.Add(newRow)
        Next

    End Sub

    ''' <summary>
    ''' The order of steps matters. Settings load first because LoadCheckImages sizes pages from
    ''' ckSet. Images load before LoadPayment, so they use the caller's payment object. LoadPayment
    ''' then replaces curPayment with a fresh copy.
    ''' </summary>
    Private Sub frmViewPayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not curPayment Is Nothing Then
            '* Create checksettings object
            LoadCheckSettings()

            '* Create Check Page object and load images
            LoadCheckImages()

            '* Get payment details
            If Not curPayment Is Nothing Then
                ' The buttons set below read the Voided flag of this reloaded copy.
                LoadPayment(curPayment.PaymentID)
                ' An unprinted payment relabels the reprint button. Its click handler only shows a
                ' notice in either case.
                If curPayment.Printed = False Then
                    btnReprint.Text = " Print"
                    btnReprint.Image = ImageList1.Images.Item(9)
                End If
            End If
            btnReprint.Enabled = Not curPayment.Voided
            btnVoid.Enabled = Not curPayment.Voided
            btnVoidReissue.Enabled = Not curPayment.Voided


            ' The handler is attached only here, so printing copies depends on Load having run
            ' with a payment set.
            AddHandler doc.PrintPage, AddressOf doc_PrintPage

            '* Load images
            If mCheckPages.Count > 0 Then
                pbCheck.Image = CType(mCheckPages.Item(0), Common_Objects.CheckPage).Check.Image
                pbStub.Image = CType(mCheckPages.Item(0), Common_Objects.CheckPage).Stub.Image
            End If


            ' Users without the role lose both void buttons. The enabled states set above do not
            ' matter once the buttons are hidden.
            If Not gUsr.CheckRoleProperty("Void Payment", True) Then
                btnVoid.Visible = False
                btnVoidReissue.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds mCheckPages, either from the rendered proof-of-payment PDF or from the stored check
    ''' and stub images. VoidPayment also calls it after a void, so page 1 is redrawn with the void
    ''' overlay.
    ''' </summary>
    Private Sub LoadCheckImages()

        Dim sTemp As String = ""
        Dim SQL As String = ""
        Dim DS As New DataSet
        ' The list is cleared so that a second call, after a void, does not append a second set of
        ' pages.
        mCheckPages.Clear()
        pbCheck.SizeMode = PictureBoxSizeMode.StretchImage
        btnViewFullSize.Visible = False
        mAvidPdfBytes = Nothing

        ' All four conditions must hold. Otherwise the stored images below are used, even for this
        ' payment type.
        If curPayment.PaymentType1 = Enums.PaymentTypes.Avid AndAlso
           curPayment.AvidSubmissionStatus = "Cleared" AndAlso
           curPayment.AvidIsFinalState AndAlso
           curPayment.AvidPaymentID > 0 Then

            bwAvidPoP = New ComponentModel.BackgroundWorker()
            bwAvidPoP.WorkerSupportsCancellation = True
            bwAvidPoP.RunWorkerAsync()
            ' ShowDialog blocks here until bwAvidPoP_RunWorkerCompleted closes the form, so
            ' mCheckPages is filled by the time this method returns.
            fStatus = New frmStatus("Loading Avid Proof of Payment", True, False, False)
            fStatus.ShowDialog()

            ' Returning here skips the stored-image query entirely.
            Return
        End If

        SQL = "EXEC GetCheckImages " & xNullFunctions.iNull(curPayment.PaymentID, 1, True)

        ' If the query reports failure, mCheckPages stays empty.
        If DT.SelectFill(SQL, "CI", DS, sTemp) Then
            If DS.Tables("CI").Rows.Count > 0 Then
                For Each dr As DataRow In DS.Tables("CI").Rows
                    Dim image As New Common_Objects.PaymentImage(dr)
                    image.LoadImage(res)

                    '* Add images to Check and Stub pages
                    Dim curPage As Common_Objects.CheckPage
                    ' Rows must come in ascending page order with no gaps: a new page is created
                    ' when the number passes the count, otherwise page PageNumber is found at
                    ' index PageNumber-1. Example: rows (page 1 check), (page 1 stub), (page 2
                    ' stub) create page 1, reuse index 0, then create page 2.
                    If image.PageNumber > mCheckPages.Count Then
                        curPage = New Common_Objects.CheckPage(ckSet.Dimensions, res, image.PageNumber)
                        mCheckPages.Add(curPage)
                    Else
                        curPage = CType(mCheckPages.Item(image.PageNumber - 1), Common_Objects.CheckPage)
                    End If
                    If image.ImageType = Enums.PaymentImageTypes.Check Then
                        curPage.Check = image

                        '* Add page copy or void image
                        If image.PageNumber = 1 Then
                            Dim gVP As Graphics
                            Dim bmpVP As Bitmap = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("AP." & IIf(curPayment.Voided, "void", "copy") & ".gif"))
                            gVP = Graphics.FromImage(image.Image)
                            bmpVP.SetResolution(res, res)
                            Try
                                ' Paints a white band starting 112 pixels above the bottom edge.
                                ' Any error from the fill is ignored so the overlay is still
                                ' drawn.
                                gVP.FillRectangle(Brushes.White, New RectangleF(0, image.Image.Height - 112, image.Image.Width, image.Image.Height - 112))
                            Catch ex As Exception

                            End Try
                            ' Centers the overlay. Example: an image 2550 wide and an overlay 1000
                            ' wide put it at x = (2550 - 1000) / 2 = 775; the vertical position is
                            ' worked out the same way.
                            gVP.DrawImage(bmpVP, CSng((image.Image.Width - bmpVP.Width) / 2), CSng((image.Image.Height - bmpVP.Height) / 2))
                        End If
                    Else
                        ' Any image type other than Check is treated as the stub.
                        curPage.Stub = image
                    End If

                Next
            Else
                ' With no stored images, one page is built from empty PaymentImage objects, each
                ' numbered page 1 and loaded through LoadImage(res), so display and printing still
                ' find page 1.
                Dim curPage As New Common_Objects.CheckPage
                Dim chkImage As New Common_Objects.PaymentImage
                Dim stubImage As New Common_Objects.PaymentImage
                chkImage.ImageType = Enums.PaymentImageTypes.Check
                chkImage.PageNumber = 1
                chkImage.LoadImage(res)
                stubImage.ImageType = Enums.PaymentImageTypes.Stub
                stubImage.PageNumber = 1
                stubImage.LoadImage(res)
                curPage.Check = chkImage
                curPage.Stub = stubImage
                mCheckPages.Add(curPage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It fetches the encoded PDF, keeps the decoded bytes for the
    ''' full-size view, and renders each PDF page into mCheckPages as a check image.
    ''' </summary>
    Private Sub bwAvidPoP_DoWork(ByVal sender As Object, ByVal e As ComponentModel.DoWorkEventArgs) Handles bwAvidPoP.DoWork
        Dim strError As String = ""

        Dim ProofOfPayment As Common_Objects.Avid.ProofOfPaymentModel
        Dim AvidApi As New Common_Objects.Avid.AvidApi(strError)

        ' .Result blocks this worker thread until the async call completes.
        ProofOfPayment = AvidApi.GetProofOfPayment(curPayment.AvidPaymentID).Result

        If ProofOfPayment Is Nothing Then
            XtraMessageBox.Show("An error ocurred trying to get the Avid Proof of Payment.", "Avid Proof of Payment not available", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The null-conditional test skips rendering when the model is Nothing or its encoded text
        ' is empty. mCheckPages then stays empty.
        If Not String.IsNullOrEmpty(ProofOfPayment?.EncodedProofOfPayment) Then
            Try
                Dim PdfBytes() As Byte = Convert.FromBase64String(ProofOfPayment.EncodedProofOfPayment)

                ' Store PDF bytes for full view functionality
                mAvidPdfBytes = PdfBytes

                ' Process PDF bytes into Payment Images and check pages
                Dim pdfDoc As PdfiumViewer.PdfDocument = PdfiumViewer.PdfDocument.Load(New MemoryStream(PdfBytes))

                ' Each page is rendered 2550 pixels wide with its aspect ratio kept. Example: a
                ' 612 by 792 point page gives scaleFactor 2550/612 ≈ 4.167, height CInt(4.167 ×
                ' 792) = 3300 and dpi CInt(72 × 4.167) = 300.
                For pageNum As Integer = 1 To pdfDoc.PageCount

                    ' PageSizes and Render are zero-based, while pageNum counts from 1.
                    Dim pageSize As SizeF = pdfDoc.PageSizes(pageNum - 1)

                    Dim desiredWidth As Integer = 2550
                    Dim scaleFactor As Double = desiredWidth / pageSize.Width
                    Dim desiredHeight As Integer = CInt(scaleFactor * pageSize.Height)
                    Dim dpi As Integer = CInt(72 * scaleFactor)
                    Dim pageImage As Bitmap = pdfDoc.Render(pageNum - 1, desiredWidth, desiredHeight, dpi, dpi, True)

                    Dim image As New Common_Objects.PaymentImage
                    image.PaymentID = curPayment.PaymentID
                    ' Every rendered page is stored as the Check image, so the Else branch below
                    ' never runs here. Stub keeps whatever the CheckPage constructor gives it.
                    image.ImageType = Enums.PaymentImageTypes.Check
                    image.PageNumber = pageNum
                    image.Image = pageImage
                    ' SetResolution changes only the resolution metadata, not the pixel count. It
                    ' decides the printed size in doc_PrintPage: 2550 pixels at 304 print about
                    ' 838.8 hundredths of an inch wide.
                    image.Image.SetResolution(res, res)

                    '* Add images to Check and Stub pages
                    Dim curPage As New Common_Objects.CheckPage
                    If image.PageNumber > mCheckPages.Count Then
                        curPage = New Common_Objects.CheckPage(ckSet.Dimensions, res, image.PageNumber)
                        mCheckPages.Add(curPage)
                    Else
                        curPage = CType(mCheckPages.Item(image.PageNumber - 1), Common_Objects.CheckPage)
                    End If
                    If image.ImageType = Enums.PaymentImageTypes.Check Then
                        curPage.Check = image

                        '* Add page copy or void image
                        If image.PageNumber = 1 Then
                            Dim gVP As Graphics
                            Dim bmpVP As Bitmap = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("AP." & IIf(curPayment.Voided, "void", "copy") & ".gif"))
                            gVP = Graphics.FromImage(image.Image)
                            bmpVP.SetResolution(res, res)
                            Try
                                gVP.FillRectangle(Brushes.White, New RectangleF(0, image.Image.Height - 112, image.Image.Width, image.Image.Height - 112))
                            Catch ex As Exception

                            End Try
                            gVP.DrawImage(bmpVP, CSng((image.Image.Width - bmpVP.Width) / 2), CSng((image.Image.Height - bmpVP.Height) / 2))
                        End If
                    Else
                        curPage.Stub = image
                    End If
                Next
            Catch ex As Exception
                XtraMessageBox.Show($"Error getting Avid Proof of Payment: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Zoom fits the tall rendered page into the box, the full-size button
    ''' is shown, and closing the status form lets LoadCheckImages return.
    ''' </summary>
    Private Sub bwAvidPoP_RunWorkerCompleted(ByVal sender As Object, ByVal e As ComponentModel.RunWorkerCompletedEventArgs) Handles bwAvidPoP.RunWorkerCompleted
        pbCheck.SizeMode = PictureBoxSizeMode.Zoom
        btnViewFullSize.Visible = True
        If Not fStatus Is Nothing Then
            fStatus.Close()
            fStatus.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the stored PDF bytes in the default PDF program.
    ''' </summary>
    Private Sub btnViewFullSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewFullSize.Click
        If mAvidPdfBytes IsNot Nothing Then
            Try
                ' Create a temporary PDF file to open in default PDF viewer
                Dim tempPdfPath = Path.Combine(Path.GetTempPath(), $"AvidPayment_{curPayment.PaymentID}.pdf")

                ' Write PDF bytes to temp file
                File.WriteAllBytes(tempPdfPath, mAvidPdfBytes)

                ' Open PDF in default viewer
                Process.Start(New ProcessStartInfo With {
                    .FileName = tempPdfPath,
                    .UseShellExecute = True
                })

            Catch ex As Exception
                XtraMessageBox.Show($"Error opening PDF: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws a 2550 by 1050 placeholder with a red X from corner to corner and a centered label on
    ''' a translucent white box, then shows it in pbStub.
    ''' </summary>
    Private Sub CreateMissingStubImage()

        bmpStub = New Bitmap(2550, 1050)
        bmpStub.SetResolution(res, res)
        Dim g As Graphics = Graphics.FromImage(bmpStub)
        Dim s As String = " Check Stub Image Missing"
        Dim font As New Font("Arial", 24, FontStyle.Regular)
        Dim textSize As SizeF = g.MeasureString(s, font)
        ' Centers the label. Example: text 400 wide gives x = (2550 - 400) / 2 = 1075. Point takes
        ' integers, so VB converts the Single results.
        Dim position As New Point((bmpStub.Width - g.MeasureString(s, font).Width) / 2, (bmpStub.Height - g.MeasureString(s, font).Height) / 2)
        Dim area As New Rectangle(position.X, position.Y, textSize.Width, textSize.Height)

        g.DrawLine(New Pen(System.Drawing.Color.Firebrick, 6), 0, 0, bmpStub.Width, bmpStub.Height)
        g.DrawLine(New Pen(System.Drawing.Color.Firebrick, 6), bmpStub.Width, 0, 0, bmpStub.Height)

        ' An alpha of 230 out of 255 leaves the red lines faintly visible behind the label box.
        g.FillRectangle(New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(230, 255, 255, 255)), area)
        g.DrawRectangle(New Pen(System.Drawing.Color.Black, 2), area)

        g.DrawString(s, font, Brushes.Black, position)
        pbStub.Image = bmpStub

    End Sub

    ''' <summary>
    ''' Same drawing as CreateMissingStubImage, but 1100 pixels high and shown in pbCheck.
    ''' </summary>
    Private Sub CreateMissingCheckImage()

        bmpCheck = New Bitmap(2550, 1100)
        bmpCheck.SetResolution(res, res)
        Dim g As Graphics = Graphics.FromImage(bmpCheck)
        Dim s As String = " Check Image Missing"
        Dim font As New Font("Arial", 24, FontStyle.Regular)
        Dim textSize As SizeF = g.MeasureString(s, font)
        Dim position As New Point((bmpCheck.Width - g.MeasureString(s, font).Width) / 2, (bmpCheck.Height - g.MeasureString(s, font).Height) / 2)
        Dim area As New Rectangle(position.X, position.Y, textSize.Width, textSize.Height)

        g.DrawLine(New Pen(System.Drawing.Color.Firebrick, 6), 0, 0, bmpCheck.Width, bmpCheck.Height)
        g.DrawLine(New Pen(System.Drawing.Color.Firebrick, 6), bmpCheck.Width, 0, 0, bmpCheck.Height)

        g.FillRectangle(New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(230, 255, 255, 255)), area)
        g.DrawRectangle(New Pen(System.Drawing.Color.Black, 2), area)

        g.DrawString(s, font, Brushes.Black, position)
        pbCheck.Image = bmpCheck

    End Sub

    ''' <summary>
    ''' Closing this way returns Cancel. Callers check NeedToSaveInvoice to learn whether anything
    ''' changed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The toggle is keyed on the button's current text, so the literal must match exactly,
    ''' including its leading space.
    ''' </summary>
    Private Sub btnShowStub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowStub.Click

        If btnShowStub.Text = " Show Stub" Then
            btnShowStub.Text = " Show Check"
            pbStub.Visible = True
            pbCheck.Visible = False
            btnShowStub.ImageIndex = 5
            ' Page arrows appear only for multi-page payments, and only in stub view. The check
            ' box always shows page 1.
            btnRight.Visible = mCheckPages.Count > 1
            btnLeft.Visible = mCheckPages.Count > 1

            btnRight.Enabled = True
            btnLeft.Enabled = False
        Else
            btnShowStub.Text = " Show Stub"
            pbStub.Visible = False
            pbCheck.Visible = True
            btnShowStub.ImageIndex = 6
            btnRight.Visible = False
            btnLeft.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Prints one job per page. Each doc.Print raises PrintPage once, and doc_PrintPage never sets
    ''' HasMorePages.
    ''' </summary>
    Private Sub btnPrintCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintCopy.Click

        '* Get printer
        If pd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            bPrintCopy = True
            '* Create checksettings object
            LoadCheckSettings()

            '* Set printer
            doc.PrinterSettings = pd1.PrinterSettings
            '* Print check data
            Dim n As Integer = curPageNumber
            ' The For loop assigns the field curPageNumber, which doc_PrintPage reads. Example:
            ' with 3 pages it prints pages 1, 2 and 3, then restores the earlier value so the stub
            ' view stays on the same page.
            For curPageNumber = 1 To mCheckPages.Count
                doc.Print()
            Next
            curPageNumber = n

        End If

    End Sub

    ''' <summary>
    ''' Loads the check layout for the client, taken from Invoice when it is set and from the
    ''' payment otherwise. If several rows come back, the last one wins. A default CheckSetting is
    ''' used when no row comes back and none was loaded before.
    ''' </summary>
    Private Sub LoadCheckSettings()

        Dim RS As New System.Data.DataSet
        Dim sTemp As String = ""

        If Not Invoice Is Nothing Then
            SQL = "EXEC LoadCheckSetting " & xNullFunctions.iNull(Invoice.ClientID, 1, True)
            If Not DT.SelectFill(SQL, "CS", RS, sTemp) Then
            End If
        ElseIf Not curPayment Is Nothing Then
            SQL = "EXEC LoadCheckSetting " & xNullFunctions.iNull(curPayment.ClientID, 1, True)
            DT.SelectFill(SQL, "CS", RS, sTemp)
        End If

        ' The table is missing when neither object is set or the query failed. In that case a
        ' ckSet from an earlier call is kept.
        If Not RS.Tables("CS") Is Nothing Then
            For Each row As DataRow In RS.Tables("CS").Rows
                ckSet = New CheckSetting(row, DT)
            Next
        End If
        If ckSet Is Nothing Then
            ckSet = New CheckSetting(DT)
        End If

    End Sub

    ''' <summary>
    ''' Draws the current page: the check image once and its stub image twice, in three vertical
    ''' slots chosen by ckSet.Position and shifted by this printer's stored adjustments.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim img As System.Drawing.Image
        Dim stubImg As System.Drawing.Image
        Dim yCheck As Integer
        Dim yStub1 As Integer = 0
        Dim yStub2 As Integer = 368
        Dim yStub3 As Integer

        img = CType(mCheckPages.Item(curPageNumber - 1), Common_Objects.CheckPage).Check.Image
        stubImg = CType(mCheckPages.Item(curPageNumber - 1), Common_Objects.CheckPage).Stub.Image
        ' The third slot depends on the check image height. Example: a height of 1050 gives 1100 -
        ' 350 = 750.
        yStub3 = 1100 - (img.Height / 3)

        Dim x As Integer = -3
        Dim adjAdjUpDown As Integer = 0
        Dim adjAdjRightLeft As Integer = 0
        Dim adjAdjMICRSkew As Integer = 0

        Dim printerADJ As New DataSet

        Dim sTemp As String = ""

        Dim yCheck1 As Integer = 0
        Dim yStub11 As Integer = 0

        ' Position 0 prints check, stub, stub from top to bottom; 1 prints stub, check, stub; 2
        ' prints stub, stub, check. Any other value leaves all three offsets at 0.
        If ckSet.Position = 0 Then
            yCheck = yStub1
            yCheck1 = yStub2
            yStub11 = yStub3
        ElseIf ckSet.Position = 1 Then
            yCheck1 = yStub1
            yCheck = yStub2
            yStub11 = yStub3
        ElseIf ckSet.Position = 2 Then
            yCheck1 = yStub1
            yStub11 = yStub2
            yCheck = yStub3
        End If

        ' Looks up adjustments by the check document type and the selected printer name. If
        ' several rows come back, the last one wins; with no rows, all three adjustments stay 0.
        SQL = String.Format("EXEC GetPrinterAdjustments {0:d},", Enums.PrinterSettingsDocTypes.Check) & _
            xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True)

        DT.SelectFill(SQL, "PS", printerADJ, sTemp)
        For Each row As DataRow In printerADJ.Tables("PS").Rows
            adjAdjUpDown = CInt(xNullFunctions.iNull(row("AdjUpDown"), 0, True))
            adjAdjRightLeft = CInt(xNullFunctions.iNull(row("AdjRightLeft"), 0, True))
            adjAdjMICRSkew = CInt(xNullFunctions.iNull(row("AdjMICRSkew"), 0, True))
        Next

        ' This writes the shared res field, which later image loads use. This page's drawing is
        ' not changed by it, since its images already carry their resolution.
        If adjAdjMICRSkew <> 0 Then
            res = 304 - adjAdjMICRSkew
        End If

        ' Example: a right-left adjustment of 4 gives x = -3 + 5 = 2. An up-down adjustment of 8
        ' moves every slot up by 10.
        x = x + (adjAdjRightLeft * 1.25) 'right 25% of resolution
        yCheck = CInt(yCheck - (adjAdjUpDown * 1.25))
        yCheck1 = CInt(yCheck1 - (adjAdjUpDown * 1.25))
        yStub11 = CInt(yStub11 - (adjAdjUpDown * 1.25))

        ' The size turns pixels into hundredths of an inch, the default page unit, using the
        ' image's own resolution. For example, 2550 pixels at 304 draw about 838.8 units wide.
        e.Graphics.DrawImage(img, x, yCheck, img.Width * 100.0F / img.HorizontalResolution, img.Height * 100.0F / img.VerticalResolution)
        Dim stubSize As New System.Drawing.SizeF(stubImg.Width * 100.0F / stubImg.HorizontalResolution, stubImg.Height * 100.0F / stubImg.VerticalResolution)
        ' The same stub image is drawn at both stub slots.
        e.Graphics.DrawImage(stubImg, x, yCheck1, stubSize.Width, stubSize.Height)
        e.Graphics.DrawImage(stubImg, x, yStub11, stubSize.Width, stubSize.Height)


    End Sub

    ''' <summary>
    ''' Shows a notice only. Nothing is printed from this button.
    ''' </summary>
    Private Sub btnReprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReprint.Click
        MsgBox("This feature is not active, please contact Veltrix Systems for questions.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
    End Sub

    ''' <summary>
    ''' On success it flags PaymentVoided, returns OK to the caller and closes the form.
    ''' </summary>
    Private Sub btnVoid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoid.Click
        If VoidPayment(True) Then
            mPaymentVoided = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks the guards in order: not manual or online, not API-imported, not reconciled, and the
    ''' user confirms. It then asks for a date and reason, checks the date rules and the time window
    ''' for proof-of-payment payments, and finally voids and reverses the entries. It returns True
    ''' only when Payment.Void succeeds.
    ''' </summary>
    Private Function VoidPayment(ByVal bShowResult As Boolean) As Boolean

        '* Make sure payment is manual/online or cleared/reconciled
        If curPayment.ManualPayment Then
            MsgBox("A manual or on-line payment cannot be voided directly, the entire invoice must be voided.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf curPayment.FromAPI Then
            MsgBox("A payment imported via the Veltrix API cannot be voided directly, the entire invoice must be voided.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf curPayment.Reconciled Then
            MsgBox("Payments that have been reconciled cannot be voided, you must first rollback the reconciliation for the payment in question.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf MsgBox("Voiding a payment cannot be undone." & vbCrLf & vbCrLf & "Are you sure you want to void this payment?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Void Payment") = MsgBoxResult.No Then
            Return False
        Else

            '** Get information for void
            Dim msg As String = ""
            Dim vdate As Date = Today
            Dim reason As String = ""

            ' The accounting basis comes from Invoice when it is set, else from the payment, and
            ' is passed to the reason dialog.
            Dim curAPBasis As Enums.AccountingBasis = Nothing
            If curInvoice Is Nothing Then
                If Not curPayment Is Nothing Then
                    curAPBasis = curPayment.APBasis
                End If
            Else
                curAPBasis = curInvoice.APBasis
            End If

            Dim fR As New frmReason(frmReason.ReasonCodes.PaymentVoid, curAPBasis)
            If fR.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The date passes through a short-date string and back to Date, which drops any
                ' time part.
                vdate = fR.SelectedDate.ToShortDateString
                reason = fR.ReasonText

                '* Check the posting date of the voided invoice
                Dim strError As String = ""
                ' Three date checks run in order: the posting-date rule from CheckVoidPostingDate
                ' with its own error text, then the void date must not be before the payment date,
                ' then a date on or before the last AP closing date needs ClosedPeriodMsgBox to
                ' return True.
                If New APClasses.MgmtCoFunctions().CheckVoidPostingDate(curPayment.PaymentDate, vdate, strError, False, gUsr) = False Then
                    MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                ElseIf vdate < curPayment.PaymentDate Then
                    MsgBox("You are attempting to Void this payment using a Void Date that is prior to the Posting Date of the payment, please choose another date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return False
                ElseIf vdate <= SharedObjects.Globals.CCSettings.GetLastClosingDate(curPayment.ClientID, Enums.ClosingTypes.AP) AndAlso Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                    Return False
                End If

                ' The time-window rules apply only to this payment type with a submission status
                ' other than PENDING, ERRORED or empty.
                If curPayment.PaymentType1 = Enums.PaymentTypes.Avid AndAlso
                   curPayment.AvidSubmissionStatus <> "PENDING" AndAlso
                   curPayment.AvidSubmissionStatus <> "ERRORED" AndAlso
                   curPayment.AvidSubmissionStatus <> "" Then

                    Dim estTime As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById("Eastern Standard Time")
                    Dim currentEstTime As DateTime = TimeZoneInfo.ConvertTimeFromUtc(DateTime.UtcNow, estTime)
                    ' The cutoff is 15:00 Eastern on the current Eastern date.
                    Dim limitTimeToday As DateTime = currentEstTime.Date.AddHours(15)
                    Dim currentTimeGreaterThanLimitTimeToday As Boolean = currentEstTime >= limitTimeToday

                    ' Determine if the payment can be voided based on time constraints
                    Dim showSVMSG As Boolean = False
                    Dim showSVBDL As Boolean = False
                    Dim showSVCHECK As Boolean = False
                    ' AvidVoidable starts True on every attempt, and the rules below clear it
                    ' before Void runs.
                    curPayment.AvidVoidable = True

                    ' The submission timestamp, minus its stored offset in minutes, is treated as
                    ' UTC and converted to Eastern.
                    Dim submissionTimeCt As DateTime = TimeZoneInfo.ConvertTimeFromUtc(curPayment.AvidSubmissionDate.AddMinutes(-curPayment.AvidSubmissionDateOffset), estTime)

                    ' Example with now at 16:00 ET: submitted today at 14:00 asks for
                    ' confirmation, and submitted today at 15:30 is refused. Before 15:00 today
                    ' nothing is asked. For another day, a submission before yesterday's 15:00, or
                    ' any time after today's cutoff, asks. Submitted yesterday at 16:00 with now
                    ' at 10:00 voids without a prompt.
                    If submissionTimeCt.Date = limitTimeToday.Date Then
                        If currentTimeGreaterThanLimitTimeToday Then
                            If submissionTimeCt < limitTimeToday Then
                                showSVMSG = True
                            Else
                                showSVBDL = True
                            End If
                            curPayment.AvidVoidable = False
                        End If
                    ElseIf submissionTimeCt < limitTimeToday.AddDays(-1) OrElse currentTimeGreaterThanLimitTimeToday Then
                        showSVCHECK = True
                        curPayment.AvidVoidable = False
                    End If

                    ' Display relevant messages and handle user input
                    If showSVBDL Then
                        MsgBox("This payment was submitted to Avid after 3pm ET. This payment can be voided in Avid until the next business day prior to 3pm ET.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Return False
                    End If

                    If showSVMSG Then
                        If MsgBox("This payment was submitted before 3pm ET and current time is after 3pm ET. This payment can be voided in Veltrix but you must contact Avid support at support@avidxchange.com" & vbCrLf & vbCrLf & "Are you sure you want to void this payment only in Veltrix?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Void Payment") = MsgBoxResult.No Then
                            Return False
                        End If
                    End If

                    If showSVCHECK Then
                        If MsgBox("This payment was submitted in a previous day out of the limit time range. This payment can be voided in Veltrix but you must contact Avid support at support@avidxchange.com" & vbCrLf & vbCrLf & "Are you sure you want to void this payment only in Veltrix?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Void Payment") = MsgBoxResult.No Then
                            Return False
                        End If
                    End If
                End If

                ' msg returned by Void is not shown here. On success the MCB entries tied to this
                ' payment are reversed on the void date, within the management company's
                ' posting-day limit.
                If curPayment.Void(vdate, mTokenID, reason, msg) Then
                    Dim MCBEngine As New MCBClasses.MCBArTransaction(DT, curPayment.ClientID, gUsr)
                    MCBEngine.ReverseMCBEntriesFromPaymentId(curPayment.PaymentID, vdate, gMgmtCoPostingDaysLimit, Me, reason, True)
                    ' Marked locally so that LoadCheckImages picks the void overlay.
                    curPayment.Voided = True
                    If bShowResult Then
                        LoadCheckImages()
                        pbCheck.Refresh()
                    End If
                    ' Void and reissue passes bShowResult False, so the images are not redrawn
                    ' before that form closes.
                    bNeedToSaveInvoice = True
                    Return True
                End If
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' After a successful void, it creates a new payment of the same type and amount for the same
    ''' invoices, prints it, and closes with Cancel. PaymentVoided stays False while
    ''' NeedToSaveInvoice is True.
    ''' </summary>
    Private Sub btnVoidReissue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoidReissue.Click

        If VoidPayment(False) Then

            '**  Void the check and reset button options
            Dim batchID As Integer = GetNextBatchID(Enums.BatchTypes.InvoicePayments, "Invoice Payments", Now(), "Void and reissue of payment (PaymentID = " & curPayment.PaymentID & ")")
            Dim sTemp As String = ""

            '** Create a new payment
            Dim newPayment As New APClasses.Payment(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False, curPayment.PaymentType1)
            Dim GlCleanUp As Boolean = False

            Dim PayPaidList As New ArrayList
            Dim AccPayList As New ArrayList
            Dim ClAcList As New ArrayList
            Dim ChkPrintVR As New CheckPrinting(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim AcctPayVR As New AccountPaymentCollection(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim ClAcctVR As New ClientAccountCollection(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim PayItemVR As New PaymentItem(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

            ClAcctVR.APBasis = curPayment.APBasis
            ClAcctVR.ClientID = curPayment.ClientID
            AcctPayVR.AccountID1 = curPayment.PaymentGLAccountID1
            AcctPayVR.PaymentCCID = curPayment.PaymentCCID
            AcctPayVR.ClientID = ClAcctVR.ClientID
            ' The new payment gets fresh copies of the invoices linked to the old one, with every
            ' line fully applied. The ClientAccount, AccountPayment and PaymentItem objects are
            ' nested the same way btnRedrawCheckImage_Click nests them for RedrawCheck.
            LoadPaymentInvoices(newPayment, curPayment.PaymentID)
            PayItemVR.Invoices = newPayment.Invoices
            PayItemVR.Payee = curPayment.PayeeName
            PayItemVR.PayeeID = curPayment.PayeeID
            PayItemVR.PayeeType = curPayment.PayeeType

            AcctPayVR.PaymentItems.Add(PayItemVR)
            ClAcctVR.Accounts.Add(AcctPayVR)

            '** Construct message that will be used in the void transaction support text
            Dim newMsgVR As String = ""
            ' Example: invoice numbers A1, empty and B2 give "Invoice # A1; B2". Empty numbers are
            ' skipped, and no separator follows the last invoice.
            For Each Invoice As APClasses.Invoice In newPayment.Invoices
                newMsgVR = newMsgVR & IIf(Invoice.InvoiceNumber = "", "", Invoice.InvoiceNumber & IIf(newPayment.Invoices.IndexOf(Invoice) < newPayment.Invoices.Count - 1, "; ", ""))
            Next
            If newMsgVR <> "" Then
                newMsgVR = "Invoice # " & newMsgVR
            End If

            With newPayment
                .PaymentGLAccountID1 = curPayment.PaymentGLAccountID1
                .PaymentCCID = curPayment.PaymentCCID
                .BatchID = batchID
                .Amount = curPayment.Amount
                .APBasis = curPayment.APBasis
                .ClientID = curPayment.ClientID
                .PayeeAddress = PayItemVR.PayeeAddress
                .PayeeID = curPayment.PayeeID
                .PayeeName = curPayment.PayeeName
                .PayeeType = curPayment.PayeeType
                ' The new payment is dated today and saved once before printing, with Printed
                ' still False.
                .PaymentDate = Today
                .Save(DT, sTemp)
            End With

            Dim bIsOnLinePayment As Boolean = False

            ' A check, Manual, CaliPay and any type not listed pass False to PrintCheck and print.
            Select Case newPayment.PaymentType1
                Case Enums.PaymentTypes.ACH
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.OnlineCheck
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.OnlineEFT
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.PaperDraft
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.PaperSignature
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.ManualCheck
                    bIsOnLinePayment = False
                Case Enums.PaymentTypes.WireTransfer
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.ICCard
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.ProCard
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.PayLine
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.CreditCard
                    bIsOnLinePayment = True
                Case Enums.PaymentTypes.CaliPay
                    'message stays the same

            End Select

            ' On success it is saved again with Printed set. GlCleanUp never changes from False
            ' here, so the inner block runs whenever PrintCheck returns True. If printing fails,
            ' the saved payment stays unprinted.
            If ChkPrintVR.PrintCheck(newPayment, AcctPayVR, ClAcctVR, bIsOnLinePayment, newMsgVR) = True Then
                If GlCleanUp = False Then
                    PayPaidList.Add(newPayment)
                    AccPayList.Add(AcctPayVR)
                    ClAcList.Add(ClAcctVR)
                    newPayment.Printed = True
                    newPayment.Save(DT, sTemp)
                End If
            End If
            ' The form returns Cancel even when the reissue succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Runs the GetNextBatchID procedure with the batch type, description, date, support text and
    ''' the current user's RefID, and returns the integer it selects.
    ''' </summary>
    Public Function GetNextBatchID(ByVal btID As Integer, ByVal desc As String, ByVal bDate As Date, ByVal supText As String) As Integer
        Dim SQL As String = ""
        Dim sTemp As String = ""
        Dim batchID As Integer = 0

        SQL = "EXEC GetNextBatchID " & xNullFunctions.iNull(btID, 1, True) & ", " & _
            xNullFunctions.sNull(desc, 1, True) & ", " & _
            xNullFunctions.dNull(bDate, 1, True) & ", " & _
            xNullFunctions.sNull(supText, 1, True) & ", " & _
            xNullFunctions.iNull(gUsr.RefID, 1, True)
        DT.SelectScalarInteger(SQL, batchID, sTemp)

        Return batchID

    End Function
    ''' <summary>
    ''' Replaces p.Invoices with the invoices linked to payment pID. For each invoice it loads only
    ''' the line items tied to that payment and sets both PaymentAmount and AmountApplied to the
    ''' line's full Amount.
    ''' </summary>
    Private Sub LoadPaymentInvoices(ByRef p As APClasses.Payment, ByVal pID As Integer)

        Dim RS As New DataSet
        Dim sTemp As String = ""
        Dim strSQL As String = ""
        '* Remove any invoices currently associated with the payment
        p.Invoices.Clear()

        strSQL = "EXEC LoadInvoicesLinkedToPayment " & xNullFunctions.iNull(pID, 1, True)
        ' If the query fails, p is left with an empty invoice list.
        If DT.SelectFill(strSQL, "Inv", RS, sTemp) Then

            For Each row As DataRow In RS.Tables("Inv").Rows

                '* Load invoice header information
                Dim inv As New APClasses.Invoice(row, DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                '* Load line items assigned to the invoice
                Dim iRS As New DataSet
                strSQL = "EXEC LoadLineItemsForReissuedPayment " & xNullFunctions.iNull(pID, 1, True) & ", " & xNullFunctions.iNull(inv.InvoiceID, 1, True)
                ' An invoice whose line query fails or returns nothing is still added, with no
                ' lines.
                If DT.SelectFill(strSQL, "Line", iRS, sTemp) Then
                    For Each iRow As DataRow In iRS.Tables("Line").Rows
                        Dim liv As New APClasses.InvoiceLineItem(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID, iRow)
                        liv.PaymentAmount = liv.Amount
                        liv.AmountApplied = liv.Amount
                        inv.LineItems.Add(liv)
                    Next iRow
                End If

                '* Add invoice to the line item
                p.Invoices.Add(inv)

            Next row

        End If

    End Sub

    ''' <summary>
    ''' Example with 3 pages, on page 2: Left moves to page 1, disables Left and enables Right.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLeft.Click
        If curPageNumber > 1 Then
            curPageNumber -= 1
            ShowCurrentStubPage()
            btnLeft.Enabled = curPageNumber > 1
            btnRight.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Example with 3 pages, on page 2: Right moves to page 3, disables Right and enables Left.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRight.Click
        If curPageNumber < mCheckPages.Count Then
            curPageNumber += 1
            ShowCurrentStubPage()
            btnRight.Enabled = curPageNumber < mCheckPages.Count
            btnLeft.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the stub box changes page. The check box keeps page 1.
    ''' </summary>
    Private Sub ShowCurrentStubPage()
        pbStub.Image = CType(mCheckPages.Item(curPageNumber - 1), Common_Objects.CheckPage).Stub.Image
        pbStub.Refresh()
    End Sub

    Private Sub frmViewPayment_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Picks the status text by bank flag, runs bwViewCheck under the modal status form, and once
    ''' the form closes shows a not-found message if talbero reported that the item was not found.
    ''' </summary>
    Private Sub btnViewClearedCheck_Click(sender As Object, e As EventArgs) Handles btnViewClearedCheck.Click

        ' Reset on every click so that an earlier not-found result is not shown again.
        bNoItemFound = False

        If mbBankIsTALBERO Then
            'pass
        ElseIf mbBankIsELMENIA Then
            'pass
        End If

        If Not curPayment Is Nothing Then

            Dim loadFrom = "Loading check from DataVault."
            If mbBankIsELMENIA Then
                loadFrom = "Loading check from ConnectLive!"
            End If

            ' Holding Ctrl while clicking turns on demo mode for this one request. Only the QUAVENO
            ' branch passes it on, and it is cleared once the dialog closes.
            bDemoMode = My.Computer.Keyboard.CtrlKeyDown
            bwViewCheck = New System.ComponentModel.BackgroundWorker
            bwViewCheck.WorkerSupportsCancellation = True
            bwViewCheck.RunWorkerAsync()
            fStatus = New frmStatus(loadFrom, True, False, False)
            fStatus.ShowDialog()

            bDemoMode = False

            ' The flag is read only after ShowDialog returns, which happens once a completion
            ' handler or talbero event closes the status form.
            If bNoItemFound Then
                MsgBox("Unable to locate the check at " & IIf(mbBankIsELMENIA, "Western Alliance Bank (WAB)", "Columbia Bank") & ".  It may not have cleared yet, or it may be a check that was cleared prior to starting " & IIf(mbBankIsELMENIA, "ConnectLive!", "DataVault") & " integration.", MsgBoxStyle.Exclamation, "Check Not Found")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the API client used by the ELMENIA stop-payment branch. The stored payment info must
    ''' load, and the key and endpoint come from the payment's GL account.
    ''' </summary>
    Private Function GetAllianceFromDb() As ZalnoTia.AllianceAPI

        Dim oParams(0) As OleDbParameter
        Dim RS As New DataSet
        Dim sTemp As String = ""

        oParams(0) = BuildParam.BuildParam(OleDbType.Integer, curPayment.PaymentID, "@PaymentID", ParameterDirection.Input, 0)

        ' A failed lookup throws with the stored-procedure error text. The ELMENIA stop-payment branch
        ' catches it and shows the message.
        If Not DT.ExecuteSPFill("ELMENIA_GetPaymentInfo", oParams, "PI", RS, sTemp) Then
            Throw New Exception(sTemp)
        End If

        Dim sEndPoint As String = ""
        Dim sApiKey As String = ""

        For Each row As DataRow In RS.Tables("PI").Rows
            Dim nBankAccountNo As Long = xNullFunctions.lNull(row("BankAccountNumber"), 0, True)
            Dim intCheckNumber As Integer = xNullFunctions.iNull(row("CheckNumber"), 0, True)
            Dim dPostedDate As Date = xNullFunctions.dNull(row("PostedDate"), 0, True)
            Dim decTransactionAmount As Decimal = xNullFunctions.decNull(row("TransactionAmount"), 0, True)
            Dim lngTraceNumber As Long = xNullFunctions.lNull(row("TraceNumber"), 0, True)


        Next

        ' Key and endpoint are filled in this order and passed to the constructor in the same
        ' order.
        Common_Objects.CommonFunctions.GetAABAPIInfo(1, curPayment.PaymentGLAccountID1, sApiKey, sEndPoint)
        Return New ZalnoTia.AllianceAPI(sApiKey, sEndPoint, gUsr.RefID)
    End Function

    ''' <summary>
    ''' Runs on the worker thread and picks a branch by bank type. Only the CAB and
    ''' integration-partner branches put a list of CheckImage into e.Result for the completion
    ''' handler; the other branches report through message boxes or talbero events.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheck.DoWork

        Dim bankType As Enums.AdvancedIntegrationBanks = CommonFunctions.BankIsAdvancedIntegration(curPayment.PaymentGLAccountID1)

        If bankType = Enums.AdvancedIntegrationBanks.QUAVENO Then
            Dim apiLoginId As String = ""
            Dim userName As String = ""
            Dim password As String = ""

            CommonFunctions.GetPPBIAPIInfo(1, curPayment.PaymentGLAccountID1, apiLoginId, userName, password)
            ' Both user name and password must be non-empty. Otherwise nothing is requested, and
            ' the status form closes on completion with no viewer.
            If userName <> "" And password <> "" Then
                ' Parameters in order: bank account number, check number, amount, all as strings.
                Dim oParams As New List(Of String)
                oParams.Add(GetBankAccountNumber(curPayment.PaymentGLAccountID1))
                oParams.Add(curPayment.CheckNumber)
                oParams.Add(curPayment.Amount)

                talbero = New QUAVENO.Integration(apiLoginId, userName, password)
                talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.AP, curPayment.PaymentID, bDemoMode, oParams)
            End If
        ElseIf bankType = Enums.AdvancedIntegrationBanks.AllianceAPI Then


            Dim apiKey As String = ""
            Dim endPoint As String = ""

            Dim lst As New ArrayList
            lst.Add(BuildParam.BuildParam(OleDbType.Integer, curPayment.PaymentID, "@PaymentID", ParameterDirection.Input, 0))

            Dim params() As OleDbParameter = lst.ToArray(GetType(OleDbParameter))

            Dim ds As New DataSet
            Dim sError As String = ""

            ' Loads the stored payment details the bank call needs. On failure it shows the
            ' procedure's text and ends.
            If Not DT.ExecuteSPFill("ELMENIA_GetPaymentInfo", params, "PI", ds, sError) Then
                MsgBox(sError, MsgBoxStyle.Information, "Veltrix")
                Exit Sub
            End If

            Dim AccountNumber As Long = 0
            Dim CheckNumber As Integer = 0
            Dim PostingDate As Date
            Dim CheckAmount As Decimal = 0
            Dim TraceNumber As Long = 0
            Dim fImageFrontOfCheck As Bitmap = Nothing
            Dim fImageBackOfCheck As Bitmap = Nothing

            ' If several rows come back, the last one's values are used.
            For Each row As DataRow In ds.Tables("PI").Rows

                Dim nBankAccountNo As Long = xNullFunctions.lNull(row("BankAccountNumber"), 0, True)
                Dim intCheckNumber As Integer = xNullFunctions.iNull(row("CheckNumber"), 0, True)
                Dim dPostedDate As Date = xNullFunctions.dNull(row("PostedDate"), 0, True)
                Dim decTransactionAmount As Decimal = xNullFunctions.decNull(row("TransactionAmount"), 0, True)
                Dim lngTraceNumber As Long = xNullFunctions.lNull(row("TraceNumber"), 0, True)

                AccountNumber = nBankAccountNo
                CheckNumber = intCheckNumber
                PostingDate = dPostedDate
                CheckAmount = decTransactionAmount
                TraceNumber = lngTraceNumber

            Next

            CommonFunctions.GetAABAPIInfo(1, curPayment.PaymentGLAccountID1, endPoint, apiKey)

            Dim elmeniaApi = New ZalnoTia.AllianceAPI(endPoint, apiKey, gUsr.RefID)

            ' The images come back through the two bitmap arguments. On failure an empty error
            ' text is replaced with a default before it is shown.
            Dim result1 = elmeniaApi.ViewCheckImage(AccountNumber, CheckAmount, PostingDate, CheckNumber, TraceNumber, fImageFrontOfCheck, fImageBackOfCheck, sError)

            If result1 = False Then

                If sError = "" Then
                    sError = "Unable to retrieve check image from ConnectLive!"
                End If

                MsgBox(sError, MsgBoxStyle.Exclamation, "Check Image Not Available")
                Exit Sub

            End If

        ElseIf bankType = Enums.AdvancedIntegrationBanks.CAB Then

            ' CAB branch: it uses the account's bank credentials to list the transactions for the
            ' check's cleared date, finds the matching check number, and downloads its front and
            ' back bytes.
            Dim account As Account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)
            Dim smartStreet As New BelteLin.com.mysmartstreet.www.HOADTS()
            Dim userName As String = account.Bank.CABMOHuname
            Dim password As String = account.Bank.CABMOHpword
            Dim checkInfo As New List(Of String)
            checkInfo.Add(GetBankAccountNumber(curPayment.PaymentGLAccountID1))
            checkInfo.Add(curPayment.CheckNumber)
            checkInfo.Add(curPayment.Amount)
            Dim checkNumber As Long = curPayment.CheckNumber
            Dim frontImage As Byte() = New Byte() {}
            Dim backImage As Byte() = New Byte() {}
            Dim checkAmount As Decimal
            ' The amount goes through a string and back. TryParse leaves 0 if the text does not
            ' parse.
            Decimal.TryParse(checkInfo(2), checkAmount)
            Dim clearedDate As Date = CommonFunctions.GetCheckClearedDate(account.AccountID, CLng(checkInfo(1)), checkAmount, DT)
            Dim response As String = smartStreet.TranRq(userName, password, CStr(clearedDate))
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(TranRqResp))
            Dim imageResult As String

            Using reader As New StringReader(response)
                ' Check numbers are compared as Double, and the first match is used. With no match
                ' the result is "No image" and no download is made.
                Dim transaction As RqTransaction = CType(serializer.Deserialize(reader), TranRqResp).Transactions.Find(Function(t) CDbl(t.CheckNumber) = checkNumber)
                If transaction IsNot Nothing Then
                    imageResult = smartStreet.GetCheckImageData(userName, password, transaction.TransactionID, frontImage, backImage)
                Else
                    imageResult = "No image"
                End If
            End Using

            Dim images As New List(Of Integrations.Banking.CheckImage)
            ' "success" is matched without regard to case. Anything else shows the missing-image
            ' message and leaves e.Result empty.
            If imageResult.ToLower().Equals("success") Then
                images.Add(New Integrations.Banking.CheckImage With {
                    .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(frontImage),
                    .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(backImage)
                })
                e.Result = images
            Else
                XtraMessageBox.Show(String.Format("SmartStreet does not have an available image for Check Number {0}.", checkNumber), "Missing Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Else

            If CommonFunctions.IsBankIntegrationPartner(curPayment.PaymentGLAccountID1) Then
                Dim account As Account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)

                ' Version 1 partners are resolved with the "ap_check_image" argument. The cleared
                ' date for the check is looked up first, and any exception becomes a message.
                If account.Bank.IsBankIntegrationV1 Then

                    Try
                        Dim bankIntegrationPartner As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID, "ap_check_image")
                        Dim integratedBank As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankIntegrationPartner)
                        Dim strLockbox As String = CommonFunctions.GetLockbox(curPayment.ClientID, account.Bank.BankID)
                        Dim transactionDate As Date = CommonFunctions.GetCheckClearedDate(curPayment.PaymentGLAccountID1, curPayment.CheckNumber, curPayment.Amount, DT)
                        Dim result As New List(Of Integrations.Banking.CheckImage)
                        result.Add(integratedBank.GetApCheckImage(bankIntegrationPartner.CustomerId, strLockbox, account.BankAccountNumber, transactionDate, curPayment.CheckNumber))

                        e.Result = result
                    Catch ex As Exception
                        XtraMessageBox.Show($"Error getting check image for check number {curPayment.CheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                ElseIf account.Bank.IsBankIntegrationV2 Then
                    Dim provider = CommonFunctions.GetBankAccountProvider(account.Bank.BankID, DT, False)
                    Dim strLockbox As String = CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)
                    Dim transactionDate As Date = CommonFunctions.GetCheckClearedDate(account.AccountID, curPayment.CheckNumber, curPayment.Amount, DT)
                    Dim bankIntegrationPartner As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID)
                    Dim transactionId As String = ""
                    Dim customerName As String = CommonFunctions.GetClientNameFromClientID(account.ClientID, DT)
                    Dim mgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)

                    ' The reconciliation transaction id is looked up for only one partner id.
                    ' Every other partner sends an empty id.
                    If bankIntegrationPartner.IntegrationPartnerID = Integrations.IntegrationPartners.JPMorgan Then
                        transactionId = CommonFunctions.GetAutoReconciliationTransactionId(account.AccountID, curPayment.CheckNumber, DT)
                    End If

                    ' The request date is sent as yyyy-MM-dd.
                    Dim checkImageRequest = New CheckImagesRequest With {
                        .CheckNumber = curPayment.CheckNumber,
                        .Date = transactionDate.ToString("yyyy-MM-dd"),
                        .RoutingNumber = account.Bank.CheckRoutingNumber,
                        .ManagementCode = account.Bank.MgmtCoID,
                        .BankAccountNumber = account.BankAccountNumber,
                        .AssociationCode = strLockbox,
                        .ShortName = account.Bank.ShortName,
                        .ClientId = bankIntegrationPartner.ClientId,
                        .ClientSecret = bankIntegrationPartner.ClientSecret,
                        .TransactionId = transactionId,
                        .ManagementCompanyName = mgmtCoSetting.Name,
                        .CustomerId = account.ClientID,
                        .CustomerName = customerName
                    }

                    Try
                        ' .Result blocks the worker until the provider returns. Exceptions come
                        ' back wrapped in AggregateException and are caught below.
                        Dim checkImageResponse = Task.Run(Function() provider.GetCheckImages(checkImageRequest)).Result
                        Dim result As New List(Of Integrations.Banking.CheckImage)()

                        ' A Nothing response leaves e.Result empty and shows no message.
                        If checkImageResponse IsNot Nothing Then
                            result.Add(
                                New Integrations.Banking.CheckImage With {
                                    .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImageResponse.FrontImage),
                                    .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImageResponse.BackImage)
                                }
                            )

                            e.Result = result
                        End If
                    Catch ex As Exception
                        XtraMessageBox.Show($"Error getting check image for check number {curPayment.CheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It closes the status form first, so the click handler's ShowDialog
    ''' can return, then opens frmCheck modally when a branch set e.Result.
    ''' </summary>
    Private Sub bwViewCheck_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheck.RunWorkerCompleted
        If Not fStatus Is Nothing Then
            fStatus.Close()
            fStatus.Dispose()
        End If
        If e.Result IsNot Nothing Then
            Dim result As List(Of Integrations.Banking.CheckImage) = e.Result
            Dim checkImageForm As New frmCheck(result.ToArray())
            checkImageForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Delegate type used to re-enter StatusForm_THREADSAFE through Invoke.
    ''' </summary>
    Private Delegate Sub DEL_Close()
    ''' <summary>
    ''' talbero events and worker code can run off the UI thread. Close is marshalled onto the status
    ''' form's own thread by re-entering this method through Invoke.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        If Not fStatus Is Nothing Then
            If fStatus.InvokeRequired Then
                Dim d As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                fStatus.Invoke(d)
            Else
                fStatus.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This signature serves both the visible and the enabled helpers.
    ''' </summary>
    Private Delegate Sub BTN_Visible(ByRef btn As DJButton, ByVal bValue As Boolean)
    ''' <summary>
    ''' Called from bwCheckAvailable_DoWork. Invoke blocks the worker until the UI thread has set
    ''' the value.
    ''' </summary>
    Private Sub ButtonVisible_THREADSAFE(ByRef btn As DJButton, ByVal bValue As Boolean)
        If btn.InvokeRequired Then
            Dim d As New BTN_Visible(AddressOf ButtonVisible_THREADSAFE)
            btn.Invoke(d, btn, bValue)
        Else
            btn.Visible = bValue
        End If
    End Sub

    Private Delegate Sub BTN_Enabled(ByRef btn As DJButton, ByVal bValue As Boolean)
    ''' <summary>
    ''' Also called on the UI thread after a stop payment, where no marshalling is needed.
    ''' </summary>
    Private Sub ButtonEnabled_THREADSAFE(ByRef btn As DJButton, ByVal bValue As Boolean)
        If btn.InvokeRequired Then
            ' BTN_Visible has the same signature as this method, so it works as the delegate here.
            Dim d As New BTN_Visible(AddressOf ButtonEnabled_THREADSAFE)
            btn.Invoke(d, btn, bValue)
        Else
            btn.Enabled = bValue
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when the lookup fails or throws. Callers pass the result to bank
    ''' calls as the first parameter.
    ''' </summary>
    Private Function GetBankAccountNumber(ByVal AccountID As Integer) As String

        Dim acctNumber As String = ""
        Dim sTemp As String = ""
        Dim SQL As String = ""

        Try
            SQL = "EXEC GetBankAccountNumber " & xNullFunctions.iNull(AccountID, 1, True)
            DT.SelectScalarString(SQL, acctNumber, sTemp)
        Catch ex As Exception
            'error retrieving bank account number
        End Try

        Return acctNumber

    End Function

    ''' <summary>
    ''' Handles talbero.CancelWaitThread and is also called from talbero_ItemNotFound. Closing the status
    ''' form is what releases the waiting ShowDialog.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread

        ' Acts only while bwViewCheck is busy. CancelAsync only sets the worker's cancellation
        ' request; closing the status form is what ends the wait.
        If Not bwViewCheck Is Nothing Then
            If bwViewCheck.IsBusy Then
                bwViewCheck.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The status form is closed first, and then the flag is set. btnViewClearedCheck_Click reads
    ''' the flag after its dialog returns.
    ''' </summary>
    Private Sub talbero_ItemNotFound() Handles talbero.ItemNotFound

        CancelWaitThread()
        bNoItemFound = True

    End Sub

    Private Sub btnStopPayment_Click(sender As Object, e As EventArgs) Handles btnStopPayment.Click

        Dim reason As String = ""
        Dim strError As String = ""

        ' Cancel returns an empty string, which aborts. The default is a single space, so
        ' accepting it without typing passes this test.
        reason = InputBox("What is the reason for this stop payment?", "Stop Payment Reason", " ")
        If reason = "" Then
            Exit Sub
        End If

        If XtraMessageBox.Show("Are you sure you want to send a stop payment to the bank?", "Confirm Action", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If

        If curPayment Is Nothing Then
            XtraMessageBox.Show("Cannot request a stop payment because a payment is not loaded.", "Action Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If



        ' The first flag that is set picks the bank call, checked in the order BIS, TALBERO, ELMENIA,
        ' BIS2. When no flag is set, no bank call is made and only the local stop-payment record
        ' below is posted.
        If mbBankIsBIS Then

            Dim account As Account = Nothing
            Dim bankIntegrationPartner As Integrations.Banking.BankIntegrationPartner = Nothing
            Dim bankIntegration As Integrations.Banking.IIntegratedBank = Nothing
            Dim strLockbox As String = Nothing

            Try

                account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)
                If account Is Nothing Then
                    XtraMessageBox.Show("Bank is not configured as an integration partner.", "Bank Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                bankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID)
                ' Version 2 banks are refused on this branch even when a partner is found.
                If bankIntegrationPartner Is Nothing Or account.Bank.IsBankIntegrationV2 Then
                    XtraMessageBox.Show("Bank is not configured as an integration partner.", "Bank Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                bankIntegration = Global.BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankIntegrationPartner)
                If bankIntegration Is Nothing Then
                    XtraMessageBox.Show("Bank is not configured as an integration partner.", "Bank Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                strLockbox = CommonFunctions.GetLockbox(curPayment.ClientID, account.Bank.BankID)
                ' A failure in any bank call is shown as a message, and the method exits before
                ' the local record is posted.
                bankIntegration.StopPayment(bankIntegrationPartner.CustomerId, strLockbox, "DD", CDbl(curPayment.Amount), account.BankAccountNumber, curPayment.PaymentDate, curPayment.CheckNumber, curPayment.PayeeName)

            Catch ex As Exception

                XtraMessageBox.Show(ex.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End Try

        ElseIf mbBankIsTALBERO Then

            ' Uses the talbero object created earlier by ApCheckImageAvailable during the
            ' background availability test. On failure the reason comes from strError.
            Dim bStopPaymentSuccess As Boolean = talbero.StopPayment(Common_Objects.CommonFunctions.GetBankAccountNumberFromAccountID(curPayment.PaymentGLAccountID1, DT), curPayment.CheckNumber, curPayment.PaymentDate, curPayment.Amount, reason, strError)

            If bStopPaymentSuccess = False Then
                XtraMessageBox.Show("Stop payment request failed for the following reason: " & strError, "Stop Payment Request Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        ElseIf mbBankIsELMENIA Then

            Try
                ' CInt rounds the amount to a whole number, with halves going to the even number:
                ' 125.50 becomes 126 and 124.50 becomes 124.
                GetAllianceFromDb().StopPayment(Common_Objects.CommonFunctions.GetBankAccountNumberFromAccountID(curPayment.PaymentGLAccountID1, DT), CInt(curPayment.Amount), curPayment.CheckNumber, curPayment.PaymentDate, curPayment.PayeeName, reason)
            Catch ex As Exception
                XtraMessageBox.Show("Stop payment request failed for the following reason: " & ex.Message, "Stop Payment Request Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

        ElseIf mbBankIsBIS2 Then

            Try
                Dim account As Account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)
                If account.Bank IsNot Nothing Then

                    Dim bankIntegrationPartner As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID)
                    Dim provider = CommonFunctions.GetBankAccountProvider(account.Bank.BankID, DT, False)
                    Dim bankAccountNumber As String = CommonFunctions.GetBankAccountNumberFromAccountID(account.AccountID, DT)
                    Dim strLockbox As String = CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)

                    Dim stopPaymentRequest = New StopPaymentRequest() With {
                        .BankAccountNumber = bankAccountNumber,
                        .Amount = curPayment.Amount,
                        .CheckNumber = curPayment.CheckNumber,
                        .CheckDate = curPayment.PaymentDate,
                        .Payee = curPayment.PayeeName,
                        .Reason = reason,
                        .CustomerReferenceId = curPayment.PaymentID,
                        .AssociationCode = strLockbox,
                        .ClientId = bankIntegrationPartner.ClientId,
                        .ClientSecret = bankIntegrationPartner.ClientSecret
                    }

                    ' .Result wraps provider exceptions in AggregateException. The handler below
                    ' shows the inner message when there is one.
                    Dim stopPaymentResponse As StopPaymentResponse = Task.Run(Function() provider.StopPayment(stopPaymentRequest)).Result

                    ' An empty BankKey counts as failure even though the call returned.
                    If String.IsNullOrEmpty(stopPaymentResponse.BankKey) Then
                        Throw New Exception("The request to stop payment was sent to the bank, but Veltrix did not receive confirmation of receipt.")
                    End If

                Else
                    Throw New Exception("The bank for this account does not integrate with Veltrix.")
                End If


            Catch aggerr As AggregateException

                If aggerr.InnerException IsNot Nothing Then
                    XtraMessageBox.Show(aggerr.InnerException.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    XtraMessageBox.Show(aggerr.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                Exit Sub

            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

        End If

        ' Reached only when the bank branch did not exit, and also when no bank flag is set at
        ' all.
        Dim params(2) As OleDbParameter
        Dim sError As String = ""

        params(0) = New OleDbParameter("@PaymentID", xNullFunctions.iNull(curPayment.PaymentID, 1, True))
        params(1) = New OleDbParameter("@Reason", reason)
        params(2) = New OleDbParameter("@EmployeeID", xNullFunctions.iNull(gUsr.RefID, 1, True))

        Try
            If Not DT.ExecuteSP("[StopPayment]", params, sError) Then
                Throw New Exception(sError)
            End If
        Catch ex As Exception
            ' A posting failure is only reported. The method goes on to disable the button and
            ' show the success message.
            XtraMessageBox.Show("The bank accepted the stop payment request, but an error occurred while posting it to Veltrix.", "Error Posting Stop Payment", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        ' Disabling the button stops a second request in this session.
        ButtonEnabled_THREADSAFE(btnStopPayment, False)
        XtraMessageBox.Show("Stop payment request was successfully sent to the bank.", "Stop Payment Request Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Tests image availability first and considers stop payment only when no image is available,
    ''' so at most one of the two buttons ends up enabled. Example: with an image available, View is
    ''' enabled and Stop is disabled; with none, no stop issued and the role present, Stop is
    ''' enabled.
    ''' </summary>
    Private Sub bwCheckAvailable_DoWork(ByVal sender As Object, ByVal e As ComponentModel.DoWorkEventArgs) Handles bwCheckAvailable.DoWork

        Dim checkAvailable As Boolean = ApCheckImageAvailable()
        ' Stays False when an image is available, because AllowStopPayment is then not called.
        Dim permitStopPayment As Boolean

        If checkAvailable = False Then
            permitStopPayment = AllowStopPayment()
        End If

        ' Both buttons are made visible in every case; the enabled state carries the result.
        ButtonVisible_THREADSAFE(btnViewClearedCheck, True)
        ButtonVisible_THREADSAFE(btnStopPayment, True)

        ButtonEnabled_THREADSAFE(btnViewClearedCheck, checkAvailable)
        ButtonEnabled_THREADSAFE(btnStopPayment, permitStopPayment)

    End Sub

    ''' <summary>
    ''' Hidden button shown by Ctrl+Shift+Z. It nests the ClientAccount, AccountPayment and
    ''' PaymentItem objects from curPayment and calls RedrawCheck. LoadPaymentInvoices replaces
    ''' curPayment.Invoices as a side effect.
    ''' </summary>
    Private Sub btnRedrawCheckImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRedrawCheckImage.Click
        If Not curPayment Is Nothing Then
            Dim p As New APClasses.CheckPrinting(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim acctPay As New APClasses.AccountPaymentCollection(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim clAcct As New APClasses.ClientAccountCollection(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim payItem As New PaymentItem(DT.connectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

            clAcct.APBasis = curPayment.APBasis
            clAcct.ClientID = curPayment.ClientID
            acctPay.AccountID1 = curPayment.PaymentGLAccountID1
            acctPay.PaymentCCID = curPayment.PaymentCCID
            acctPay.ClientID = clAcct.ClientID
            LoadPaymentInvoices(curPayment, curPayment.PaymentID)
            payItem.Invoices = curPayment.Invoices
            payItem.Payee = curPayment.PayeeName
            payItem.PayeeID = curPayment.PayeeID
            payItem.PayeeType = curPayment.PayeeType

            acctPay.PaymentItems.Add(payItem)
            clAcct.Accounts.Add(acctPay)

            p.RedrawCheck(curPayment, acctPay, clAcct)
        End If
    End Sub

    ''' <summary>
    ''' Falls through to the default False when no branch returns: a BIS2-only bank, a QUAVENO client
    ''' that could not be created, or an ELMENIA payment with no transaction id. Non-V1 BIS banks always
    ''' count as available.
    ''' </summary>
    Private Function ApCheckImageAvailable() As Boolean
        If mbBankIsTALBERO Then
            If talbero Is Nothing Then
                Dim apiLoginId As String = ""
                Dim userName As String = ""
                Dim password As String = ""
                CommonFunctions.GetPPBIAPIInfo(1, curPayment.PaymentGLAccountID1, apiLoginId, userName, password)
                Try
                    ' Created lazily here. talbero is WithEvents, so ItemNotFound and CancelWaitThread
                    ' become active from this point.
                    talbero = New QUAVENO.Integration(apiLoginId, userName, password)
                Catch ex As Exception
                    Return False
                End Try
            End If

            ' Asks talbero whether an image exists for this bank account, check number and amount.
            If Not talbero Is Nothing Then
                Dim params As New List(Of String) From {
                    GetBankAccountNumber(curPayment.PaymentGLAccountID1),
                    curPayment.CheckNumber,
                    curPayment.Amount
                }
                Return talbero.IsAPCheckAvailable(params)
            End If
        ElseIf mbBankIsELMENIA Then
            ' A non-zero stored transaction id counts as available, without contacting the bank.
            If curPayment.ELMENIATransactionID <> 0 Then
                Return True
            End If
        ElseIf mbBankIsBIS Then

            Dim account As Account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)
            ' Version 1 banks are asked directly, using the lockbox and the check's cleared date.
            If account.Bank.IsBankIntegrationV1 Then
                Dim bankIntegrationPartner As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID)
                Dim integrationBank As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankIntegrationPartner)
                Dim strLockbox As String = CommonFunctions.GetLockbox(curPayment.ClientID, account.Bank.BankID)
                Dim transactionDate As Date = CommonFunctions.GetCheckClearedDate(curPayment.PaymentGLAccountID1, curPayment.CheckNumber, curPayment.Amount, DT)
                Return integrationBank.HasApCheckImage(bankIntegrationPartner.CustomerId, strLockbox, account.BankAccountNumber, transactionDate, curPayment.CheckNumber)
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' False when a stop payment was already issued or the user lacks the "Allow Stop Payment"
    ''' role; True otherwise.
    ''' </summary>
    Private Function AllowStopPayment() As Boolean
        If curPayment.StopPaymentIssued Then
            Return False
        ElseIf Not gUsr.CheckRoleProperty("Allow Stop Payment", True) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Ctrl+Shift+Z shows the redraw button, which stays visible until the form closes.
    ''' </summary>
    Private Sub frmViewPayment_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control And e.Shift And e.KeyCode = Keys.Z Then
            btnRedrawCheckImage.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' True when a bank account provider exists for the account's bank. Any exception, or a missing
    ''' account or bank, gives False.
    ''' </summary>
    Private Function IsBankBis2(accountId As Integer) As Boolean
        Try
            Dim account = CommonFunctions.GetAccount(accountId, DT)
            If account?.Bank IsNot Nothing Then
                Return CommonFunctions.GetBankAccountProvider(account.Bank.BankID, DT, False) IsNot Nothing
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
