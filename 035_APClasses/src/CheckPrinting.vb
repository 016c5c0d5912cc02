' Builds check and remittance-stub images for payments to payees, prints them through a
' PrintDocument, and stores each page's check and stub as JPEG rows through the data object. A
' caller can pass a saved Payment to PrintCheck or RedrawCheck. It can also preview an invoice
' with GetCheckPages and later print the returned pages with PrintCheckPages. Every path loads the
' client's check settings and signer images and draws with DrawCheck and DrawStub, and the
' printing and redraw paths then store every page's check and stub image. Shared fields such as
' curPayment, curInvoice, curPayee, curBank, curAccount, curClient, CheckNumber, CheckAmount,
' CheckDate, ckSet, res, the fonts and mCheckPages carry state from one call to the next, so later
' calls see what earlier ones left. doc_PrintPage places two stub copies and the check on each
' sheet by the settings' Position and the printer's stored adjustments, and Dispose frees the data
' object, the embedded font and its unmanaged memory.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports Serilog
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports LoggingService

Public Class CheckPrinting
    Implements IDisposable
    ''' <summary>
    ''' Current saved payment; while it is Nothing, DrawCheck, DrawStub, GetNumberOfRowsRequired and
    ''' LoadSigners fall back to curInvoice. PrintCheck and RedrawCheck set it, and nothing in this
    ''' class sets it back to Nothing.
    ''' </summary>
    Private curPayment As Payment = Nothing
    ''' <summary>
    ''' Invoice being previewed by GetCheckPages; LoadPayee, LoadBank, LoadAccount and LoadClient
    ''' read its payee, payment GL account and client IDs, so it must be set before they run.
    ''' </summary>
    Private curInvoice As Invoice = Nothing
    Private curPayee As Payee = Nothing
    Private curBank As Common_Objects.Bank = Nothing
    Private curAccount As Common_Objects.Account = Nothing
    Private curClient As Common_Objects.Client = Nothing
    ''' <summary>
    ''' Text drawn as the check number, zero-padded to six digits by the entry points; DrawCheck may
    ''' replace it with a payment-type label or prefix, and the MICR line is drawn only while
    ''' IsNumeric accepts it.
    ''' </summary>
    Private CheckNumber As String = ""
    Private CheckAmount As Decimal = Nothing
    Private doc As PrintDocument
    ''' <summary>
    ''' Scale value given to each new CheckPage and used when placing signature images; it starts at
    ''' 304, and LoadCheckSettings and doc_PrintPage set it to 304 minus the printer's AdjMICRSkew.
    ''' </summary>
    Private res As Integer = 304
    ''' <summary>
    ''' Layout settings for the current client from LoadCheckSettings; most drawing and printing
    ''' code reads it without a null check, so it must be loaded before any draw.
    ''' </summary>
    Private ckSet As Common_Objects.CheckSetting
    ''' <summary>
    ''' Default fonts; LoadCheckSettings replaces each of them with the face, size and style stored
    ''' in ckSet.
    ''' </summary>
    Private fntClientName As Font = New Font("Arial", 12, FontStyle.Bold)
    Private fntClientPhone As Font = New Font("Arial", 10, FontStyle.Regular)
    Private fntClientAddress As Font = New Font("Arial", 10, FontStyle.Regular)
    Private fntCheckNumber As Font = New Font("OCRb", 18, FontStyle.Regular)
    Private fntDate As Font = New Font("Tahoma", 12, FontStyle.Regular)
    Private fntAddressee As Font = New Font("Tahoma", 16, FontStyle.Regular)
    Private fntAmount As Font = New Font("OCRb", 12, FontStyle.Bold)
    Private fntAmountText As Font = New Font("OCRb", 12, FontStyle.Bold)
    Private fntMailingAddress As Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
    Private fntMemo As Font = New Font("Arial", 10, FontStyle.Regular)
    Private fntHeader As Font = New Font("Arial", 10, FontStyle.Regular)
    Private fntRows As Font = New Font("Arial", 8, FontStyle.Regular)
    ''' <summary>
    ''' Signature bitmaps set by LoadSigners; a single found signature is always held in
    ''' FirstSigner, which DrawCheck puts on the lower line when the upper signature is turned off.
    ''' </summary>
    Private FirstSigner As Bitmap = Nothing
    Private SecondSigner As Bitmap = Nothing
    ''' <summary>
    ''' Base signature height for LoadSignatures, doubled for the first signer when there is no
    ''' upper signature.
    ''' </summary>
    Private mMaxSigHeight As Integer = 43
    ''' <summary>
    ''' Ordered name lists with a checked flag: clstTop holds the stub header parts and clstColumns
    ''' the stub table columns, filled by LoadHeaders and LoadRows and replaced by DrawStub for
    ''' abbreviated or client -1 stubs. Only checked items are drawn, in list order.
    ''' </summary>
    Private clstTop As New CheckedListBox
    Private clstColumns As New CheckedListBox
    ''' <summary>
    ''' CheckPage objects for the current check; page 1 carries the check itself and DrawStub
    ''' appends further pages when the stub rows overflow.
    ''' </summary>
    Private mCheckPages As New ArrayList
    ''' <summary>
    ''' Page being drawn or printed; DrawCheck, DrawStub, doc_PrintPage and LoadSignatures all read
    ''' it, so callers set it before each of those.
    ''' </summary>
    Private curPage As Common_Objects.CheckPage = Nothing
    Private CheckDate As Date = Today
    ''' <summary>
    ''' Area where DrawCheck last drew the date, exposed through DateRectangle.
    ''' </summary>
    Private rectDate As Rectangle
    ''' <summary>
    ''' Grid rows passed to GetCheckPages; with no payment, DrawStub takes each row's Tag as an
    ''' InvoiceLineItem and cell 6 as its amount paid.
    ''' </summary>
    Private dgRows As DataGridViewRowCollection = Nothing
    Private CheckMemo As String = ""
    ''' <summary>
    ''' Collection built by GetFont from the embedded micrenc.ttf file; micrFont is created from its
    ''' first family.
    ''' </summary>
    Private pfc As New Drawing.Text.PrivateFontCollection()
    Private micrFont As Drawing.Font
    Private mFontMemory As New ArrayList
    ''' <summary>
    ''' mUseOfficialAddress makes DrawCheck print the client's official phone and address;
    ''' mUseAbbreviatedStub makes DrawStub print one row per invoice instead of one per line item.
    ''' </summary>
    Private mUseOfficialAddress As Boolean = False
    Private mUseAbbreviatedStub As Boolean = False

    ''' <summary>
    ''' Data object created by the constructors; every query and upload in this class goes through
    ''' it, and its connection string, URL and type are passed on to Payee, Account and Client
    ''' objects.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer
    ''' <summary>
    ''' Dialog whose PrinterSettings feed the PrintDocument and whose printer name selects the
    ''' stored adjustments; when it is Nothing the pages are drawn and stored without printing.
    ''' </summary>
    Public WithEvents pd1 As PrintDialog
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' GDI import used by GetFont to register each font's bytes in addition to the private
    ''' collection.
    ''' </summary>
    Private Declare Auto Function AddFontMemResourceEx Lib "Gdi32.dll" (ByVal pbFont As IntPtr, ByVal cbFont As Integer, ByVal pdv As Integer, ByRef pcFonts As Integer) As IntPtr

    Public ReadOnly Property DateRectangle() As Rectangle
        Get
            ' Stays an empty rectangle until DrawCheck has drawn a check on this instance.
            Return rectDate
        End Get
    End Property
    ''' <summary>
    ''' Takes both layout flags from the caller instead of reading MgmtCoSettings; InitializeObjects
    ''' runs before the data object is created.
    ''' </summary>
    Public Sub New(ByVal bUseOfficialAddress As Boolean, bUseAbbreviatedStub As Boolean, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, UserID As Integer)
        InitializeObjects()
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mUseOfficialAddress = bUseOfficialAddress
        mUseAbbreviatedStub = bUseAbbreviatedStub
    End Sub
    ''' <summary>
    ''' Reads the two layout flags from MgmtCoSettings with two scalar queries; a failed query
    ''' leaves that flag False.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, UserID As Integer)
        InitializeObjects()
        Dim sqlStr As String = ""
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        sqlStr = "SELECT UseOfficialAddress FROM MgmtCoSettings"
        Dim bValue As Boolean = False
        ' Only a successful query changes the flag; on failure the default False stays.
        If lDT.SelectScalarObject(sqlStr, bValue, "b", "") Then
            mUseOfficialAddress = bValue
        End If
        sqlStr = "SELECT AbbreviateSTub FROM MgmtCoSettings"
        bValue = False
        If lDT.SelectScalarObject(sqlStr, bValue, "b", "") Then
            mUseAbbreviatedStub = bValue
        End If
    End Sub
    ''' <summary>
    ''' Loads each named font from the assembly's embedded resources, where the resource name is the
    ''' assembly name, a dot and the file name, and adds it to a new PrivateFontCollection.
    ''' GetManifestResourceStream returns Nothing for an unknown name, so the next line then throws
    ''' and the error is logged and rethrown.
    ''' </summary>
    Function GetFont(ByVal FontResource() As String) As Drawing.Text.PrivateFontCollection
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {FontResource}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim strName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName.Name.ToString
            Dim pvtFont As New Drawing.Text.PrivateFontCollection

            Dim i As Integer
            For i = 0 To FontResource.GetUpperBound(0)


                Dim stmFont As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(strName & "." & FontResource(i))
                Dim btFont As Byte() = New Byte(stmFont.Length) {}
                stmFont.Read(btFont, 0, Int(CInt(stmFont.Length)))
                stmFont.Close()
                ' One unmanaged byte is allocated per array element and the font bytes copied
                ' there, because AddMemoryFont and the GDI call both take a pointer rather than an
                ' array.
                Dim pbFont As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(Byte)) * btFont.Length)

                Marshal.Copy(btFont, 0, pbFont, btFont.Length)
                pvtFont.AddMemoryFont(pbFont, btFont.Length)

                Dim cFonts As Integer = 1
                Try ' GDI's own call: where gdi32 lacks it (Mono), the font stays in the private collection alone
                    Dim nFonts As IntPtr = AddFontMemResourceEx(pbFont, btFont.Length, 0, cFonts)
                Catch ex As TypeLoadException
                End Try

                ' The collection reads this memory while it is in use, so it is freed in Dispose.
                mFontMemory.Add(pbFont)
            Next

            ' With an empty FontResource the returned collection has no families.
            Return pvtFont
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Builds the font used for the MICR line and the default print dialog; both constructors call
    ''' it first, and any error, such as a missing font resource, is logged and rethrown so
    ''' construction fails.
    ''' </summary>
    Private Sub InitializeObjects()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try

            pfc = GetFont({"micrenc.ttf"})
            ' micrFont is the only font DrawMICRLine draws with.
            micrFont = New Drawing.Font(pfc.Families(0), 18.1)
            pd1 = New PrintDialog
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Repaints the stub pages from the fields as they are now; it does not change CheckDate or
    ''' redraw the check image, so DateRectangle still describes the last check draw.
    ''' </summary>
    Public Sub CheckDateChanged()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            DrawStub()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Prints pages built earlier by GetCheckPages on this instance: it relies on curClient,
    ''' curPayee, curBank and curAccount left by that call, reloads settings and signers for
    ''' curClient, then hands off to PrintAllCheckPages. With pd Nothing the images are stored
    ''' without printing.
    ''' </summary>
    Public Function PrintCheckPages(cpgs As ArrayList, chkNum As String, chkDate As Date, amt As Decimal, memo As String, paymentID As Integer, ByRef pd As PrintDialog) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {cpgs, chkNum, chkDate, amt, memo, paymentID, pd}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If pd Is Nothing Then
                pd1 = Nothing
            Else
                pd1 = pd
            End If

            ' The handler is detached from the previous document before it is replaced, so the old
            ' document no longer calls doc_PrintPage.
            If Not doc Is Nothing Then RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
            doc = New PrintDocument
            AddHandler doc.PrintPage, AddressOf doc_PrintPage
            Dim tmpStr As String = ""
            ' Short numbers get leading zeros: "123" becomes "000000123", whose last six
            ' characters are "000123"; numbers of six or more characters are kept whole.
            If chkNum.ToString.Length < 6 Then
                tmpStr = "000000" + chkNum.ToString
                tmpStr = tmpStr.Substring(tmpStr.Length - 6)
            Else
                tmpStr = chkNum.ToString
            End If

            CheckNumber = tmpStr
            CheckAmount = amt
            CheckDate = chkDate
            CheckMemo = memo
            ' The caller's list object itself is kept, so pages that DrawStub appends during
            ' printing also appear in the caller's list.
            mCheckPages = cpgs

            ' Reloading resets the fonts, column lists and res from the database before drawing;
            ' curClient must already be set by an earlier GetCheckPages, PrintCheck or RedrawCheck
            ' call, since it is read here without a check.
            LoadCheckSettings(curClient.ClientID)
            LoadSigners(curClient.ClientID)

            ' DrawCheck draws only curPage, so pointing it at the first page puts the check on
            ' page 1.
            If Not mCheckPages Is Nothing Then curPage = mCheckPages(0)
            ' Silent mode is chosen when no dialog was given, because PrintAllCheckPages reads
            ' pd1.PrinterSettings when printing.
            Return PrintAllCheckPages(paymentID, pd1 Is Nothing)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Prints and stores a saved Payment; on-line payments return False at once. Errors inside are
    ''' shown in a message box and give False instead of propagating.
    ''' </summary>
    Public Function PrintCheck(ByRef p As Payment, ByRef ap As AccountPaymentCollection, ByRef ca As ClientAccountCollection, bSilent As Boolean, sCheckMemo As String, Optional ByRef pd As PrintDialog = Nothing) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {p, ap, ca, bSilent, sCheckMemo, pd}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Try
                If Not p Is Nothing AndAlso p.PaymentType1 = CInt(AlmeVo.Enums.PaymentTypes.OnLine) Then
                    Return False
                End If
                ' VELTALIX and AVID payments show no dialog and keep the existing PrintDocument.
                If EPaySystem.EPaySource.VELTALIX <> p.PaymentType1 AndAlso EPaySystem.EPaySource.AVID <> p.PaymentType1 Then
                    ' Without a caller's dialog, this instance's pd1 is shown, and Cancel returns
                    ' False before anything is loaded or drawn.
                    If pd Is Nothing Then
                        If pd1.ShowDialog() = DialogResult.Cancel Then Return False
                    Else
                        pd1 = pd
                    End If

                    If Not doc Is Nothing Then RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
                    doc = New PrintDocument
                    AddHandler doc.PrintPage, AddressOf doc_PrintPage
                End If
                curPayment = p

                ' The payee is built from the payment's own name, type, ID and address rather than
                ' reloaded, so the printed address is the one stored on the payment.
                curPayee = New Payee(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                With curPayee
                    .Address = p.PayeeAddress
                    .ClientID = p.ClientID
                    .PayeeID = p.PayeeID
                    .PayeeName = p.PayeeName
                    .PayeeType = p.PayeeType
                End With
                curBank = ap.Bank
                curAccount = ap.Account
                curClient = ca.Client
                ' When ca has no client, -1 is sent in place of a client ID.
                If Not curClient Is Nothing Then
                    LoadCheckSettings(curClient.ClientID)
                Else
                    LoadCheckSettings(-1)
                End If

                ' LoadCheckSettings sets ckSet only when a row is returned; while nothing has been
                ' loaded it is Nothing and the payment is not printed.
                If ckSet Is Nothing Then
                    MsgBox("There are no check settings configured for this client.", MsgBoxStyle.Information, Globals.gBrandName)
                    Return False
                End If

                ' Starts a fresh page list with page 1 sized from the settings' Dimensions;
                ' DrawStub adds further pages when the stub needs them.
                mCheckPages.Clear()
                curPage = New Common_Objects.CheckPage(ckSet.Dimensions, res, 1)
                mCheckPages.Add(curPage)
                curPayment = p
                If Not curClient Is Nothing Then
                    LoadSigners(curClient.ClientID)
                Else
                    LoadSigners(-1)
                End If
                ' The posted check number is padded the same way as in PrintCheckPages, e.g. "45"
                ' becomes "000045".
                Dim tmpStr As String = p.PostedCheckNumber
                Dim tmpChkStr As String = ""
                If tmpStr.ToString.Length < 6 Then
                    tmpChkStr = "000000" + tmpStr.ToString
                    tmpChkStr = tmpChkStr.Substring(tmpChkStr.Length - 6)
                Else
                    tmpChkStr = tmpStr.ToString
                End If
                CheckMemo = sCheckMemo
                CheckNumber = tmpChkStr
                CheckAmount = p.Amount
                CheckDate = p.PaymentDate
                ' PrintAllCheckPages reads pd1.PrinterSettings when not silent, so a Nothing
                ' dialog forces silent mode.
                If pd1 Is Nothing Then bSilent = True
                Return PrintAllCheckPages(p.PaymentID, bSilent)
            Catch ex As Exception
                ' The inner handler turns each error into a message box and False, so the outer
                ' handler logs only errors raised while showing that message.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Globals.gBrandName)
                Return False
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Draws the check and stub, then for each page prints it unless silent and stores two images:
    ''' the check with first argument 0 and the stub with 1. CreatePaymentImage returns the new
    ''' row's ID and the JPEG bytes are uploaded into that row's ImageBLOB; when the EXEC fails that
    ''' image is skipped and the loop goes on. Returns True after all pages; exceptions are logged
    ''' and rethrown.
    ''' </summary>
    Public Function PrintAllCheckPages(paymentID As Integer, bSilent As Boolean) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {paymentID, bSilent}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim sqlStr As String = ""
            ' DrawCheck paints curPage, which the callers point at page 1; DrawStub then paints
            ' every stub page, adding pages as needed, and leaves curPage on the last one.
            DrawCheck()
            DrawStub()

            ' Printer settings are copied once; doc keeps them for every Print call below.
            If Not bSilent Then doc.PrinterSettings = pd1.PrinterSettings
            Dim imgArr() As Byte
            For Each cp As Common_Objects.CheckPage In mCheckPages
                ' doc_PrintPage draws whatever curPage holds, so it is set before Print, which
                ' raises PrintPage for this single page.
                curPage = cp
                If Not bSilent Then doc.Print()
                Dim uploadErr As String = ""
                Dim strm As New IO.MemoryStream
                ' A copy of the page's check image is encoded, so disposing xBMP afterwards leaves
                ' the page's own image intact.
                Dim xBMP As Bitmap = New Bitmap(cp.Check.Image)
                Dim newID As Integer = 0

                ' The page number is passed so a multi-page check stores one row per page for each
                ' image kind.
                sqlStr = "EXEC CreatePaymentImage 0, " & iNull(paymentID, 1, True) & ", " & iNull(curPage.PageNumber, 1, True)
                If lDT.SelectScalarInteger(sqlStr, newID, uploadErr) Then
                    xBMP.Save(strm, Drawing.Imaging.ImageFormat.Jpeg)
                    imgArr = strm.ToArray
                    strm.Close()
                    lDT.UploadObject(imgArr, "PaymentImages", "PaymentImageID", "ImageBLOB", newID, uploadErr)
                End If

                strm.Dispose()
                xBMP.Dispose()
                xBMP = Nothing
                ' Each image's bitmap and stream are released and a collection forced before the
                ' next one; DoEvents lets pending window messages run between uploads.
                GC.Collect()
                Application.DoEvents()
                imgArr = Nothing
                strm = New IO.MemoryStream
                ' The stub image of the same page is stored in the same way, with first argument
                ' 1.
                xBMP = New Bitmap(cp.Stub.Image)
                newID = 0
                sqlStr = "EXEC CreatePaymentImage 1, " & iNull(paymentID, 1, True) & ", " & iNull(curPage.PageNumber, 1, True)
                If lDT.SelectScalarInteger(sqlStr, newID, uploadErr) Then
                    xBMP.Save(strm, Drawing.Imaging.ImageFormat.Jpeg)
                    imgArr = strm.ToArray
                    strm.Close()
                    lDT.UploadObject(imgArr, "PaymentImages", "PaymentImageID", "ImageBLOB", newID, uploadErr)

                End If
                xBMP.Dispose()
                xBMP = Nothing
                GC.Collect()
                Application.DoEvents()
                imgArr = Nothing
                strm.Dispose()
            Next
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds and stores the images of a saved payment without printing. It pads the payment's
    ''' CheckNumber, loads settings by the payment's ClientID and signers by the client in ca,
    ''' reloads the payee's address through LoadPayee, then draws and uploads like
    ''' PrintAllCheckPages and shows "Finished!". Errors are shown with their full text and give
    ''' False; a Nothing payment does nothing and returns True.
    ''' </summary>
    Public Function RedrawCheck(oPayment As Payment, ap As AccountPaymentCollection, ca As ClientAccountCollection) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {oPayment, ap, ca}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim sqlStr As String = ""
            Try
                curPayment = oPayment
                Dim eMsg As String = ""
                If Not curPayment Is Nothing Then
                    Dim tmpChkStr As String = ""
                    Dim tmpStr As String = curPayment.CheckNumber.ToString
                    If tmpStr.ToString.Length < 6 Then
                        tmpChkStr = "000000" + tmpStr.ToString
                        tmpChkStr = tmpChkStr.Substring(tmpChkStr.Length - 6)
                    Else
                        tmpChkStr = tmpStr.ToString
                    End If

                    curBank = ap.Bank
                    curAccount = ap.Account
                    curClient = ca.Client
                    CheckNumber = tmpChkStr
                    CheckAmount = curPayment.Amount
                    CheckDate = curPayment.PaymentDate
                    CheckMemo = curPayment.Memo
                    ' Settings come from the payment's ClientID when it is positive, while signers
                    ' below use the client from ca.
                    If curPayment.ClientID > 0 Then
                        LoadCheckSettings(curPayment.ClientID)
                    Else
                        LoadCheckSettings(-1)
                    End If

                    ' ckSet must be loaded by now; the page is appended to mCheckPages, and the
                    ' loop below stores images for every page in that list.
                    Dim cp As New Common_Objects.CheckPage(ckSet.Dimensions, res, 1)
                    curPage = cp
                    mCheckPages.Add(cp)

                    If Not curClient Is Nothing Then
                        LoadSigners(curClient.ClientID)
                    Else
                        LoadSigners(-1)
                    End If

                    ' Only the first payee row is read; its address replaces the payment's,
                    ' UnitNumber is taken only when the result has that column, and name, ID, type
                    ' and client still come from the payment. With no PayeeID, curPayee keeps
                    ' whatever an earlier call set.
                    If curPayment.PayeeID > 0 Then
                        Dim ds As New DataSet
                        sqlStr = "EXEC [LoadPayee] " & iNull(curPayment.PayeeType, 1, True) & ", " & iNull(curPayment.PayeeID, 0, True)
                        lDT.SelectFillDataset(sqlStr, "payee", ds, eMsg)
                        Dim dr As DataRow
                        For Each dr In ds.Tables("payee").Rows
                            curPayee = New Payee(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)

                            If dr.Table.Columns.Contains("UnitNumber") Then
                                curPayee.Address = New CommonClasses.Address(sNull(dr("UnitNumber"), 0, True), sNull(dr("Address1"), 0, True), sNull(dr("Address2"), 0, True), sNull(dr("City"), 0, True), sNull(dr("State"), 0, True), sNull(dr("Zip"), 0, True), sNull(dr("Country"), 0, True))
                            Else
                                curPayee.Address = New CommonClasses.Address("", sNull(dr("Address1"), 0, True), sNull(dr("Address2"), 0, True), sNull(dr("City"), 0, True), sNull(dr("State"), 0, True), sNull(dr("Zip"), 0, True), sNull(dr("Country"), 0, True))
                            End If

                            curPayee.PayeeID = curPayment.PayeeID
                            curPayee.PayeeType = curPayment.PayeeType
                            curPayee.ClientID = curPayment.ClientID
                            curPayee.PayeeName = curPayment.PayeeName
                            Exit For
                        Next
                    End If

                    DrawCheck()
                    DrawStub()
                    ' cp reuses the variable declared above, so each page in mCheckPages is stored
                    ' in turn, check first and then stub.
                    For Each cp In mCheckPages
                        curPage = cp
                        Dim imgArr() As Byte
                        Dim strm As New IO.MemoryStream
                        Dim xBMP As Bitmap = New Bitmap(cp.Check.Image)
                        Dim newID As Integer = 0

                        sqlStr = "EXEC CreatePaymentImage 0, " & iNull(curPayment.PaymentID, 1, True) & ", " & iNull(curPage.PageNumber, 1, True)
                        If lDT.SelectScalarInteger(sqlStr, newID, eMsg) Then
                            xBMP.Save(strm, Drawing.Imaging.ImageFormat.Jpeg)
                            imgArr = strm.ToArray
                            strm.Close()
                            lDT.UploadObject(imgArr, "PaymentImages", "PaymentImageID", "ImageBLOB", newID, eMsg)
                        End If
                        strm.Dispose()
                        xBMP.Dispose()
                        xBMP = Nothing
                        GC.Collect()
                        Application.DoEvents()
                        imgArr = Nothing

                        strm = New IO.MemoryStream
                        xBMP = New Bitmap(cp.Stub.Image)
                        newID = 0
                        sqlStr = "EXEC CreatePaymentImage 1, " & iNull(curPayment.PaymentID, 1, True) & ", " & iNull(curPage.PageNumber, 1, True)
                        If lDT.SelectScalarInteger(sqlStr, newID, eMsg) Then
                            xBMP.Save(strm, Drawing.Imaging.ImageFormat.Jpeg)
                            imgArr = strm.ToArray
                            strm.Close()
                            lDT.UploadObject(imgArr, "PaymentImages", "PaymentImageID", "ImageBLOB", newID, eMsg)
                        End If
                        xBMP.Dispose()
                        xBMP = Nothing
                        GC.Collect()
                        Application.DoEvents()
                        imgArr = Nothing
                        strm.Dispose()

                    Next

                    ' Shown once after every page in mCheckPages has been handled.
                    MsgBox("Finished!", MsgBoxStyle.OkOnly, Globals.gBrandName)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Globals.gBrandName)
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Validates and draws a check preview for an invoice that has no saved payment. Payee, bank,
    ''' account and client are loaded from the invoice, and the first missing or invalid one sets
    ''' eMsg and returns False. On success the pages are drawn and arCPs is pointed at this
    ''' instance's mCheckPages list, which PrintCheckPages later prints.
    ''' </summary>
    Public Function GetCheckPages(inv As Invoice, amt As Decimal, chkDate As Date, memo As String, rows As DataGridViewRowCollection, ByRef arCPs As ArrayList, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {inv, amt, chkDate, memo, rows, arCPs, eMsg}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            curInvoice = inv
            CheckAmount = amt
            CheckDate = chkDate
            ' DrawStub sizes its row array from curInvoice's line-item count and walks these grid
            ' rows, so the grid must not hold more rows than the invoice has line items.
            dgRows = rows
            CheckMemo = memo
            LoadPayee()
            LoadBank()
            LoadAccount()
            LoadClient()
            If curPayee Is Nothing Then
                eMsg = "No Payee selected or Payee failed to load."
                Return False
            ElseIf curBank Is Nothing Then
                eMsg = "No Bank associated with this Payment GL Account or Bank failed to load."
                Return False
            ElseIf curBank.BankFormatID = 0 AndAlso (curBank.CheckRoutingNumber.Trim = "" Or Not IsNumeric(curBank.CheckRoutingNumber.Trim)) Then
                eMsg = "Missing or invalid Bank Routing Number."
                Return False
            ElseIf curBank.CheckRoutingNumber.Trim = "" Then
                eMsg = "Missing or invalid Bank Routing Number."
                Return False
            ElseIf curAccount Is Nothing Then
                eMsg = "No Payment GL Account selected or Account failed to load."
                Return False
            ElseIf curClient Is Nothing Then
                eMsg = "No Client selected or Client failed to load."
                Return False
            End If
            ' This also empties the list a previous caller received through arCPs, since both
            ' refer to the same object.
            mCheckPages.Clear()
            If Not curClient Is Nothing Then
                LoadCheckSettings(curClient.ClientID)
            Else
                LoadCheckSettings(-1)
            End If
            Dim cp As New Common_Objects.CheckPage(ckSet.Dimensions, res, 1)
            curPage = cp
            mCheckPages.Add(cp)
            If Not curClient Is Nothing Then
                LoadSigners(curClient.ClientID)
            Else
                LoadSigners(-1)
            End If
            DrawCheck()
            DrawStub()

            ' arCPs receives the same ArrayList object, not a copy.
            arCPs = mCheckPages

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Places two copies of the stub and one check on the printed sheet. Position 0 puts the check
    ''' at the top with the stubs below it, 1 puts a stub, the check and a stub, and 2 puts both
    ''' stubs above the check. The printer's stored up/down and right/left values, scaled by 1.25,
    ''' shift every image, and an AdjMICRSkew value redraws the check with a new res first.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim sqlStr As String = ""
            Dim iTop As Integer = 0
            Dim iLeft As Integer = 368

            Dim iBottom As Integer = 1100 - (curPage.Check.Image.Height / 3)
            Dim StubTop As Integer = 0
            Dim skew As Integer = -3
            Dim adjUD As Integer = 0
            Dim adjRL As Integer = 0
            Dim adjMICR As Integer = 0
            Dim dsPSdata As New DataSet
            Dim eMsg As String = ""
            Dim yStubAd As Integer = 0
            Dim yStubInv As Integer = 0

            ' Dimensions 0 uses the shorter offsets (350 and 1050) and other values the larger
            ' ones (367 and 1100); DY moves the second stub up from the bottom. Example with
            ' Position 0, Dimensions 0 and DY 20: check at 0, first stub at 350, second stub at
            ' 1030.
            If ckSet.Position = 0 Then
                StubTop = iTop
                If ckSet.Dimensions = 0 Then
                    iLeft = 350
                    iBottom = 1050 - ckSet.DY
                Else
                    iLeft = 367
                    iBottom = 1100 - ckSet.DY
                End If
                yStubAd = iLeft
                yStubInv = iBottom
            ElseIf ckSet.Position = 1 Then
                yStubAd = iTop
                iLeft = ckSet.DY
                If ckSet.Dimensions = 0 Then
                    iBottom = iLeft + 350
                Else
                    iBottom = iLeft + 367
                End If
                StubTop = iLeft
                yStubInv = iBottom
            ElseIf ckSet.Position = 2 Then
                yStubAd = iTop
                iLeft = ckSet.DY
                If ckSet.Dimensions = 0 Then
                    iBottom = 700
                Else
                    iBottom = 733
                End If
                yStubInv = iLeft
                StubTop = iBottom
            End If
            ' Adjustments are looked up by document type and printer name for every printed page;
            ' with several rows the last one wins, and no row leaves all three at 0.
            sqlStr = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.AP_CHECKS) + sNull(pd1.PrinterSettings.PrinterName, 1, True)
            lDT.SelectFill(sqlStr, "PS", dsPSdata, eMsg)
            Dim dr As DataRow
            For Each dr In dsPSdata.Tables("PS").Rows
                adjUD = iNull(dr("AdjUpDown"), 0, True)
                adjRL = iNull(dr("AdjRightLeft"), 0, True)
                adjMICR = iNull(dr("AdjMICRSkew"), 0, True)
            Next
            ' A non-zero MICR adjustment changes res and redraws curPage's check before it is
            ' placed below; the new res also stays for later pages and draws.
            If adjMICR <> 0 Then
                res = 304 - adjMICR
                DrawCheck()
            End If
            ' adjRL moves every image right from the base offset of -3 and adjUD moves every image
            ' up, both scaled by 1.25. Example: adjRL 4 and adjUD 8 give skew 2 and lift each
            ' image by 10.
            skew += (adjRL * 1.25)
            StubTop -= (adjUD * 1.25)
            yStubAd -= (adjUD * 1.25)
            yStubInv -= (adjUD * 1.25)
            ' Pixels are converted to hundredths of an inch (pixels × 100 / dpi), the default unit
            ' of the printer Graphics, so each image prints at the physical size its resolution
            ' implies.
            Dim stubSize As New Drawing.SizeF(curPage.Stub.Image.Width * 100.0F / curPage.Stub.Image.HorizontalResolution, curPage.Stub.Image.Height * 100.0F / curPage.Stub.Image.VerticalResolution)
            e.Graphics.DrawImage(curPage.Stub.Image, skew, yStubAd, stubSize.Width, stubSize.Height)
            e.Graphics.DrawImage(curPage.Stub.Image, skew, yStubInv, stubSize.Width, stubSize.Height)
            e.Graphics.DrawImage(curPage.Check.Image, skew, StubTop, curPage.Check.Image.Width * 100.0F / curPage.Check.Image.HorizontalResolution, curPage.Check.Image.Height * 100.0F / curPage.Check.Image.VerticalResolution)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Paints the check on curPage: the payment type first decides the check-number text, then the
    ''' image is cleared and, unless it is page 2 or later, the return address, bank block, number,
    ''' date, signatures, payee, amounts, mailing address, memo, void notice, signature lines and
    ''' MICR line are drawn as ckSet directs. With UsePrePrintedCheckStock the address, bank block,
    ''' number, captions, lower signature line and MICR line are not drawn.
    ''' </summary>
    Private Sub DrawCheck()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The type comes from the payment, else from the invoice, else stays Check, which has
            ' no branch below and keeps CheckNumber as the caller set it.
            Dim p As PaymentTypes = PaymentTypes.Check
            If Not curPayment Is Nothing Then
                p = curPayment.PaymentType1
            ElseIf Not curInvoice Is Nothing Then
                p = curInvoice.PaymentTypeID
            End If

            ' These types replace the number with a label or an empty string; none of those texts
            ' is numeric, so no MICR line is drawn for them.
            If p = PaymentTypes.FundsTransfer Then
                CheckNumber = ""
            ElseIf p = PaymentTypes.CreditMemoSelection Then
                CheckNumber = ""
            ElseIf p = PaymentTypes.CreditMemoApplied Then
                CheckNumber = "Credit Memo Applied"
            ElseIf p = PaymentTypes.CreditMemoSelection Then
                ' Do nothing
            ElseIf p = PaymentTypes.OnLine Then
                CheckNumber = "On-Line"
            ElseIf p = PaymentTypes.Ach Then
                CheckNumber = "ACH"
            ElseIf p = PaymentTypes.API Then
                CheckNumber = "API"
            ElseIf p = PaymentTypes.Cash Then
                CheckNumber = "Cash"
            ElseIf p = PaymentTypes.CashiersCheck Then
                CheckNumber = "Cashiers Check"
            ElseIf p = PaymentTypes.CreditCard Then
                CheckNumber = "Credit Card"
            ElseIf p = PaymentTypes.MoneyOrder Then
                CheckNumber = "Money Order"
            ElseIf p = PaymentTypes.PayPal Then
                CheckNumber = "PayPal"
            ElseIf p = PaymentTypes.WireTransfer Then
                CheckNumber = "Wire Transfer"
            ElseIf p = EPaySystem.EPaySource.VELTALIX Then
                ' Strips any earlier prefix before adding it, so repeated draws keep a single
                ' prefix: "Veltalix   000123" stays "Veltalix   000123".
                CheckNumber = "Veltalix   " + CheckNumber.Replace("Veltalix", String.Empty).Trim()
            ElseIf p = EPaySystem.EPaySource.AVID Then
                CheckNumber = "Avid   " + CheckNumber.Replace("Avid", String.Empty).Trim()
            End If

            With ckSet
                If Not curPage.Check.Image Is Nothing Then
                    Using g As Drawing.Graphics = Drawing.Graphics.FromImage(curPage.Check.Image)
                        ' skew is the step between address and bank lines; voidSkew is 0 for
                        ' Dimensions 0 or less, 15 for 1 and 30 for 2, and moves the header block
                        ' up and the body lines down by that amount.
                        Dim skew As Integer = 42
                        Dim voidSkew As Integer = Math.Max(0, .Dimensions) * 15
                        Dim xPos As Integer = 600
                        Dim yPos As Integer = .ReturnAddressTop
                        ' The image is cleared to white first, so each call redraws the check from
                        ' scratch.
                        g.FillRectangle(Brushes.White, 0, 0, curPage.Check.Image.Width, curPage.Check.Image.Height)
                        ' Pages after the first get the page's voided check image at the current
                        ' res and nothing else; leaving through Return still disposes g through
                        ' Using.
                        If curPage.PageNumber > 1 Then
                            curPage.Check.Image = curPage.VoidedCheckImage(res)
                            Return
                        End If

                        If Not ckSet.UsePrePrintedCheckStock Then
                            Dim logo As Bitmap = Nothing
                            ' The client logo is read only when the Logo flag is set, and drawn
                            ' only if the client has one.
                            If .Logo Then logo = curClient.ClientLogo
                            If .Logo And Not logo Is Nothing Then
                                g.DrawImage(logo, .ReturnAddressLeft - 75, yPos)
                                ' With a logo the text block starts 450 right of
                                ' ReturnAddressLeft: a left of 150 draws the logo at 75 and the
                                ' text at 600.
                                xPos = 600 - (150 - .ReturnAddressLeft)
                            Else
                                ' Without a logo the text block starts at ReturnAddressLeft.
                                xPos = 150
                                xPos = .ReturnAddressLeft
                            End If

                            Dim sAccountName As String = ""
                            ' UseName chooses between the account's AccountName and its OtherName
                            ' for the line under the client name.
                            If curAccount.UseName Then
                                sAccountName = curAccount.AccountName
                            Else
                                sAccountName = curAccount.OtherName
                            End If

                            Dim strClientBillingPhone As String = ""
                            Dim strClientBillingAddress1 As String = ""
                            Dim strClientBillingAddress2 As String = ""
                            Dim strClientBillingCity As String = ""
                            Dim strClientBillingState As String = ""
                            Dim strClientBillingZip As String = ""

                            strClientBillingPhone = curClient.BillingPhone
                            strClientBillingAddress1 = curClient.BillingAddress1
                            strClientBillingAddress2 = curClient.BillingAddress2
                            strClientBillingCity = curClient.BillingCity
                            strClientBillingState = curClient.BillingState
                            strClientBillingZip = curClient.BillingZip
                            ' With the official-address flag on, the official fields replace the
                            ' billing ones field by field, even where an official field is empty.
                            If mUseOfficialAddress Then
                                strClientBillingPhone = curClient.OfficialPhone
                                strClientBillingAddress1 = curClient.OfficialAddress1
                                strClientBillingAddress2 = curClient.OfficialAddress2
                                strClientBillingCity = curClient.OfficialCity
                                strClientBillingState = curClient.OfficialState
                                strClientBillingZip = curClient.OfficialZip
                            End If

                            ' Widest of the six return-address lines, measured in the fonts they
                            ' are drawn in; with Center on, each line is indented by half the
                            ' difference between this width and its own. Example: a maximum of 600
                            ' and a 400-wide line start 100 right of xPos.
                            Dim maxAddressWidth As Integer = Math.Max(Math.Max(Math.Max(Math.Max(Math.Max( _
                                g.MeasureString(curClient.CheckName, fntClientName, curPage.Check.Image.Width).Width, _
                                g.MeasureString(sAccountName, fntClientPhone, curPage.Check.Image.Width).Width), _
                                g.MeasureString(strClientBillingPhone, fntClientPhone, curPage.Check.Image.Width).Width), _
                                g.MeasureString(strClientBillingAddress1, fntClientAddress, curPage.Check.Image.Width).Width), _
                                g.MeasureString(strClientBillingAddress2, fntClientAddress, curPage.Check.Image.Width).Width), _
                                g.MeasureString(strClientBillingCity & ", " & strClientBillingState & "  " & strClientBillingZip, fntClientAddress, curPage.Check.Image.Width).Width)

                            Dim xName As Integer = xPos
                            Dim xAddress1 As Integer = xPos
                            Dim xAddress2 As Integer = xPos
                            If .ClientName Then
                                If .Center Then
                                    xName = xPos + ((maxAddressWidth - g.MeasureString(curClient.CheckName, fntClientName, curPage.Check.Image.Width).Width) / 2)
                                Else
                                    xName = xPos
                                End If
                                g.DrawString(curClient.CheckName, fntClientName, Brushes.Black, xName, yPos)
                                ' After the name the next line starts at a fixed offset from
                                ' ReturnAddressTop (70 for Dimensions above 0, 55 otherwise) minus
                                ' voidSkew; without the name, lines start at ReturnAddressTop
                                ' itself.
                                yPos = .ReturnAddressTop + IIf(.Dimensions > 0, 70, 55) - voidSkew
                            End If
                            If curAccount.ShowAccountName AndAlso sAccountName.Trim <> "" Then
                                If .Center Then
                                    xName = xPos + ((maxAddressWidth - g.MeasureString(sAccountName, fntClientPhone, curPage.Check.Image.Width).Width) / 2)
                                Else
                                    xName = xPos
                                End If
                                g.DrawString(sAccountName, fntClientPhone, Brushes.Black, xName, yPos)
                                yPos += skew
                            End If
                            If .Phone Then
                                If .Center Then
                                    xName = xPos + ((maxAddressWidth - g.MeasureString(strClientBillingPhone, fntClientPhone, curPage.Check.Image.Width).Width) / 2)
                                Else
                                    xName = xPos
                                End If
                                g.DrawString(strClientBillingPhone, fntClientPhone, Brushes.Black, xName, yPos)
                                yPos += skew
                            End If
                            ' Three address lines: s1, then s2 one step lower, then the city line,
                            ' which moves up into s2's slot when s2 is empty. s2 and s3 use
                            ' xAddress1 and xAddress2, which stay at xPos unless Center is on.
                            Dim s1 As String = strClientBillingAddress1
                            Dim s2 As String = strClientBillingAddress2
                            Dim s3 As String = strClientBillingCity & ", " & strClientBillingState & "  " & strClientBillingZip
                            If .Center Then
                                xName = xPos + ((maxAddressWidth - g.MeasureString(s1, fntClientAddress, curPage.Check.Image.Width).Width) / 2)
                                xAddress1 = xPos + ((maxAddressWidth - g.MeasureString(s2, fntClientAddress, curPage.Check.Image.Width).Width) / 2)
                                xAddress2 = xPos + ((maxAddressWidth - g.MeasureString(s3, fntClientAddress, curPage.Check.Image.Width).Width) / 2)
                            Else
                                xName = xPos
                            End If
                            g.DrawString(s1, fntClientAddress, Brushes.Black, xName, yPos)
                            g.DrawString(s2, fntClientAddress, Brushes.Black, xAddress1, yPos + skew)
                            g.DrawString(s3, fntClientAddress, Brushes.Black, xAddress2, yPos + skew + IIf(s2 = "", 0, skew))

                            ' The bank block is centred on x 1635 and starts at 75 minus voidSkew,
                            ' one step lower when the client has a second address line.
                            xPos = 1635
                            yPos = 75 - voidSkew
                            If s2 <> "" Then yPos += skew
                            If Not curBank Is Nothing Then
                                ' Bank lines use a 7-point font; each optional line is drawn only
                                ' when it has text and the account's matching Show flag is on, and
                                ' each drawn line moves the next one down by skew.
                                g.DrawString(curBank.Name, New Font("Arial", 7, FontStyle.Bold), Brushes.Black, xPos - (g.MeasureString(curBank.Name, New Font("Arial", 7, FontStyle.Bold), curPage.Check.Image.Width).Width / 2), yPos)
                                yPos += skew
                                Dim bankAddr1 As String = ""
                                Dim bankAddr2 As String = ""
                                GetBankAddress(curBank, bankAddr1, bankAddr2)

                                If bankAddr1 <> "" And curAccount.ShowBankAddress Then
                                    g.DrawString(bankAddr1, New Font("Arial", 7, FontStyle.Regular), Brushes.Black, xPos - (g.MeasureString(bankAddr1, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2), yPos)
                                    yPos += skew
                                End If
                                If bankAddr2 <> "" And curAccount.ShowBankAddress Then
                                    g.DrawString(bankAddr2, New Font("Arial", 7, FontStyle.Regular), Brushes.Black, xPos - (g.MeasureString(bankAddr2, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2), yPos)
                                    yPos += skew
                                End If
                                If curBank.CheckBranchIdentifier <> "" And curAccount.ShowLocation Then
                                    g.DrawString(curBank.CheckBranchIdentifier, New Font("Arial", 7, FontStyle.Regular), Brushes.Black, xPos - (g.MeasureString(curBank.CheckBranchIdentifier, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2), yPos)
                                    yPos += skew
                                End If
                                If curBank.CheckFractional <> "" And curAccount.ShowFractional Then
                                    g.DrawString(curBank.CheckFractional, New Font("Arial", 7, FontStyle.Regular), Brushes.Black, xPos - (g.MeasureString(curBank.CheckFractional, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2), yPos)
                                    yPos += skew
                                End If
                            End If

                            yPos = 75 - voidSkew
                            ' The check number ends 75 in from the image's right edge and is drawn
                            ' in dark red.
                            xPos = curPage.Check.Image.Width - 75 - (g.MeasureString(CheckNumber, fntCheckNumber, curPage.Check.Image.Width).Width)
                            g.DrawString(CheckNumber, fntCheckNumber, Brushes.DarkRed, xPos, yPos)
                        End If

                        ' The date is drawn on every check, blank or pre-printed stock,
                        ' right-aligned like the number; rectDate runs from its left edge to x
                        ' 2475 at the date's text height.
                        yPos = IIf(.Dimensions > 0, 190, 245) - voidSkew
                        xPos = curPage.Check.Image.Width - 75 - (g.MeasureString(Format(CheckDate, "MMMM dd, yyyy"), fntDate, curPage.Check.Image.Width).Width)
                        rectDate = New Rectangle(xPos, yPos, 2475 - xPos, g.MeasureString(Format(CheckDate, "MMMM dd, yyyy"), fntDate, curPage.Check.Image.Width).Height)
                        g.DrawString(Format(CheckDate, "MMMM dd, yyyy"), fntDate, Brushes.Black, xPos, yPos)

                        ' Signatures are right-aligned to 75 from the edge with their bottom on
                        ' the signature line: 710 for the upper (785 on pre-printed stock) and 855
                        ' for the lower, each plus voidSkew. The height is scaled by res over the
                        ' bitmap's dpi, so a 50-pixel-high bitmap at 96 dpi with res 304 starts
                        ' about 158 above its line.
                        If (.UpperSig AndAlso Not FirstSigner Is Nothing) Then g.DrawImage(FirstSigner, curPage.Check.Image.Width - 75 - (FirstSigner.Width * res / FirstSigner.HorizontalResolution), 710 + voidSkew + IIf(ckSet.UsePrePrintedCheckStock, 75, 0) - (FirstSigner.Height * res / FirstSigner.VerticalResolution))
                        ' With only LowerSig, FirstSigner goes on the lower line; with both flags,
                        ' SecondSigner does.
                        If (.LowerSig) Then
                            If .UpperSig Then
                                If Not SecondSigner Is Nothing Then g.DrawImage(SecondSigner, curPage.Check.Image.Width - 75 - (SecondSigner.Width * res / SecondSigner.HorizontalResolution), 855 + voidSkew - (SecondSigner.Height * res / SecondSigner.VerticalResolution))
                            Else
                                If Not FirstSigner Is Nothing Then g.DrawImage(FirstSigner, curPage.Check.Image.Width - 75 - (FirstSigner.Width * res / FirstSigner.HorizontalResolution), 855 + voidSkew - (FirstSigner.Height * res / FirstSigner.VerticalResolution))
                            End If
                        End If

                        ' Captions are drawn only on blank stock; the payee name below is drawn in
                        ' both cases.
                        If Not ckSet.UsePrePrintedCheckStock Then
                            xPos = 75
                            yPos = IIf(.Dimensions > 0, 330, 385) + voidSkew
                            g.DrawString("PAY TO THE", New Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, xPos, yPos)
                            g.DrawString("ORDER OF", New Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, xPos, yPos + skew)
                        End If

                        ' The payee name starts at 380 plus AddresseeLeftRight, and a positive
                        ' AddresseeUpDown moves it up.
                        xPos = 380 + .AddresseeLeftRight
                        yPos = (IIf(.Dimensions > 0, 330, 385) + voidSkew) + ((.AddresseeUpDown * -1))
                        g.DrawString(IIf(.PayeeUpperCase, curPayee.PayeeName.ToUpper, curPayee.PayeeName), fntAddressee, Brushes.Black, xPos, yPos)

                        ' The numeric amount ends 75 from the right edge; on pre-printed stock it
                        ' sits 32 lower.
                        xPos = curPage.Check.Image.Width - 75 - (g.MeasureString(FormatCurrency(CheckAmount), fntAmount, curPage.Check.Image.Width).Width)
                        yPos = (IIf(.Dimensions > 0, 330, 385) + voidSkew) + IIf(.UsePrePrintedCheckStock, 32, 0)
                        g.DrawString(FormatCurrency(CheckAmount), fntAmount, Brushes.Black, xPos, yPos)

                        ' On blank stock GetAmountText pads the words with asterisks until they
                        ' are wider than 2330, so this loop then shrinks the font in 0.25-point
                        ' steps until the text is under 2330 wide or the size drops below 4; on
                        ' pre-printed stock the padding stops once past 2155 and no shrinking may
                        ' be needed.
                        Dim at As String = GetAmountText(CheckAmount, g)
                        Dim amtFont As Font = fntAmountText
                        Dim w = g.MeasureString(at, fntAmountText, curPage.Check.Image.Width).Width

                        If w > 2330 Then
                            While (True)
                                amtFont = New Font(amtFont.FontFamily.Name, amtFont.Size - 0.25F, amtFont.Style)
                                w = g.MeasureString(at, amtFont, curPage.Check.Image.Width).Width
                                If w < 2330 Or amtFont.Size < 4 Then Exit While
                            End While
                        End If

                        Dim rectLeft As Object
                        Dim rect As RectangleF
                        ' The written amount ends 75 from the right edge (250 on pre-printed
                        ' stock) plus WrittenAmountLeftRight, and a positive WrittenAmountUpDown
                        ' moves it up; rect's Bottom places the void notice.
                        yPos = (IIf(.Dimensions > 0, 455, 510) + voidSkew) + ((.WrittenAmountUpDown * -1))
                        xPos = (curPage.Check.Image.Width - 75 - IIf(.UsePrePrintedCheckStock, 175, 0)) - g.MeasureString(at, amtFont, curPage.Check.Image.Width).Width + .WrittenAmountLeftRight
                        rectLeft = (curPage.Check.Image.Width - 75 - IIf(.UsePrePrintedCheckStock, 175, 0)) + .WrittenAmountLeftRight
                        rect = New RectangleF(xPos, yPos, curPage.Check.Image.Width - 75 - IIf(.UsePrePrintedCheckStock, 175, 0), g.MeasureString(at, amtFont).Height)
                        g.DrawString(at, amtFont, Brushes.Black, xPos, yPos)

                        ' Mailing block: payee name at (300, 600 plus voidSkew), and the address's
                        ' ToString 50 lower.
                        If .Address Then
                            xPos = 300
                            yPos = 600 + voidSkew
                            g.DrawString(curPayee.PayeeName, fntMailingAddress, Brushes.Black, xPos, yPos)
                            g.DrawString(curPayee.Address.ToString, fntMailingAddress, Brushes.Black, xPos, yPos + 50)
                        End If

                        ' The memo is drawn only when enabled and non-empty, after a "MEMO:"
                        ' prefix.
                        If .Memo And Not CheckMemo = "" Then
                            xPos = 75
                            yPos = 820 + voidSkew
                            g.DrawString("MEMO:  " & CheckMemo, fntMemo, Brushes.Black, xPos, yPos)
                        End If

                        Dim VoidStr As String
                        ' The void notice uses the default text unless VoidCheckAfterText is set;
                        ' it ends 6 left of the written amount's right limit and starts 4 plus
                        ' skew below that line.
                        If .VoidCheckAfter Then
                            VoidStr = "**Void After 90 Days**"
                            If .VoidCheckAfterText <> "" Then
                                VoidStr = .VoidCheckAfterText
                            End If
                            Dim voidFont As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                            xPos = rectLeft - g.MeasureString(VoidStr, voidFont).Width - 6
                            yPos = rect.Bottom + 4
                            g.DrawString(VoidStr, voidFont, Brushes.Black, xPos, yPos + skew)
                        End If

                        ' The signature line spans x 1530 to 75 from the right edge, the same span
                        ' LoadSignatures fits images to.
                        If .UpperSigLine Then
                            yPos = 710 + voidSkew + IIf(ckSet.UsePrePrintedCheckStock, 75, 0)
                            Dim SigLinePen As New Pen(Color.Black, 3)
                            g.DrawLine(SigLinePen, 1530, yPos, curPage.Check.Image.Width - 75, yPos)
                        End If

                        If Not ckSet.UsePrePrintedCheckStock Then

                            If .LowerSigLine Then
                                yPos = 855 + voidSkew
                                Dim SigLinePen As New Pen(Color.Black, 3)
                                g.DrawLine(SigLinePen, 1530, yPos, curPage.Check.Image.Width - 75, yPos)
                            End If

                            ' The MICR line is drawn only when IsNumeric accepts CheckNumber, so
                            ' labels such as "ACH" or a prefixed number print without it.
                            If IsNumeric(CheckNumber) Then DrawMICRLine(g)
                        End If
                    End Using
                End If

            End With
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the MICR string from the check number, routing number, bank account number and, when
    ''' ckSet.MICRAmount is set, the amount, and draws it right-aligned 110 above the bottom of the
    ''' check; DoubleStrikeMICR draws it a second time one unit lower and to the right.
    ''' </summary>
    Private Sub DrawMICRLine(ByRef g As Graphics)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {g}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim rs As String = ""
            Dim xPos As Integer = 0
            Dim yPos As Integer = curPage.Check.Image.Height - 110
            Dim accNo As String = curAccount.BankAccountNumber
            ' Only the amount's digits remain: in a culture that formats 1234.56 as "$1,234.56"
            ' this gives "123456", which is then left-padded with zeros to ten characters,
            ' "0000123456".
            Dim amt As String = FormatCurrency(CheckAmount).Replace(".", "").Replace("$", "").Replace(",", "")
            ' Short account numbers are left-padded with spaces to 12, but both branches below
            ' remove spaces again, so the final account text is the number without dashes (format
            ' 0) or with dashes turned into "D".
            If accNo.Length < 12 Then
                accNo = "            " + accNo
                accNo = accNo.Substring(accNo.Length - 12)
            End If

            amt = "0000000000" + amt
            amt = amt.Substring(amt.Length - 10)
            If Not curBank Is Nothing Then
                If curBank.BankFormatID = 0 Then
                    accNo = accNo.Replace("-", "").Replace(" ", "")
                    ' Space() fills after the account so the field spacing stays fixed: account
                    ' length plus check-number length plus fill is always 24 before the amount, or
                    ' 36 without it. Example: a 6-digit check number and an 8-character account
                    ' get 6 - (8 - 12) - 0 = 10 spaces. Space raises an error for a negative
                    ' count, when the two together exceed 24 (or 36) characters.
                    Dim amountString As String = _
                        "C" + CheckNumber + "C A" _
                        + curBank.CheckRoutingNumber _
                        + "A " + accNo + "C" + Space(6 - (accNo.Length - 12) - (CheckNumber.Length - 6)) _
                        + "B" + amt + "B"
                    Dim noAmountString As String = _
                        "C" + CheckNumber + "C A" + curBank.CheckRoutingNumber _
                        + "A " + accNo + "C" + Space(18 - (accNo.Length - 12) - (CheckNumber.Length - 6))
                    rs = IIf(ckSet.MICRAmount, amountString, noAmountString)
                Else


                    ' For any other bank format, dashes in the account and routing numbers become
                    ' "D" instead of being dropped.
                    accNo = accNo.Replace("-", "D").Replace(" ", "")
                    Dim amountString As String = _
                        "C" + CheckNumber + "C A" _
                        + curBank.CheckRoutingNumber.Replace("-", "D") _
                        + "A " + accNo + "C" + Space(6 - (accNo.Length - 12) - (CheckNumber.Length - 6)) _
                        + "B" + amt + "B"
                    Dim noAmountString = _
                        "C" + CheckNumber + "C A" + curBank.CheckRoutingNumber.Replace("-", "D") _
                        + "A " + accNo + "C" + Space(18 - (accNo.Length - 12) - (CheckNumber.Length - 6))
                    rs = IIf(ckSet.MICRAmount, amountString, noAmountString)

                End If
            End If

            ' Right-aligns by a fixed 38 units per character, ending 94 from the right edge; with
            ' no bank rs stays empty and nothing visible is drawn.
            xPos = curPage.Check.Image.Width - 94 - (rs.Length * 38)
            g.DrawString(rs, micrFont, Brushes.Black, xPos, yPos)
            If ckSet.DoubleStrikeMICR Then g.DrawString(rs, micrFont, Brushes.Black, xPos + 1, yPos + 1)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the stub table and splits it into pages. It picks the columns, builds a rows × columns
    ''' string array and the total from the invoice grid, the invoice's lines or the payment's
    ''' invoices, then on each page draws the header line fitted to the width, underlined column
    ''' titles and that page's slice of rows. The total is drawn on the last page below its last
    ''' row.
    ''' </summary>
    Private Sub DrawStub()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' curClient must be set. Client ID -1 always gets these four columns, with each line's
            ' client name, and turns the abbreviated stub off for the rest of this instance's
            ' life.
            If curClient.ClientID = -1 Then
                mUseAbbreviatedStub = False
                clstColumns.Items.Clear()
                clstColumns.Items.Add("Invoice Date", True)
                clstColumns.Items.Add("Client Name", True)
                clstColumns.Items.Add("Invoice Number", True)
                clstColumns.Items.Add("Amt Paid", True)
            Else
                ' Abbreviated stubs always use exactly these four checked columns, with an empty
                ' third title; the row-building code below writes indexes 0 to 3 directly.
                If mUseAbbreviatedStub Then
                    clstColumns.Items.Clear()
                    clstColumns.Items.Add("Invoice Date", True)
                    clstColumns.Items.Add("Invoice Number", True)
                    clstColumns.Items.Add("", True)
                    clstColumns.Items.Add("Amt Paid", True)
                End If
            End If
            If Not curPage.Stub.Image Is Nothing Then
                ' This first Graphics only measures the row height; the page loop replaces it.
                Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(curPage.Stub.Image)

                Dim xPos As Integer = 75
                Dim yPos As Integer = 75
                Dim rowHgt As Integer = g.MeasureString("O", fntRows, curPage.Stub.Image.Height).Height + 11
                Dim yRowPos As Integer = 0
                Dim c As New ArrayList
                ' Rows per page leave 225 of the stub height for the header and title lines.
                ' Example: a stub 900 high with rows 45 high fits Int(675 / 45) = 15 rows.
                Dim maxRowsPerPage As Integer = Int((curPage.Stub.Image.Height - 225) / rowHgt)
                Dim i As Integer = GetNumberOfRowsRequired()
                ' The page count is one more than the number of full pages of rows; when the rows
                ' divide exactly, one row per page is given up. Example: 20 rows at 10 per page
                ' become 9 per page on 3 pages of 9, 9 and 2, so the last page has rows above the
                ' total.
                Dim j As Integer = 1 + Int(i / maxRowsPerPage)
                If i Mod maxRowsPerPage = 0 And i > 0 Then
                    maxRowsPerPage -= 1
                    j = 1 + Int(i / maxRowsPerPage)
                End If

                Dim rv As Integer = 0
                Dim cv As Integer = 0
                Dim decTotal As Decimal
                Dim rows(,) As String = Nothing
                ' Abbreviated stubs have one row per invoice: the payment's invoice count, or 1
                ' for an invoice preview.
                If mUseAbbreviatedStub Then
                    Dim tmpIndex As Integer = 1
                    If Not curPayment Is Nothing Then
                        tmpIndex = curPayment.Invoices.Count
                    End If
                    i = tmpIndex
                End If

                ' One string per row and checked column; column positions count only checked
                ' items, so the loops below keep a separate counter cv.
                rows = New String(i - 1, clstColumns.CheckedItems.Count - 1) {}
                If curPayment Is Nothing Then

                    Dim inv As Invoice = curInvoice


                    ' Abbreviated preview: one row whose paid amount is the sum of line payments
                    ' with vendor-credit lines subtracted; the total gets the same sum.
                    If mUseAbbreviatedStub Then
                        Dim amtPaid As Decimal = 0D
                        For ctr As Integer = 0 To inv.LineItems.Count - 1
                            Dim ili As InvoiceLineItem = inv.LineItems(ctr)
                            If ili.VendorCredit Then
                                amtPaid -= ili.PaymentAmount
                                decTotal -= ili.PaymentAmount
                            Else
                                amtPaid += ili.PaymentAmount
                                decTotal += ili.PaymentAmount
                            End If
                        Next
                        rows(0, 0) = inv.InvoiceDate.ToShortDateString
                        rows(0, 1) = inv.InvoiceNumber
                        rows(0, 2) = "          "
                        rows(0, 3) = FormatCurrency(amtPaid)
                    Else
                        ' Full preview: each grid row supplies its line item through Tag, and cell
                        ' 6 is copied into RemainingBalance, so "Amt Paid" shows that value
                        ' (negated for vendor credits, or the invoice amount when 0) and the total
                        ' adds it with the same sign.
                        For Each dr As DataGridViewRow In dgRows
                            Dim ili As InvoiceLineItem = CType(dr.Tag, InvoiceLineItem)
                            rv += 1
                            cv = 0


                            ili.RemainingBalance = decNull(dr.Cells(6).Value, 0, True, Nothing)

                            For jj As Integer = 0 To clstColumns.Items.Count - 1
                                If clstColumns.GetItemChecked(jj) Then
                                    rows(rv - 1, cv) = GetRowData(inv, ili, clstColumns.Items(jj).ToString)
                                    ' Each line is added to the total once, at the first printed
                                    ' column.
                                    If cv = 0 Then
                                        If ili.VendorCredit Then
                                            decTotal -= decNull(dr.Cells(6).Value, 0, True, Nothing)

                                        Else
                                            decTotal += decNull(dr.Cells(6).Value, 0, True, Nothing)
                                        End If

                                    End If
                                    cv += 1
                                End If
                            Next
                        Next

                    End If
                Else
                    ' Payment path: one row per invoice when abbreviated, otherwise one per line
                    ' item across all invoices, numbered through rv. In the full layout a line's
                    ' PaymentAmount is added to the total while column index 0 is handled.
                    For idx As Integer = 0 To curPayment.Invoices.Count - 1
                        Dim inv As Invoice = curPayment.Invoices(idx)
                        If mUseAbbreviatedStub Then
                            Dim amtPaid As Decimal = 0D
                            For ctr As Integer = 0 To inv.LineItems.Count - 1
                                Dim ili As InvoiceLineItem = inv.LineItems(ctr)
                                If ili.VendorCredit Then
                                    amtPaid -= ili.PaymentAmount
                                    decTotal -= ili.PaymentAmount
                                Else
                                    amtPaid += ili.PaymentAmount
                                    decTotal += ili.PaymentAmount
                                End If
                            Next
                            rows(idx, 0) = inv.InvoiceDate.ToShortDateString
                            rows(idx, 1) = inv.InvoiceNumber
                            rows(idx, 2) = "          "
                            rows(idx, 3) = FormatCurrency(amtPaid)
                        Else
                            For ctr As Integer = 0 To inv.LineItems.Count - 1
                                Dim ili As InvoiceLineItem = inv.LineItems(ctr)
                                rv += 1
                                cv = 0
                                For jj As Integer = 0 To clstColumns.Items.Count - 1
                                    If clstColumns.GetItemChecked(jj) Then
                                        rows(rv - 1, cv) = GetRowData(inv, ili, clstColumns.Items(jj).ToString)
                                        If jj = 0 Then
                                            If ili.VendorCredit Then
                                                decTotal -= ili.PaymentAmount
                                            Else
                                                decTotal += ili.PaymentAmount
                                            End If

                                        End If
                                        cv += 1
                                    End If
                                Next
                            Next
                        End If

                    Next
                End If
                ' One pass per stub page: page p reuses mCheckPages(p - 1) or creates a CheckPage
                ' numbered p, and each page's stub is cleared and drawn with its own Graphics
                ' after the previous one is disposed.
                For p As Integer = 1 To j
                    xPos = 75 : yPos = 75
                    If mCheckPages.Count < p Then
                        curPage = New Common_Objects.CheckPage(ckSet.Dimensions, res, p)
                        mCheckPages.Add(curPage)
                    Else
                        curPage = mCheckPages.Item(p - 1)
                    End If
                    If Not g Is Nothing Then g.Dispose()
                    g = Drawing.Graphics.FromImage(curPage.Stub.Image)
                    g.FillRectangle(Brushes.White, 0, 0, curPage.Stub.Image.Width, curPage.Stub.Image.Height)
                    ' draw the headers
                    Dim nHeaders As Integer = 0
                    Dim TopLeftX As Integer = 75
                    Dim TopRightX As Integer = 75
                    Dim LineSpce As Integer = 5
                    Dim totHeadersWidth As Integer = 0
                    Dim hdrIndex As Integer = 0
                    ' Header parts share a 2400-wide band (2550 less 75 on each side), separated
                    ' by LineSpce, which starts at 5.
                    Dim spcHdrW As Integer = 2550 - TopLeftX - TopRightX
                    Dim minHdrW As Single = 10

                    'Get # of checked items in clstTop
                    nHeaders = clstTop.CheckedItems.Count

                    ' arrays to keep track of the header items checked in clstTop
                    Dim arrHdr(0 To nHeaders - 1) As String

                    ' array of headers that may be shrunk
                    Dim arrShrHdr(0 To nHeaders - 1) As String
                    Dim arrHdrW(0 To nHeaders - 1) As Integer

                    ' array of original layout width of headers assigned to printed widths
                    Dim arrShrHdrW(0 To nHeaders - 1) As Integer

                    ' Each checked header name's text comes from GetHeaderData and is measured at
                    ' the current header font and at minHdrW points; only the first width counts
                    ' toward the total.
                    For hIdx As Integer = 0 To clstTop.Items.Count - 1
                        If clstTop.GetItemChecked(hIdx) Then
                            arrHdr(hdrIndex) = clstTop.Items(hIdx).ToString
                            ' Put all the top left header parts in an array
                            arrShrHdr(hdrIndex) = GetHeaderData(arrHdr(hdrIndex))
                            arrHdrW(hdrIndex) = g.MeasureString(arrShrHdr(hdrIndex), fntHeader, spcHdrW).Width
                            arrShrHdrW(hdrIndex) = g.MeasureString(arrShrHdr(hdrIndex), New Font(fntHeader.FontFamily, minHdrW, fntHeader.Style), spcHdrW).Width
                            totHeadersWidth += arrHdrW(hdrIndex)
                            hdrIndex += 1
                        End If
                    Next
                    If totHeadersWidth <= 0 Then totHeadersWidth = 100

                    ' widen the spaces between header parts while they still fit
                    If totHeadersWidth <= spcHdrW And nHeaders > 1 Then
                        ' When the parts fit, the gap grows one unit at a time until parts plus
                        ' gaps reach the band, then steps back one. Example: three parts totalling
                        ' 1800 stop at 300 and keep a gap of 299.
                        Do
                            LineSpce += 1
                        Loop While (totHeadersWidth + ((nHeaders - 1) * LineSpce)) < spcHdrW
                        LineSpce -= 1
                    Else
                        'reduce header font size down to the min size
                        Dim fits As Boolean = False
                        Dim hFontSz As Single = fntHeader.Size
                        Dim w As Integer = 0

                        ' Otherwise, and always for a single header, the font shrinks by half a
                        ' point until parts and gaps fit or the size reaches minHdrW, 10 points;
                        ' the loop runs at least once.
                        Do
                            hFontSz -= 0.5
                            w = 0
                            For jj As Integer = 0 To (nHeaders - 1)
                                w = w + g.MeasureString(arrShrHdr(jj), New Font(fntHeader.FontFamily, hFontSz, fntHeader.Style), spcHdrW).Width
                            Next
                            w = w + ((nHeaders - 1) * LineSpce)
                            fits = (w <= spcHdrW)
                        Loop Until fits Or hFontSz <= minHdrW

                        ' fntHeader is replaced by the reduced size, so later pages and later
                        ' draws start from it until LoadCheckSettings loads the stored font again.
                        fntHeader = New Font(fntHeader.FontFamily, hFontSz, fntHeader.Style)

                        'shorten the name parts when it still does not fit
                        If Not fits Then
                            ' If the text still overflows, name parts are cut one character at a
                            ' time from the end. With both Client Name and Vendor Name, the one
                            ' wider at minHdrW is cut, and the other is cut along with it from the
                            ' step where both have the same length; with only one of them, that
                            ' one alone is cut. Cut texts are kept only if they end up fitting.
                            Dim indx1 As Integer = System.Array.IndexOf(arrHdr, "Client Name")
                            Dim indx2 As Integer = System.Array.IndexOf(arrHdr, "Vendor Name")
                            Dim i1 As Integer = indx1
                            Dim i2 As Integer = indx2
                            Dim bAlternate As Boolean = False

                            If indx1 >= 0 And indx2 >= 0 Then
                                If arrShrHdrW(indx2) > arrShrHdrW(indx1) Then
                                    i1 = indx2 : i2 = indx1
                                End If
                            Else
                                bAlternate = True
                                i1 = Math.Max(indx1, indx2)
                            End If

                            If i1 >= 0 Then
                                Dim x = arrShrHdr(i1) : Dim sLen As Integer = x.Length
                                Dim y As String = "" : Dim yLen As Integer = y.Length
                                If Not bAlternate Then
                                    y = arrShrHdr(i2) : yLen = y.Length
                                End If

                                Do
                                    If yLen = sLen And Not bAlternate Then yLen -= 1
                                    sLen -= 1
                                    x = arrShrHdr(i1).Substring(0, sLen)
                                    If Not bAlternate Then y = arrShrHdr(i2).Substring(0, yLen)

                                    w = 0
                                    For jj As Integer = 0 To (nHeaders - 1)
                                        If i1 = jj Then
                                            w = w + g.MeasureString(x, New Font(fntHeader.FontFamily, hFontSz, fntHeader.Style), spcHdrW).Width
                                        ElseIf i2 = jj Then
                                            w = w + g.MeasureString(y, New Font(fntHeader.FontFamily, hFontSz, fntHeader.Style), spcHdrW).Width
                                        Else
                                            w = w + g.MeasureString(arrShrHdr(jj), New Font(fntHeader.FontFamily, hFontSz, fntHeader.Style), spcHdrW).Width
                                        End If
                                    Next
                                    w = w + ((nHeaders - 1) * LineSpce)
                                    fits = (w <= spcHdrW)
                                Loop Until fits Or x = ""

                                If fits Then
                                    arrShrHdr(i1) = x
                                    If Not bAlternate Then arrShrHdr(i2) = y
                                End If
                            Else
                                fits = False
                            End If
                        End If

                    End If
                    ' Parts are drawn left to right from 75 in list order; on pre-printed stock
                    ' the client name and check number parts are not drawn but still take their
                    ' space.
                    For jj As Integer = 0 To nHeaders - 1
                        If jj = 0 Then xPos = TopLeftX
                        If Not (ckSet.UsePrePrintedCheckStock And (arrHdr(jj) = "Client Name" Or arrHdr(jj) = "Check Number")) Then g.DrawString(arrShrHdr(jj), fntHeader, Brushes.Black, xPos, yPos)
                        xPos += (LineSpce + g.MeasureString(arrShrHdr(jj), fntHeader, 2550).Width)
                    Next
                    ' Column titles start at (100, 150); rows follow one rowHgt lower each.
                    xPos = 100 : yPos = 150
                    Dim cw() As Integer = Nothing
                    ' Column widths: for each column index, the widest text of any line item's
                    ' data for that column, with unchecked columns left at 0; the abbreviated
                    ' payment layout measures the prepared row strings instead.
                    If curPayment Is Nothing Then
                        Dim inv As Invoice = curInvoice

                        For jj As Integer = 0 To clstColumns.Items.Count - 1
                            If cw Is Nothing Then
                                ReDim cw(0)
                                cw(0) = 0
                            ElseIf cw.Length <= jj Then
                                ReDim Preserve cw(jj)
                            End If
                            If clstColumns.GetItemChecked(jj) Then
                                For ctr As Integer = 0 To inv.LineItems.Count - 1
                                    cw(jj) = Math.Max(cw(jj), g.MeasureString(GetRowData(inv, inv.LineItems(ctr), clstColumns.Items(jj).ToString), fntRows, 2550).Width)
                                Next
                            End If
                        Next
                    Else
                        For ll As Integer = 0 To curPayment.Invoices.Count - 1
                            Dim inv As Invoice = curPayment.Invoices(ll)
                            For jj As Integer = 0 To clstColumns.Items.Count - 1
                                If cw Is Nothing Then
                                    ReDim cw(0)
                                    cw(0) = 0
                                ElseIf cw.Length <= jj Then
                                    ReDim Preserve cw(jj)
                                End If
                                If mUseAbbreviatedStub Then
                                    cw(jj) = Math.Max(cw(jj), g.MeasureString(rows(ll, jj), fntRows, 2550).Width)
                                Else
                                    If clstColumns.GetItemChecked(jj) Then
                                        For ctr As Integer = 0 To inv.LineItems.Count - 1
                                            cw(jj) = Math.Max(cw(jj), g.MeasureString(GetRowData(inv, inv.LineItems(ctr), clstColumns.Items(jj).ToString), fntRows, 2550).Width)
                                        Next
                                    End If
                                End If

                            Next
                        Next
                    End If
                    ' Titles are underlined and widen their column if needed; "Invoice Amt" and
                    ' "Amt Paid" titles and values are right-aligned within it, and each column
                    ' takes its width plus 10.
                    For col As Integer = 0 To clstColumns.Items.Count - 1
                        If clstColumns.GetItemChecked(col) Then
                            Dim textFont As New Drawing.Font(fntRows, FontStyle.Underline)
                            cw(col) = Math.Max(cw(col), g.MeasureString(clstColumns.Items(col).ToString, textFont, 0).Width)
                            If clstColumns.Items(col).ToString = "Invoice Amt" Or clstColumns.Items(col).ToString = "Amt Paid" Then
                                g.DrawString(clstColumns.Items(col).ToString, textFont, Brushes.Black, xPos + cw(col) - g.MeasureString(clstColumns.Items(col).ToString, textFont, 0).Width, yPos)
                            Else
                                g.DrawString(clstColumns.Items(col).ToString, textFont, Brushes.Black, xPos, yPos)
                            End If

                            xPos += cw(col) + 10
                        End If
                    Next
                    yPos += rowHgt

                    ' Draws this page's slice, rows yRowPos to yRowPos + maxRowsPerPage - 1 or up
                    ' to the last row. Example: 20 rows at 9 per page draw rows 0 to 8, 9 to 17
                    ' and 18 to 19.
                    For rw As Integer = 0 To Math.Min(maxRowsPerPage - 1, i - yRowPos - 1)
                        cv = 0 : xPos = 100
                        For jj As Integer = 0 To clstColumns.Items.Count - 1
                            If clstColumns.GetItemChecked(jj) Then
                                Dim str As String = rows(rw + yRowPos, cv)
                                If clstColumns.Items(jj).ToString = "Invoice Amt" Or clstColumns.Items(jj).ToString = "Amt Paid" Then
                                    g.DrawString(str, fntRows, Brushes.Black, xPos + cw(jj) - g.MeasureString(str, fntRows, 0).Width, yPos + (rw * rowHgt))
                                Else
                                    g.DrawString(str, fntRows, Brushes.Black, xPos, yPos + (rw * rowHgt))
                                End If

                                xPos += cw(jj) + 10
                                cv += 1
                            End If
                        Next
                    Next

                    ' yRowPos advances by the full page size after each page.
                    yRowPos = yRowPos + maxRowsPerPage
                Next

                '***Put Total here.
                Dim TT As String = ("Total:  " & FormatCurrency(decTotal)).Trim
                ' The total ends 2 left of xPos, the right edge of the last row drawn, on the last
                ' page's Graphics, i Mod maxRowsPerPage rows below the titles plus one. Example:
                ' 20 rows at 9 per page put it 3 rows below the titles on page 3.
                Dim TotalWidth As Integer = g.MeasureString(TT, fntRows, 0).Width
                Dim totAmt As Integer = i Mod maxRowsPerPage
                g.DrawString(TT, fntRows, Brushes.Black, xPos - TotalWidth - 2, 150 + ((totAmt + 1) * rowHgt))

                ' Dispose of canvas g
                g.Dispose()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Counts stub rows: every line item of the invoice, or of all the payment's invoices; an
    ''' abbreviated stub counts invoices instead (1 for an invoice preview). With neither source it
    ''' returns 0.
    ''' </summary>
    Private Function GetNumberOfRowsRequired() As Integer
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim i As Integer = 0
            If curPayment Is Nothing Then
                If Not curInvoice Is Nothing Then i += curInvoice.LineItems.Count
            Else
                For x As Integer = 0 To curPayment.Invoices.Count - 1
                    i += curPayment.Invoices(x).LineItems.Count
                Next
            End If
            If mUseAbbreviatedStub Then
                Dim tmpIndex As Integer = 1
                If Not curPayment Is Nothing Then
                    tmpIndex = curPayment.Invoices.Count
                End If
                i = tmpIndex
            End If
            Return i

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Writes the amount in words: whole dollars from ConvertCurrencyToEnglish, then " and NN/100 *
    ''' " and "Dollars" on blank stock, all upper-cased and padded with asterisks. Example on blank
    ''' stock: 1234.5 gives "ONE THOUSAND TWO HUNDRED THIRTY FOUR AND 50/100 * DOLLARS" before
    ''' padding.
    ''' </summary>
    Private Function GetAmountText(ByVal amt As Decimal, ByRef g As Graphics) As String
        ' Returns amount as words for printing
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {amt, g}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Rounding away from zero first keeps words and cents in step: 10.005 becomes 10.01,
            ' giving "TEN" and "01".
            Dim rounded As Decimal = Math.Round(amt, 2, MidpointRounding.AwayFromZero)
            Dim r As String = ConvertCurrencyToEnglish(rounded)
            Dim c As String = ""
            ' The cents come from the amount rounded to two places and written with a period, so
            ' 1234.5 gives 50/100 and a whole amount 00/100.
            Dim cTest() As String = rounded.ToString("0.00", Globalization.CultureInfo.InvariantCulture).Split(".")
            Dim bTmp As String = ""
            Dim sTmpLC As String = "Dollars"
            ' Pre-printed stock leaves out "Dollars", so the text ends with "* ".
            If ckSet.UsePrePrintedCheckStock Then
                sTmpLC = ""
            End If
            c = " and " & cTest(1) & "/100 * " & sTmpLC
            ' A zero whole part prints as "ZERO", e.g. 0.75 gives "ZERO AND 75/100 * DOLLARS".
            If r = "" Then r = "ZERO"
            bTmp = ((r & c).ToUpper)

            Dim w = g.MeasureString(bTmp, fntAmountText, curPage.Check.Image.Width)
            ' Asterisks are added until the text is wider than the line: on blank stock "* " is
            ' inserted before DOLLARS each time, on pre-printed stock "* " is appended and the
            ' limit is 175 narrower.
            If w.Width < (2330) Then
                Do
                    If ckSet.UsePrePrintedCheckStock Then
                        bTmp += "* "
                    Else
                        bTmp = bTmp.Replace("DOLLARS", "* " & "DOLLARS")
                    End If

                    w = g.MeasureString(bTmp, fntAmountText, curPage.Check.Image.Width)
                Loop Until w.Width > (2330 - IIf(ckSet.UsePrePrintedCheckStock, 175, 0))
            End If

            Return bTmp
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Maps one character of the kind DrawMICRLine emits to a number: digits to their value, A to D
    ''' to 10 to 13, and a space to 14.
    ''' </summary>
    Private Function GetImageIndex(ByVal str As String) As Integer
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {str}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Select Case str
                Case "0" : Return CType(str, Integer)
                Case "1" : Return CType(str, Integer)
                Case "2" : Return CType(str, Integer)
                Case "3" : Return CType(str, Integer)
                Case "4" : Return CType(str, Integer)
                Case "5" : Return CType(str, Integer)
                Case "6" : Return CType(str, Integer)
                Case "7" : Return CType(str, Integer)
                Case "8" : Return CType(str, Integer)
                Case "9" : Return CType(str, Integer)
                Case "A" : Return 10
                Case "B" : Return 11
                Case "C" : Return 12
                Case "D" : Return 13
                Case " " : Return 14
            End Select
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
#Region " Convert Currency To English "
    ''' <summary>
    ''' Spells out the whole-dollar part in words, three digits at a time from the right, adding "
    ''' Thousand ", " Million ", " Billion " or " Trillion " after each non-zero group; digits after
    ''' the point are dropped. Example: 1000234 splits into 234, 000 and 1 and gives "One Million
    ''' Two Hundred Thirty Four", the zero group adding no " Thousand ".
    ''' </summary>
    Private Function ConvertCurrencyToEnglish(ByVal MyNumber) As String
        ' This function converts currency into English.
        ' It will convert to Thousands, Millions, Billions, etc.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {MyNumber}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim DecimalPlace As Integer, Count As Integer
            Dim word As String = ""
            Dim decStr As String = ""
            Dim Place(9) As String
            Place(2) = " Thousand "
            Place(3) = " Million "
            Place(4) = " Billion "
            Place(5) = " Trillion "
            ' String representation of amount
            MyNumber = Trim(Str(MyNumber))
            ' Position of decimal place 0 if none
            DecimalPlace = InStr(MyNumber, ".")
            ' Drop the cents and set MyNumber to dollar amount
            If DecimalPlace > 0 Then
                word = Left(Mid(MyNumber, DecimalPlace + 1) & "00", 2)
                ConvertTens(word)
                MyNumber = Trim(Left(MyNumber, DecimalPlace - 1))
            End If

            ' Count indexes Place, so group 1 gets no scale word and group 2 gets " Thousand ".
            Count = 1
            Do While MyNumber <> ""
                word = (ConvertHundreds(Right(MyNumber, 3)))
                If word <> "" Then
                    decStr = word & Place(Count) & decStr
                End If
                If Len(MyNumber) > 3 Then
                    MyNumber = Left(MyNumber, Len(MyNumber) - 3)
                Else
                    MyNumber = ""
                End If
                Count = Count + 1
            Loop
            Return decStr

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Converts up to three digits to words after left-padding to three: "305" gives "Three Hundred
    ''' Five" and "040" gives "Forty"; an all-zero or empty group gives "".
    ''' </summary>
    Private Function ConvertHundreds(ByVal MyNumber) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {MyNumber}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            Dim result As String, decStr As String = ""
            ' Exit if there is nothing to convert.
            If Val(MyNumber) = 0 Then
                result = ""
                Return result
            End If
            ' Append leading zeros to number.
            MyNumber = Right("000" & MyNumber, 3)

            ' Do we need to print a hundreds place?
            If Left(MyNumber, 1) <> "0" Then
                decStr = ConvertDigit(Left(MyNumber, 1)) & " Hundred "
            End If
            ' Do we need to do tens place?
            If Mid(MyNumber, 2, 1) <> "0" Then
                decStr = decStr & (ConvertTens(Mid(MyNumber, 2)))
            Else
                decStr = decStr & ConvertDigit(Mid(MyNumber, 3))
            End If
            result = decStr.Trim
            Return result

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Converts a two-character string: 10 to 19 map to their own words, otherwise the tens word
    ''' plus the ones digit, e.g. "47" gives "Forty Seven" and "07" gives "Seven". Results ending in
    ''' zero keep a trailing space, which ConvertHundreds trims.
    ''' </summary>
    Private Function ConvertTens(ByVal MyTens) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {MyTens}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim Result As String
            ' Is value between zero and nineteen?
            Result = ""
            If Val(Left(MyTens, 1)) = 1 Then
                ' If so, get appropriate digit.
                Select Case Val(MyTens)
                    Case 10 : Result = "Ten"
                    Case 11 : Result = "Eleven"
                    Case 12 : Result = "Twelve"
                    Case 13 : Result = "Thirteen"
                    Case 14 : Result = "Fourteen"
                    Case 15 : Result = "Fifteen"
                    Case 16 : Result = "Sixteen"
                    Case 17 : Result = "Seventeen"
                    Case 18 : Result = "Eighteen"
                    Case 19 : Result = "Nineteen"
                End Select
            Else
                ' Otherwise, value is between 20 and 99.
                Select Case Val(Left(MyTens, 1))
                    Case 2 : Result = "Twenty "
                    Case 3 : Result = "Thirty "
                    Case 4 : Result = "Forty "
                    Case 5 : Result = "Fifty "
                    Case 6 : Result = "Sixty "
                    Case 7 : Result = "Seventy "
                    Case 8 : Result = "Eighty "
                    Case 9 : Result = "Ninety "
                End Select
                ' Get ones digit.
                Result = Result & ConvertDigit(Right(MyTens, 1))
            End If
            Return Result

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Digits 1 to 9 map to words; 0 and anything else give an empty string, so zeros add nothing
    ''' to the spelled amount.
    ''' </summary>
    Private Function ConvertDigit(ByVal MyDigit) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {MyDigit}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim Result As String
            Select Case Val(MyDigit)
                Case 1 : Result = "One"
                Case 2 : Result = "Two"
                Case 3 : Result = "Three"
                Case 4 : Result = "Four"
                Case 5 : Result = "Five"
                Case 6 : Result = "Six"
                Case 7 : Result = "Seven"
                Case 8 : Result = "Eight"
                Case 9 : Result = "Nine"
                Case Else : Result = ""
            End Select
            Return Result

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Loads the client's check settings, replaces every font with the stored face, size and style,
    ''' refills the header and column lists, then sets res from the selected printer's MICR
    ''' adjustment. With several rows the last becomes ckSet; with none, ckSet keeps what an earlier
    ''' call set. Errors in the printer part are swallowed, leaving res as it was; other errors are
    ''' logged and rethrown.
    ''' </summary>
    Private Sub LoadCheckSettings(ClientID As Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {ClientID}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim sqlStr As String = ""
            sqlStr = "EXEC LoadCheckSetting " & iNull(ClientID, 1, True)
            lDT.SelectFill(sqlStr, "CS", ds, eMsg)
            Dim dr As DataRow
            For Each dr In ds.Tables("CS").Rows
                ckSet = New Common_Objects.CheckSetting(dr, Common_Objects.Globals.DT)
            Next
            If Not ckSet Is Nothing Then
                With ckSet
                    fntClientName = New Font(.ClientNameFontName, Convert.ToSingle(.ClientNameFontSize), CType(.ClientNameFontStyle, FontStyle))
                    fntClientPhone = New Font(.ClientPhoneFontName, Convert.ToSingle(.ClientPhoneFontSize), CType(.ClientPhoneFontStyle, FontStyle))
                    fntClientAddress = New Font(.ClientAddressFontName, Convert.ToSingle(.ClientAddressFontSize), CType(.ClientAddressFontStyle, FontStyle))
                    fntCheckNumber = New Font(.CheckNumberFontName, Convert.ToSingle(.CheckNumberFontSize), CType(.CheckNumberFontStyle, FontStyle))
                    fntDate = New Font(.DateFontName, Convert.ToSingle(.DateFontSize), CType(.DateFontStyle, FontStyle))
                    fntAddressee = New Font(.AddresseeFontName, Convert.ToSingle(.AddresseeFontSize), CType(.AddresseeFontStyle, FontStyle))
                    fntAmount = New Font(.AmountFontName, Convert.ToSingle(.AmountFontSize), CType(.AmountFontStyle, FontStyle))
                    fntAmountText = New Font(.AmountTextFontName, Convert.ToSingle(.AmountTextFontSize), CType(.AmountTextFontStyle, FontStyle))
                    fntMailingAddress = New Font(.MailingAddressFontName, Convert.ToSingle(.MailingAddressFontSize), CType(.MailingAddressFontStyle, FontStyle))
                    fntMemo = New Font(.MemoFontName, Convert.ToSingle(.MemoFontSize), CType(.MemoFontStyle, FontStyle))
                    fntHeader = New Font(.HeaderFontName, Convert.ToSingle(.HeaderFontSize), CType(.HeaderFontStyle, FontStyle))
                    fntRows = New Font(.RowsFontName, Convert.ToSingle(.RowsFontSize), CType(.RowsFontStyle, FontStyle))
                    ' DrawStub may still replace the columns loaded here for abbreviated or client
                    ' -1 stubs.
                    LoadHeaders(.Headers)
                    LoadRows(.Rows)
                End With
            End If
            Try
                If Not pd1 Is Nothing Then
                    ' Same lookup as doc_PrintPage, reusing ds for a "PS" table; the last row's
                    ' AdjMICRSkew wins, and no row or no dialog resets res to 304.
                    sqlStr = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.AP_CHECKS) + sNull(pd1.PrinterSettings.PrinterName, 1, True)
                    lDT.SelectFill(sqlStr, "PS", ds, eMsg)
                    Dim p As Integer = 0
                    For Each dr In ds.Tables("PS").Rows
                        p = CType(iNull(dr("AdjMICRSkew"), 0, True), Integer)
                    Next
                    If p <> 0 Then
                        res = 304 - p
                    Else
                        res = 304
                    End If
                Else
                    res = 304
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Parses "name:flag|name:flag" into clstTop, one item per pair with bNull of the flag as its
    ''' checked state; entries without exactly one colon are skipped, and an empty string leaves the
    ''' current list as it is. Example: "Date:True|Memo" adds only Date.
    ''' </summary>
    Private Sub LoadHeaders(ByVal str As String)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {str}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If str <> "" Then
                Dim aArray() As String = str.Split("|")
                Dim i As Integer = 0
                clstTop.Items.Clear()
                For i = 0 To aArray.Length - 1
                    Dim bArray() As String = aArray(i).Split(":")
                    If bArray.Length = 2 Then clstTop.Items.Add(bArray(0), bNull(bArray(1), 0, True))
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Same format as LoadHeaders.
    ''' </summary>
    Private Sub LoadRows(ByVal str As String)
        ' The list order becomes the column order on the stub; an empty string keeps the current
        ' columns.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {str}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If str <> "" Then
                Dim aArray() As String = str.Split("|")
                Dim i As Integer = 0
                clstColumns.Items.Clear()
                For i = 0 To aArray.Length - 1
                    Dim bArray() As String = aArray(i).Split(":")
                    If bArray.Length = 2 Then clstColumns.Items.Add(bArray(0), bNull(bArray(1), 0, True))
                Next
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the first and second signer for the client, payment GL account and amount from
    ''' GetSigners, and loads their images when the settings draw any signature. The first signer is
    ''' always tried; the second is tried when both signatures are drawn or the first had none, and
    ''' a lone second signature is moved into FirstSigner. Example: with only LowerSig and no image
    ''' for the first signer, the second signer's image prints on the lower line.
    ''' </summary>
    Private Sub LoadSigners(ClientID As Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {ClientID}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Cleared first so signatures from an earlier check are not reused when this query
            ' fails or finds nothing.
            FirstSigner = Nothing
            SecondSigner = Nothing
            Dim sqlStr As String = ""
            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim firstSignerID As Integer = 0
            Dim firstSignerType As AlmeVo.Enums.SignerTypes
            Dim secondSignerID As Integer = 0
            Dim secondSignerType As AlmeVo.Enums.SignerTypes
            Dim paymentAccountID As Integer = 0
            Dim paymentAmount As Decimal = 0
            ' Account and amount come from the payment, else from the invoice; with neither, 0 is
            ' sent for both.
            If Not curPayment Is Nothing Then
                paymentAccountID = curPayment.PaymentGLAccountID1
                paymentAmount = curPayment.Amount
            ElseIf Not curInvoice Is Nothing Then
                paymentAccountID = curInvoice.PaymentGLAccountID1
                paymentAmount = curInvoice.Amount
            End If
            sqlStr = "EXEC GetSigners " & iNull(ClientID, 1, True) & ", " & iNull(paymentAccountID, 1, True) & ", " & _
                decNull(paymentAmount, 1, True, Nothing)
            If lDT.SelectFill(sqlStr, "S", ds, eMsg) Then
                If Not ds.Tables("S") Is Nothing Then
                    For Each dr As DataRow In ds.Tables("S").Rows
                        firstSignerID = iNull(dr("FirstSignerID"), 0, True)
                        firstSignerType = iNull(dr("FirstSignerType"), 0, True)
                        secondSignerID = iNull(dr("SecondSignerID"), 0, True)
                        secondSignerType = iNull(dr("SecondSignerType"), 0, True)
                        Exit For
                    Next
                End If

                If ckSet.UpperSig Or ckSet.LowerSig Then
                    LoadSignatures(1, firstSignerID, firstSignerType)
                    ' And binds tighter than Or here: (UpperSig And LowerSig) Or FirstSigner Is
                    ' Nothing.
                    If ckSet.UpperSig And ckSet.LowerSig Or FirstSigner Is Nothing Then
                        LoadSignatures(2, secondSignerID, secondSignerType)
                        If Not SecondSigner Is Nothing And FirstSigner Is Nothing Then
                            FirstSigner = New Bitmap(SecondSigner)
                            SecondSigner = Nothing
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Downloads a signature from the Employees or ClientContacts table by signer type and scales
    ''' it to the signature area: width up to the line's span (image width minus 1605) and height up
    ''' to mMaxSigHeight, doubled for the first signer without an upper signature. Each limit is
    ''' scaled by the image's own dpi over 96; other signer types load nothing.
    ''' </summary>
    Private Sub LoadSignatures(ByVal iSigOrder As Integer, ByVal SignerID As Integer, ByVal SignerType As AlmeVo.Enums.SignerTypes)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {iSigOrder, SignerID, SignerType}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Loads image of signature name specified by iSigOrder:
            ' 1 for FirstSigner, 2 for SecondSigner
            Dim b() As Byte = Nothing
            Dim hasSig As Boolean = False
            Dim eMsg As String = ""
            Dim slot As Integer = 1
            Dim imWidth As Integer = curPage.Check.Image.Width - 75 - 1530
            If iSigOrder = 1 And Not ckSet.UpperSig Then slot = 2
            If SignerType = AlmeVo.Enums.SignerTypes.Employee Then
                hasSig = lDT.DownloadObject(b, "Employees", "EmployeeID", "Signature", SignerID, eMsg)
            ElseIf SignerType = AlmeVo.Enums.SignerTypes.ClientContact Then
                hasSig = lDT.DownloadObject(b, "ClientContacts", "ClientContactID", "Signature", SignerID, eMsg)
            End If
            If hasSig And Not b Is Nothing Then
                If b.Length > 0 Then
                    Dim s As New IO.MemoryStream(b.Length)
                    Dim myCallBack As Image.GetThumbnailImageAbort = Nothing
                    Dim height As Integer = 0
                    Dim width As Integer = 0
                    Dim k As Decimal = 1
                    Dim dt As Bitmap
                    Dim p As IntPtr
                    s.Write(b, 0, b.Length)
                    s.Position = 0
                    Dim f As New Bitmap(s)

                    k = f.Height / f.Width
                    ' k is height over width; an image taller than the box's ratio is fitted to
                    ' the height, otherwise to the width. Example: a 600×200 image at 96 dpi with
                    ' a span of 900 has k of about 0.33, above 43 / 900, so it becomes 43 high and
                    ' 129 wide.
                    If k > (mMaxSigHeight * slot) / imWidth Then
                        height = CType(mMaxSigHeight * slot * f.VerticalResolution / 96, Integer)
                        width = Convert.ToInt32(CType(height, Decimal) / k)
                    Else
                        width = CType((imWidth * f.HorizontalResolution / 96), Integer)
                        height = Convert.ToInt32(CType(width, Decimal) * k)
                    End If

                    ' GetThumbnailImage makes the scaled copy, which is copied again into the
                    ' signer field.
                    dt = f.GetThumbnailImage(width, height, myCallBack, p)
                    Select Case iSigOrder
                        Case 1 : FirstSigner = New Bitmap(dt)
                        Case 2 : SecondSigner = New Bitmap(dt)
                    End Select

                    s.Close()
                    s.Dispose()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the text for one stub column of one line item; unknown names give "". Account and
    ''' cost-center columns run a query on every call, and "Amt Paid" shows RemainingBalance,
    ''' negated for vendor credits, or the invoice amount when that is 0.
    ''' </summary>
    Private Function GetRowData(ByVal inv As Invoice, ByVal ili As InvoiceLineItem, ByVal str As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {inv, ili, str}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim r As String = ""
            Dim eMsg As String = ""
            Dim sqlStr As String = ""
            Select Case str
                Case "Invoice #"
                    r = inv.InvoiceNumber
                Case "Invoice Date"
                    r = inv.InvoiceDate.ToShortDateString
                Case "Code"
                    r = ili.VendorCode
                Case "Description", "GL Description"
                    r = ili.Description
                Case "Long Description"
                    r = ili.LongDescription
                Case "Account #", "GL Account #"
                    sqlStr = "EXEC GetAccountInfo " & iNull(ili.ExpenseGLAccountID, 1, True) & ", 0"
                    lDT.SelectScalarString(sqlStr, r, eMsg)
                Case "Account Name", "GL Account Name"
                    sqlStr = "EXEC GetAccountInfo " & iNull(ili.ExpenseGLAccountID, 1, True) & ", 1"
                    lDT.SelectScalarString(sqlStr, r, eMsg)
                Case "Cost Center"
                    sqlStr = "EXEC GetCostCenterName " & iNull(ili.CostCenterID, 1, True)
                    lDT.SelectScalarString(sqlStr, r, eMsg)
                Case "Invoice Amt"
                    r = FormatCurrency(ili.Amount * IIf(ili.VendorCredit, -1, 1))
                Case "Amt Paid"
                    Dim newAmount As Decimal = ili.RemainingBalance * IIf(ili.VendorCredit, -1, 1)
                    If newAmount = 0 Then newAmount = inv.Amount
                    r = FormatCurrency(newAmount)
                Case "Client Name"
                    ' For client -1 the name comes from the line item, otherwise from the invoice.
                    If inv.ClientID = -1 Then
                        r = ili.ClientName
                    Else
                        r = inv.ClientName
                    End If
                Case "Vendor Account Number"
                    r = ili.VendorClientAccountNumber
                Case "Invoice Number"
                    r = inv.InvoiceNumber
                Case Else
                    r = ""
            End Select
            Return r

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    ''' <summary>
    ''' Text for one stub header part; "Payee Name" and "Vendor Name" both give the payee name, and
    ''' "Date" turns CheckDate or the payment date into a string with the current culture's date
    ''' format.
    ''' </summary>
    Private Function GetHeaderData(ByVal str As String) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {str}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim r As String = ""
            Select Case str
                Case "Client Name"
                    r = curClient.CheckName
                Case "Payee Name"
                    r = curPayee.PayeeName
                Case "Date"
                    If curPayment Is Nothing Then
                        r = CheckDate
                    Else
                        r = curPayment.PaymentDate
                    End If
                Case "Check Number"
                    r = CheckNumber
                Case "Vendor Name"
                    r = curPayee.PayeeName
                Case Else
                    r = ""
            End Select

            Return r
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Function
    Public Sub GetBankAddress(ByVal b As Common_Objects.Bank, ByRef addr1 As String, ByRef addr2 As String)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {b, addr1, addr2}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If b.Address2 <> "" And b.City = "" And b.State = "" And b.Zip = "" And b.Country = "" Then
                addr1 = b.Address1
                addr2 = b.Address2
            Else
                addr1 = b.Address1 & IIf(b.Address1 <> "" And b.Address2 <> "", ", ", "") & b.Address2
                addr2 = b.City & IIf(b.City <> "" And b.State <> "", ", ", "") & b.State
                addr2 = addr2 & IIf(addr2 <> "" And b.Zip <> "", "  ", "") & b.Zip
                ' The country is compared case-insensitively with three spellings of the United
                ' States and is otherwise appended after two spaces.
                If b.Country <> "" And b.Country.ToLower <> "usa" And b.Country.ToLower <> "united states" And b.Country.ToLower <> "united states of america" Then
                    addr2 = addr2 & IIf(addr2 <> "", "  ", "") & b.Country
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the invoice's payee by type and ID, taking name and address from the row; for
    ''' PayeeRemit payees a filled RemitAddress1 replaces the whole address with the remit fields.
    ''' With several rows the last wins; with none, curPayee keeps its earlier value.
    ''' </summary>
    Private Sub LoadPayee()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim sqlStr As String = ""

            sqlStr = "EXEC LoadPayee " & iNull(curInvoice.PayeeType, 1, True) & "," & iNull(curInvoice.PayeeID, 1, True)
            lDT.SelectFill(sqlStr, "P", ds, eMsg)
            Dim dr As DataRow
            For Each dr In ds.Tables("P").Rows
                curPayee = New Payee(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                With curPayee
                    .PayeeName = sNull(dr("PayeeName"), 0, True)
                    .PayeeID = curInvoice.PayeeID
                    .PayeeType = curInvoice.PayeeType
                    If .Address Is Nothing Then .Address = New CommonClasses.Address
                    .Address.Address1 = sNull(dr("Address1"), 0, True)
                    .Address.Address2 = sNull(dr("Address2"), 0, True)
                    .Address.City = sNull(dr("City"), 0, True)
                    .Address.State = sNull(dr("State"), 0, True)
                    .Address.Zip = sNull(dr("Zip"), 0, True)
                    .Address.Country = sNull(dr("Country"), 0, True)
                    If dr.Table.Columns.Contains("UnitNumber") Then
                        .Address.UnitNumber = sNull(dr("UnitNumber"), 0, True)
                    End If

                    If .PayeeType = AlmeVo.Enums.ObjectTypes.PayeeRemit Then
                        If sNull(dr("RemitAddress1"), 0, True) <> "" Then
                            .Address.Address1 = sNull(dr("RemitAddress1"), 0, True)
                            .Address.Address2 = sNull(dr("RemitAddress2"), 0, True)
                            .Address.City = sNull(dr("RemitCity"), 0, True)
                            .Address.State = sNull(dr("RemitState"), 0, True)
                            .Address.Zip = sNull(dr("RemitZip"), 0, True)
                            .Address.Country = sNull(dr("RemitCountry"), 0, True)
                        End If
                    End If
                End With
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Clears curBank and sets it from the first row for the invoice's payment GL account, so no
    ''' row leaves it Nothing for GetCheckPages to reject.
    ''' </summary>
    Private Sub LoadBank()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim sqlStr As String = ""
            curBank = Nothing
            sqlStr = "EXEC LoadBankFromAccountID " & iNull(curInvoice.PaymentGLAccountID1, 1, True)
            lDT.SelectFill(sqlStr, "C", ds, eMsg)
            Dim dr As DataRow
            For Each dr In ds.Tables("C").Rows
                curBank = New Common_Objects.Bank(dr)
                Exit For
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Sets curAccount from the invoice's payment GL account; the last row wins, and no row keeps
    ''' the earlier value.
    ''' </summary>
    Private Sub LoadAccount()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim sqlStr As String = ""

            sqlStr = "EXEC LoadGLAccount " & iNull(curInvoice.PaymentGLAccountID1, 1, True)
            lDT.SelectFill(sqlStr, "C", ds, eMsg)
            Dim dr As DataRow
            For Each dr In ds.Tables("C").Rows
                curAccount = New Common_Objects.Account(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType)
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' Sets curClient from the first row for the invoice's client; a failed query or no row keeps
    ''' the earlier value.
    ''' </summary>
    Private Sub LoadClient()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim eMsg As String = ""
            Dim sqlStr As String = ""

            sqlStr = "EXEC LoadClient " & iNull(curInvoice.ClientID, 1, True)
            If lDT.SelectFill(sqlStr, "Client", ds, eMsg) Then
                For Each dr As DataRow In ds.Tables("Client").Rows
                    curClient = New Common_Objects.Client(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID, False)
                    Exit For
                Next
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub
    ''' <summary>
    ''' lDT, the MICR font and its font memory are released; any error from lDT is ignored.
    ''' disposedValue is set either way, so later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payments.CheckPrinting", New Object() {disposing}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If Not disposedValue Then
                If disposing Then
                    Try
                        If lDT IsNot Nothing Then lDT.Dispose()
                    Catch ex As Exception

                    End Try
                    ' micrFont comes from pfc, so it is released before pfc, and both before the
                    ' buffers they were loaded from are freed.
                    If micrFont IsNot Nothing Then micrFont.Dispose()
                    If pfc IsNot Nothing Then pfc.Dispose()
                    For Each pb As IntPtr In mFontMemory
                        Marshal.FreeHGlobal(pb)
                    Next
                    mFontMemory.Clear()
                End If
            End If
            disposedValue = True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payments.CheckPrinting")
        End Try
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
