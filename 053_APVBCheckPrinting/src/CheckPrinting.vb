' Builds check faces and remittance stubs as bitmaps on CheckPage objects, prints them, and stores
' a JPEG of each page's check and stub through the data object. Each public entry point fills the
' shared current-payment, invoice, payee, bank, account, client and check fields, then loads the
' client's check setting and signatures, then calls DrawCheck and DrawStub. GetCheckPages works
' from an invoice, PrintCheck and RedrawCheck from a payment, and PrintCheckPages from a page list
' built earlier. DrawCheck paints the face of curPage, DrawStub paints every stub and adds pages
' when line items overflow, and PrintAllCheckPages prints each page through doc_PrintPage before
' uploading the images. LoadCheckSettings must run before a CheckPage is created, because the page
' size comes from ckSet.Dimensions, and curPayment or curInvoice must be set before LoadSigners.
' The MICR font is loaded from an embedded resource when the object is constructed and is released
' in Dispose.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports APClasses
Imports Common_Objects
Imports CheckSetting = Common_Objects.CheckSetting
Imports CheckPage = Common_Objects.CheckPage
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
''' <summary>
''' All work runs through instance fields, so each entry point replaces the state left by any
''' earlier call on the same instance. Pages, fonts, res and the stub column lists carry over
''' between calls unless they are reloaded.
''' </summary>
Public Class CheckPrinting
    Implements IDisposable

    ''' <summary>
    ''' The entry points set these current-object fields, and DrawCheck, DrawStub, LoadSigners and
    ''' the row and header lookups read them. Wherever both are tested, curPayment is used in
    ''' preference to curInvoice.
    ''' </summary>
    Private curPayment As APClasses.Payment = Nothing 'Reference to current payment
    Private curInvoice As APClasses.Invoice = Nothing 'Reference to current invoice
    Private curPayee As APClasses.Payee = Nothing 'Reference to current payee
    Private curBank As Common_Objects.Bank = Nothing 'Reference to current bank 
    Private curAccount As Common_Objects.Account = Nothing 'Reference to current account
    Private curClient As Common_Objects.Client = Nothing 'Reference to current client
    ''' <summary>
    ''' The entry points store the number left-padded with zeros to six characters. DrawCheck then
    ''' swaps it for a label, or blanks it, for payment types other than Check, and DrawMICRLine
    ''' runs only while it is still numeric.
    ''' </summary>
    Private CheckNumber As String = ""
    Private CheckAmount As Decimal = Nothing
    Private doc As Drawing.Printing.PrintDocument 'Reference to printable document
    ''' <summary>
    ''' Passed as the resolution argument of every new CheckPage and used to scale signature images.
    ''' LoadCheckSettings and doc_PrintPage set it to 304 minus the printer's MICR skew adjustment,
    ''' so a skew of 4 gives 300.
    ''' </summary>
    Private res As Integer = 304
    Private ckSet As Common_Objects.CheckSetting 'Reference to check setting for current client
    ''' <summary>
    ''' These are defaults only: LoadCheckSettings replaces each font from the loaded check setting.
    ''' DrawStub may shrink fntHeader, which then stays smaller until the next LoadCheckSettings.
    ''' </summary>
    Private fntClientName As Drawing.Font = New Drawing.Font("Arial", 12, FontStyle.Bold)
    Private fntClientPhone As Drawing.Font = New Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntClientAddress As Drawing.Font = New Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntCheckNumber As Drawing.Font = New Drawing.Font("OCRb", 18, FontStyle.Regular)
    Private fntDate As Drawing.Font = New Drawing.Font("Tahoma", 12, FontStyle.Regular)
    Private fntAddressee As Drawing.Font = New Drawing.Font("Tahoma", 16, FontStyle.Regular)
    Private fntAmount As Drawing.Font = New Drawing.Font("OCRb", 12, FontStyle.Bold)
    Private fntAmountText As Drawing.Font = New Drawing.Font("OCRb", 12, FontStyle.Bold)
    Private fntMailingAddress As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
    Private fntMemo As Drawing.Font = New Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntHeader As Drawing.Font = New Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntRows As Drawing.Font = New Drawing.Font("Arial", 8, FontStyle.Regular)
    ''' <summary>
    ''' Filled by LoadSigners. When only the second signature loads, it is moved here, so DrawCheck
    ''' draws FirstSigner on whichever signature line is enabled.
    ''' </summary>
    Private FirstSigner As Bitmap = Nothing
    Private SecondSigner As Bitmap = Nothing
    ''' <summary>
    ''' Height budget LoadSignatures uses when scaling a signature; it is doubled for the first
    ''' signer when the check has no upper signature.
    ''' </summary>
    Private mMaxSigHeight As Integer = 43
    ''' <summary>
    ''' These list boxes are never shown; they serve as ordered label lists with a checked flag.
    ''' clstTop lists the stub's header fields and clstColumns its table columns, both filled from
    ''' the setting by LoadHeaders and LoadRows. DrawStub overwrites clstColumns for ClientID -1 and
    ''' for the abbreviated stub.
    ''' </summary>
    Private clstTop As CheckedListBox = New CheckedListBox()
    Private clstColumns As CheckedListBox = New CheckedListBox()
    ''' <summary>
    ''' The entry points add page 1 and DrawStub adds any further pages. GetCheckPages hands this
    ''' same list object to its caller, and PrintCheckPages replaces it with the caller's list.
    ''' </summary>
    Private mCheckPages As ArrayList = New ArrayList()
    Private curPage As CheckPage = Nothing
    Private CheckDate As Date = Today
    ''' <summary>
    ''' Set by DrawCheck to the area of the printed date, in check-image pixels, running from the
    ''' date's left edge to x 2475.
    ''' </summary>
    Private rectDate As Rectangle
    ''' <summary>
    ''' Grid rows handed in by GetCheckPages. DrawStub reads each row's Tag as its line item and
    ''' cell 6 as the amount paid, and does so only on the invoice path of a full stub.
    ''' </summary>
    Private dgRows As DataGridViewRowCollection = Nothing
    Private CheckMemo As String = ""

    ''' <summary>
    ''' Returns the date area from the last DrawCheck, or an empty rectangle if none has run.
    ''' </summary>
    Public ReadOnly Property DateRectangle As Rectangle
        Get
            Return rectDate
        End Get
    End Property

    ''' <summary>
    ''' Takes the official-address and abbreviated-stub choices from the caller instead of reading
    ''' them from the database. InitializeObjects runs first in both constructors, loading the MICR
    ''' font and creating pd1.
    ''' </summary>
    Public Sub New(ByVal bUseOfficialAddress As Boolean, bUseAbbreviatedStub As Boolean, cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
        InitializeObjects()
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mUseOfficialAddress = bUseOfficialAddress
        mUseAbbreviatedStub = bUseAbbreviatedStub
    End Sub

    ''' <summary>
    ''' Reads the address and stub flags from MgmtCoSettings with one scalar query each. When a read
    ''' reports failure, that flag keeps its default of False.
    ''' </summary>
    Public Sub New(ByVal cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, ByVal UserID As Integer)
        InitializeObjects()

        Dim sSQL As String = ""
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        sSQL = "SELECT UseOfficialAddress FROM MgmtCoSettings"

        Dim bSetting As Boolean = False
        If lDT.SelectScalarObject(sSQL, bSetting, "b", "") Then
            mUseOfficialAddress = bSetting
        End If

        sSQL = "SELECT AbbreviateSTub FROM MgmtCoSettings"

        bSetting = False
        If lDT.SelectScalarObject(sSQL, bSetting, "b", "") Then
            mUseAbbreviatedStub = bSetting
        End If
    End Sub
    ''' <summary>
    ''' Holds the MICR font family. It must outlive micrFont, and Dispose releases micrFont before
    ''' it.
    ''' </summary>
    Private pfc As PrivateFontCollection = New PrivateFontCollection()
    Private micrFont As Drawing.Font
    ''' <summary>
    ''' Unmanaged blocks holding font bytes, one per font loaded by GetFont, freed in Dispose.
    ''' </summary>
    Private mFontMemory As ArrayList = New ArrayList()
    ''' <summary>
    ''' Registers font bytes with GDI for the process, alongside the private collection, so GDI text
    ''' output can also find the font.
    ''' </summary>
    Private Declare Auto Function AddFontMemResourceEx Lib "Gdi32.dll" (ByVal pbFont As IntPtr, ByVal cbFont As Integer, ByVal pdv As Integer, ByRef pcFonts As Integer) As IntPtr

    ''' <summary>
    ''' Looks up each name as an embedded resource prefixed with the executing assembly's name,
    ''' reads it in full, copies it to unmanaged memory and adds it to a new collection, so the
    ''' families follow the order of the names. If no resource matches a name,
    ''' GetManifestResourceStream returns Nothing and reading its length throws.
    ''' </summary>
    Public Function GetFont(ByVal FontResource() As String) As PrivateFontCollection

        Dim AssemblyName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName().Name.ToString
        Dim font As Stream
        Dim fonts As New PrivateFontCollection()

        For i As Integer = 0 To FontResource.GetUpperBound(0)
            font = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(AssemblyName & "." & FontResource(i))

            Dim fontData(CInt(font.Length)) As Byte
            font.Read(fontData, 0, Int(CInt(font.Length)))
            font.Close()

            ' AddMemoryFont takes a pointer rather than an array, so the bytes are copied into a
            ' block allocated outside the managed heap, where the garbage collector cannot move
            ' them.
            Dim fontPtr As System.IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(GetType(Byte)) * fontData.Length)
            System.Runtime.InteropServices.Marshal.Copy(fontData, 0, fontPtr, fontData.Length)
            fonts.AddMemoryFont(fontPtr, fontData.Length)
            Dim _x As Integer = 1
            Try ' GDI's own call: where gdi32 lacks it (Mono), the font stays in the private collection alone
                AddFontMemResourceEx(fontPtr, fontData.Length, 0, _x)
            Catch ex As TypeLoadException
            End Try
            ' The collection reads this memory while it is in use, so it is freed in Dispose.
            mFontMemory.Add(fontPtr)
        Next

        Return fonts
    End Function

    ''' <summary>
    ''' Creates the MICR font at 18.1 points from the first family of the loaded collection;
    ''' DrawMICRLine draws with it. Also creates a new PrintDialog, which PrintCheck shows when no
    ''' dialog is passed in.
    ''' </summary>
    Private Sub InitializeObjects()
        pfc = GetFont({"micrenc.ttf"})
        micrFont = New Drawing.Font(pfc.Families(0), 18.1F)
        pd1 = New PrintDialog()
    End Sub
    ''' <summary>
    ''' Repaints only the stub pages from the current fields. The check face, including its printed
    ''' date, is not redrawn here.
    ''' </summary>
    Public Sub CheckDateChanged()
        DrawStub()
    End Sub

    ''' <summary>
    ''' Prints pages built earlier, so curClient must still be set by an earlier entry point on this
    ''' instance, or LoadCheckSettings throws. Passing Nothing for pd sets pd1 to Nothing, which
    ''' makes PrintAllCheckPages skip printing and only store the images. cpgs must hold at least
    ''' one page, because its first page becomes curPage.
    ''' </summary>
    Public Function PrintCheckPages(cpgs As ArrayList, chkNum As String, chkDate As Date, amt As Decimal, memo As String, paymentID As Integer, ByRef pd As PrintDialog) As Boolean
        If pd Is Nothing Then
            pd1 = Nothing
        Else
            pd1 = pd
        End If

        ' Each job gets a new PrintDocument carrying one PrintPage handler, and the previous
        ' document is first detached from doc_PrintPage.
        If doc IsNot Nothing Then RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
        doc = New PrintDocument
        AddHandler doc.PrintPage, AddressOf doc_PrintPage

        Dim sCheckNumber As String = ""

        ' Pads short numbers to six digits: "42" becomes "00000042", and its last six characters
        ' give "000042". Numbers of six or more characters are kept as given.
        If chkNum.ToString.Length < 6 Then
            sCheckNumber = "000000" & chkNum.ToString
            sCheckNumber = sCheckNumber.Substring(sCheckNumber.Length - 6)
        Else
            sCheckNumber = chkNum.ToString
        End If

        CheckNumber = sCheckNumber
        CheckAmount = amt

        CheckDate = chkDate
        CheckMemo = memo

        mCheckPages = cpgs
        ' Both loads use curClient.ClientID, so the settings and signatures follow the client of
        ' the earlier call. Signers are chosen with whichever of curPayment or curInvoice is set.
        LoadCheckSettings(curClient.ClientID)
        LoadSigners(curClient.ClientID)

        If mCheckPages IsNot Nothing Then curPage = mCheckPages(0)

        ' PrintAllCheckPages redraws the check and stubs from the values set above before
        ' printing, so the passed pages are repainted rather than printed as they stand.
        Return PrintAllCheckPages(paymentID, pd1 Is Nothing)
    End Function

    ''' <summary>
    ''' When no dialog is passed, pd1 is shown, and Cancel returns False before any field changes. A
    ''' passed dialog is used as is, without being shown. The payee is built from the payment's own
    ''' name, address and ids with no database lookup. The bank and account come from ap and the
    ''' client from ca. Any exception is shown in a message box and returns False.
    ''' </summary>
    Public Function PrintCheck(ByRef p As Payment, ByRef ap As AccountPaymentCollection, ByRef ca As ClientAccountCollection, bSilent As Boolean, sCheckMemo As String, Optional ByRef pd As PrintDialog = Nothing) As Boolean
        Try
            If pd Is Nothing Then
                If pd1.ShowDialog() = DialogResult.Cancel Then Return False
            Else
                pd1 = pd
            End If

            If doc IsNot Nothing Then RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
            doc = New PrintDocument
            AddHandler doc.PrintPage, AddressOf doc_PrintPage

            curPayment = p

            curPayee = New APClasses.Payee(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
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

            ' With no client, the setting and signers are looked up with ClientID -1.
            If Not curClient Is Nothing Then
                LoadCheckSettings(curClient.ClientID)
            Else
                LoadCheckSettings(-1)
            End If

            ' Without a check setting neither the page size nor any layout can be computed, so the
            ' job stops here with a message.
            If ckSet Is Nothing Then
                MsgBox("There are no check settings configured for this client.", MsgBoxStyle.Information, gBrandName)
                Return False
            End If

            ' Starts the list afresh with a single page 1 sized from ckSet.Dimensions. DrawStub
            ' adds later pages when the stub rows overflow.
            mCheckPages.Clear()
            curPage = New CheckPage(ckSet.Dimensions, res, 1)
            mCheckPages.Add(curPage)

            curPayment = p

            If Not curClient Is Nothing Then
                ' LoadSigners runs after curPayment is set because it takes the GL account and
                ' amount for the signer lookup from the payment.
                LoadSigners(curClient.ClientID)
            Else
                LoadSigners(-1)
            End If

            ' Uses the posted check number, while RedrawCheck uses the payment's CheckNumber.
            Dim chkNum As String = CStr(p.PostedCheckNumber)
            Dim sCheckNumber As String = ""

            If chkNum.ToString.Length < 6 Then
                sCheckNumber = "000000" & chkNum.ToString
                sCheckNumber = sCheckNumber.Substring(sCheckNumber.Length - 6)
            Else
                sCheckNumber = chkNum.ToString
            End If

            CheckMemo = sCheckMemo
            CheckNumber = sCheckNumber
            CheckAmount = p.Amount
            CheckDate = p.PaymentDate

            ' Printer settings come from pd1, so without a dialog the pages are only drawn and
            ' stored.
            If pd1 Is Nothing Then bSilent = True

            Return PrintAllCheckPages(p.PaymentID, bSilent)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Return False
        End Try
    End Function

    Public Function PrintCheck(ByVal p As Abstracts.AP.Payments.PaymentABS) As Boolean
        Try
            Dim pd As New PrintDialog()
            If pd.ShowDialog() = DialogResult.Cancel Then Return False
            If doc IsNot Nothing Then RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
            doc = New PrintDocument
            AddHandler doc.PrintPage, AddressOf doc_PrintPage
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Draws once, then for each page prints it unless bSilent is set, and stores two images.
    ''' CreatePaymentImage is called with 0 for the check or 1 for the stub, plus the payment id and
    ''' page number. The id it returns names the PaymentImages row whose ImageBLOB receives the JPEG
    ''' bytes. The result is True even when an image row or an upload fails; those messages land
    ''' only in e.
    ''' </summary>
    Public Function PrintAllCheckPages(paymentID As Integer, bSilent As Boolean) As Boolean 'Draw check and stub for each page & print
        Dim sSQL As String = ""

        ' DrawCheck paints the face of curPage, which is page 1 at this point. DrawStub then
        ' paints every stub, adds pages for rows that do not fit, and leaves curPage on the last
        ' page.
        DrawCheck()
        DrawStub()

        If bSilent = False Then
            ' Printer settings are needed only when printing, since pd1 may be Nothing on the
            ' silent path.
            doc.PrinterSettings = pd1.PrinterSettings
        End If

        For Each cpg As CheckPage In mCheckPages
            ' doc_PrintPage draws curPage, so curPage must point at this page before Print is
            ' called. HasMorePages is left False, so each Print call outputs one sheet.
            curPage = cpg

            If bSilent = False Then doc.Print()

            Dim b() As Byte
            Dim e As String = ""
            Dim ms As New IO.MemoryStream
            ' A copy of the page image is encoded, leaving the page's own bitmap untouched for
            ' later redraws or prints.
            Dim NewImage As New Bitmap(cpg.Check.Image)

            Dim imageID As Integer = 0

            sSQL = "EXEC CreatePaymentImage 0, " & xNullFunctions.iNull(paymentID, 1, True) & ", " & xNullFunctions.iNull(curPage.PageNumber, 1, True)
            ' The image is encoded and uploaded only when a row id comes back; otherwise this
            ' page's check image is not stored and the loop moves on to the stub.
            If lDT.SelectScalarInteger(sSQL, imageID, e) Then
                NewImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                b = ms.ToArray
                ms.Close()
                lDT.UploadObject(b, "PaymentImages", "PaymentImageID", "ImageBLOB", imageID, e)
            End If

            ms.Dispose()
            NewImage.Dispose()
            NewImage = Nothing
            GCwrap.Collect()
            ' Processes queued window messages between images so the interface keeps responding
            ' during long jobs.
            Application.DoEvents()
            b = Nothing
            ms = New IO.MemoryStream

            ' Same steps as for the check, with 1 as the image type for the stub.
            NewImage = New Bitmap(cpg.Stub.Image)
            imageID = 0

            sSQL = "EXEC CreatePaymentImage 1, " & xNullFunctions.iNull(paymentID, 1, True) & ", " & xNullFunctions.iNull(curPage.PageNumber, 1, True)
            If lDT.SelectScalarInteger(sSQL, imageID, e) Then
                NewImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                b = ms.ToArray
                ms.Close()
                lDT.UploadObject(b, "PaymentImages", "PaymentImageID", "ImageBLOB", imageID, e)
            End If
            NewImage.Dispose()
            NewImage = Nothing
            GCwrap.Collect()
            Application.DoEvents()

            b = Nothing
            ms.Dispose()
        Next

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds and re-stores the images of an existing payment without printing. Check number,
    ''' amount, date and memo come from the payment, the bank and account from ap, and the client
    ''' from ca. The payee's address is reloaded from the database when PayeeID is positive. The
    ''' method ends with a "Finished!" message and returns True. It also returns True, doing no
    ''' work, when oPayment is Nothing, and on an exception it shows the full text and returns
    ''' False.
    ''' </summary>
    Public Function RedrawCheck(oPayment As Payment, ap As AccountPaymentCollection, ca As ClientAccountCollection) As Boolean
        Dim sSQL As String = ""
        Dim sMsg As String = ""

        Try

            curPayment = oPayment
            Dim b() As Byte
            Dim ms As IO.MemoryStream

            sMsg = ""

            If Not curPayment Is Nothing Then
                Dim sCheckNumber As String = ""
                Dim chkNum As String = curPayment.CheckNumber.ToString

                If chkNum.ToString.Length < 6 Then
                    sCheckNumber = "000000" & chkNum.ToString
                    sCheckNumber = sCheckNumber.Substring(sCheckNumber.Length - 6)
                Else
                    sCheckNumber = chkNum.ToString
                End If

                curBank = ap.Bank
                curAccount = ap.Account
                curClient = ca.Client

                CheckNumber = sCheckNumber
                CheckAmount = curPayment.Amount
                CheckDate = curPayment.PaymentDate
                CheckMemo = curPayment.Memo

                ' The check setting follows the payment's own ClientID, with -1 for zero or
                ' negative ids, while the signers below follow curClient from ca.
                If (curPayment.ClientID > 0) Then
                    LoadCheckSettings(curPayment.ClientID)
                Else
                    LoadCheckSettings(-1)
                End If

                ' Starts mCheckPages afresh with page 1.
                mCheckPages.Clear()
                Dim page As CheckPage = New CheckPage(ckSet.Dimensions, res, 1)
                curPage = page
                mCheckPages.Add(page)

                If Not curClient Is Nothing Then
                    LoadSigners(curClient.ClientID)
                Else
                    LoadSigners(-1)
                End If

                ' Only the first returned row is used. Its address includes UnitNumber when the
                ' result has that column and a blank unit otherwise, while the name and ids come
                ' from the payment. With a PayeeID of zero or less, curPayee keeps whatever an
                ' earlier call on this instance set.
                If curPayment.PayeeID > 0 Then
                    Dim ds As DataSet = New DataSet
                    Dim sSelSQL As String = "EXEC [LoadPayee] " & AlmeVo.xNullFunctions.iNull(curPayment.PayeeType, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(curPayment.PayeeID, AlmeVo.Enums.DBNullReturnTypes.Zero, True)

                    lDT.SelectFillDataset(sSelSQL, "payee", ds, sMsg)
                    For Each r As DataRow In ds.Tables("payee").Rows
                        curPayee = New APClasses.Payee(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                        If r.Table.Columns.Contains("UnitNumber") Then
                            curPayee.Address = New Address(AlmeVo.xNullFunctions.sNull(r("UnitNumber"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                           AlmeVo.xNullFunctions.sNull(r("Address1"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                           AlmeVo.xNullFunctions.sNull(r("Address2"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                           AlmeVo.xNullFunctions.sNull(r("City"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                           AlmeVo.xNullFunctions.sNull(r("State"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                           AlmeVo.xNullFunctions.sNull(r("Zip"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                           AlmeVo.xNullFunctions.sNull(r("Country"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True))
                        Else
                            curPayee.Address = New Address("", AlmeVo.xNullFunctions.sNull(r("Address1"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                                  AlmeVo.xNullFunctions.sNull(r("Address2"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                                  AlmeVo.xNullFunctions.sNull(r("City"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                                  AlmeVo.xNullFunctions.sNull(r("State"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                                  AlmeVo.xNullFunctions.sNull(r("Zip"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True),
                                                                  AlmeVo.xNullFunctions.sNull(r("Country"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True))
                        End If
                        curPayee.PayeeID = curPayment.PayeeID
                        curPayee.PayeeType = curPayment.PayeeType
                        curPayee.ClientID = curPayment.ClientID
                        curPayee.PayeeName = curPayment.PayeeName
                        Exit For
                    Next
                End If
                ' Same draw order as PrintAllCheckPages: the face of page 1 first, then all stubs,
                ' which may add pages.
                DrawCheck()
                DrawStub()

                For Each cpg As CheckPage In mCheckPages
                    curPage = cpg

                    Dim imageID As Integer = 0

                    ms = New IO.MemoryStream
                    Dim NewImage As New Bitmap(cpg.Check.Image)
                    imageID = 0

                    ' Stores each page's images under its page number, with type 0 for the check
                    ' and 1 for the stub, as PrintAllCheckPages does.
                    sSQL = "EXEC CreatePaymentImage 0, " & xNullFunctions.iNull(curPayment.PaymentID, 1, True) & ", " & xNullFunctions.iNull(curPage.PageNumber, 1, True)
                    If lDT.SelectScalarInteger(sSQL, imageID, sMsg) Then
                        NewImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                        b = ms.ToArray
                        ms.Close()
                        lDT.UploadObject(b, "PaymentImages", "PaymentImageID", "ImageBLOB", imageID, sMsg)
                    End If
                    ms.Dispose()
                    NewImage.Dispose()
                    NewImage = Nothing
                    GCwrap.Collect()
                    Application.DoEvents()
                    b = Nothing

                    ms = New IO.MemoryStream
                    NewImage = New Bitmap(cpg.Stub.Image)
                    imageID = 0
                    sSQL = "EXEC CreatePaymentImage 1, " & xNullFunctions.iNull(curPayment.PaymentID, 1, True) & ", " & xNullFunctions.iNull(curPage.PageNumber, 1, True)

                    If lDT.SelectScalarInteger(sSQL, imageID, sMsg) Then
                        NewImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                        b = ms.ToArray
                        ms.Close()
                        lDT.UploadObject(b, "PaymentImages", "PaymentImageID", "ImageBLOB", imageID, sMsg)
                    End If
                    NewImage.Dispose()
                    NewImage = Nothing
                    GCwrap.Collect()
                    Application.DoEvents()
                    b = Nothing
                    ms.Dispose()
                Next

                MsgBox("Finished!", MsgBoxStyle.OkOnly, gBrandName)

            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Prepares pages for an invoice before it is paid. Payee, bank, account and client are loaded
    ''' from the invoice's ids, and each failure sets a message in eMsg and returns False. Then one
    ''' page is built and the check and stubs are drawn. arCPs receives the mCheckPages object
    ''' itself, so a later call on this instance that clears or refills the list changes what the
    ''' caller holds.
    ''' </summary>
    Public Function GetCheckPages(inv As APClasses.Invoice, amt As Decimal, chkDate As Date, memo As String, rows As DataGridViewRowCollection, ByRef arCPs As ArrayList, ByRef eMsg As String) As Boolean
        curInvoice = inv
        CheckAmount = amt
        CheckDate = chkDate
        dgRows = rows
        CheckMemo = memo

        LoadPayee()
        LoadBank()
        LoadAccount()
        LoadClient()

        If curPayee Is Nothing Then
            eMsg = "No Payee selected or Payee failed to load."
            Return False
        End If

        If curBank Is Nothing Then
            eMsg = "No Bank associated with this Payment GL Account or Bank failed to load."
            Return False
        Else
            ' Banks with format 0 need a non-blank numeric routing number. Other formats only need
            ' it non-blank, because DrawMICRLine turns their dashes into D characters, so "12-34"
            ' passes only for a non-zero format.
            If curBank.BankFormatID = 0 Then
                If curBank.CheckRoutingNumber.Trim = "" Or Not IsNumeric(curBank.CheckRoutingNumber.Trim) Then
                    eMsg = "Missing or invalid Bank Routing Number."
                    Return False
                End If
            Else
                If curBank.CheckRoutingNumber.Trim = "" Then
                    eMsg = "Missing or invalid Bank Routing Number."
                    Return False
                End If
            End If
        End If

        If curAccount Is Nothing Then
            eMsg = "No Payment GL Account selected or Account failed to load."
            Return False
        End If
        If curClient Is Nothing Then
            eMsg = "No Client selected or Client failed to load."
            Return False
        End If

        ' The check setting must load before the CheckPage is created, because the page size comes
        ' from ckSet.Dimensions. Signers load after curInvoice is set, because their lookup takes
        ' the invoice's account and amount.
        mCheckPages.Clear()
        If Not curClient Is Nothing Then
            LoadCheckSettings(curClient.ClientID)
        Else
            LoadCheckSettings(-1)
        End If

        Dim cp As CheckPage = New CheckPage(ckSet.Dimensions, res, 1)
        curPage = cp
        mCheckPages.Add(cp)

        If Not curClient Is Nothing Then
            LoadSigners(curClient.ClientID)
        Else
            LoadSigners(-1)
        End If

        DrawCheck()
        DrawStub()

        arCPs = mCheckPages

        Return True
    End Function

    ''' <summary>
    ''' Lays out one sheet holding two copies of the stub and the check, placed by ckSet.Position,
    ''' moved by the printer's stored adjustments, and drawn in the print graphics' default unit of
    ''' hundredths of an inch. Position 0 puts the check at the top with the stubs below it.
    ''' Position 1 puts a stub first, the check at DY and the second stub after it. Position 2 puts
    ''' both stubs before the check. For Position 1 with Dimensions 0 and DY 350, the stubs land at
    ''' 0 and 700 and the check at 350.
    ''' </summary>
    Private Sub doc_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs)

        Dim sSQL As String = ""

        Dim curX1 As Integer = 0, curY1 As Integer = 368
        Dim stubY1 As Integer = CInt(1100 - (curPage.Check.Image.Height / 3))
        Dim curX2 As Integer = -3, curY2 As Integer

        Dim iUpDown As Integer = 0
        Dim iLeftRight As Integer = 0
        Dim iSkew As Integer = 0

        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim stubYBottom1 As Integer = 0, stubYBottom2 As Integer

        ' Dimensions 0 uses a 350-unit check band and a 1050 bottom; other values use 367 and
        ' 1100. For Position 0 with Dimensions 0 and DY 350, the check is at 0 and the stubs at
        ' 350 and 700.
        If ckSet.Position = 0 Then
            curY2 = curX1
            If ckSet.Dimensions = 0 Then
                curY1 = 350
                stubY1 = 1050 - ckSet.DY
            Else
                curY1 = 367
                stubY1 = 1100 - ckSet.DY
            End If
            stubYBottom1 = curY1
            stubYBottom2 = stubY1
        ElseIf ckSet.Position = 1 Then
            stubYBottom1 = curX1
            curY1 = ckSet.DY
            If ckSet.Dimensions = 0 Then
                stubY1 = curY1 + 350
            Else
                stubY1 = curY1 + 367
            End If
            curY2 = curY1
            stubYBottom2 = stubY1
        ElseIf ckSet.Position = 2 Then
            stubYBottom1 = curX1
            curY1 = ckSet.DY
            If ckSet.Dimensions = 0 Then
                stubY1 = 700
            Else
                stubY1 = 733
            End If
            stubYBottom2 = curY1
            curY2 = stubY1
        End If

        ' The printer is identified by pd1's printer name, so this needs pd1 to be set, which
        ' holds on the printing path. When several rows come back, the last row's values are used.
        sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.CheckPrinting) & AlmeVo.xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True)
        lDT.SelectFill(sSQL, "PS", ds, sMsg)

        For Each r As DataRow In ds.Tables("PS").Rows
            iUpDown = AlmeVo.xNullFunctions.iNull(r("AdjUpDown"), AlmeVo.Enums.DBNullReturnTypes.Zero, True)
            iLeftRight = AlmeVo.xNullFunctions.iNull(r("AdjRightLeft"), AlmeVo.Enums.DBNullReturnTypes.Zero, True)
            iSkew = AlmeVo.xNullFunctions.iNull(r("AdjMICRSkew"), AlmeVo.Enums.DBNullReturnTypes.Zero, True)
        Next
        ' A skew adjustment changes res and redraws the face of the current page, so signatures
        ' are scaled with the adjusted value before printing.
        If iSkew <> 0 Then
            res = 304 - iSkew
            DrawCheck()
        End If

        ' Adjustments are scaled by 1.25 before use. A left-right value of 8 moves everything 10
        ' units right, and an up-down value of 8 moves everything 10 units up, since it is
        ' subtracted from each top position.
        curX2 = CInt(curX2 + iLeftRight * 1.25)
        curY2 = CInt(curY2 - iUpDown * 1.25)
        'Stub top
        stubYBottom1 = CInt(stubYBottom1 - iUpDown * 1.25)
        'Stub Bottom
        stubYBottom2 = CInt(stubYBottom2 - iUpDown * 1.25)

        ' Converts image pixels to hundredths of an inch through each image's resolution: a
        ' 2550-pixel-wide image at 300 pixels per inch becomes 850, that is 8.5 inches.
        Dim stubSize As New Drawing.SizeF(curPage.Stub.Image.Width * 100.0F / curPage.Stub.Image.HorizontalResolution, curPage.Stub.Image.Height * 100.0F / curPage.Stub.Image.VerticalResolution)
        e.Graphics.DrawImage(curPage.Stub.Image, curX2, stubYBottom1, stubSize.Width, stubSize.Height)
        e.Graphics.DrawImage(curPage.Stub.Image, curX2, stubYBottom2, stubSize.Width, stubSize.Height)
        e.Graphics.DrawImage(curPage.Check.Image, curX2, curY2, curPage.Check.Image.Width * 100.0F / curPage.Check.Image.HorizontalResolution, curPage.Check.Image.Height * 100.0F / curPage.Check.Image.VerticalResolution)
    End Sub

    ''' <summary>
    ''' Paints the check face of curPage in image pixels; pages after the first get a voided image
    ''' instead. On pre-printed stock the logo, return address, bank block, check number, pay-to
    ''' label, lower signature line and MICR line are left out, and several items move by fixed
    ''' amounts. yOffset shifts most lines by 15 pixels for each step of Dimensions above 0.
    ''' </summary>
    Private Sub DrawCheck()
        Dim pType As Enums.PaymentTypes = Enums.PaymentTypes.Check

        If Not curPayment Is Nothing Then
            pType = curPayment.PaymentType1
        ElseIf Not curInvoice Is Nothing Then
            pType = curInvoice.PaymentTypeID
        End If

        ' Check keeps the padded number, and Batch and Blank blank it. Each other listed type
        ' replaces it with a label such as "ACH", which is not numeric and so also suppresses the
        ' MICR line. Types not listed keep the number.
        Select Case pType
            Case Enums.PaymentTypes.Batch
                CheckNumber = ""
            Case Enums.PaymentTypes.Blank
                CheckNumber = ""
            Case Enums.PaymentTypes.CreditMemoApplied
                CheckNumber = "Credit Memo Applied"
            Case Enums.PaymentTypes.Check
            Case Enums.PaymentTypes.Online
                CheckNumber = "On-Line"
            Case Enums.PaymentTypes.ACH
                CheckNumber = "ACH"
            Case Enums.PaymentTypes.API
                CheckNumber = "API"
            Case Enums.PaymentTypes.Cash
                CheckNumber = "Cash"
            Case Enums.PaymentTypes.CashiersCheck
                CheckNumber = "Cashiers Check"
            Case Enums.PaymentTypes.CreditCard
                CheckNumber = "Credit Card"
            Case Enums.PaymentTypes.MoneyOrder
                CheckNumber = "Money Order"
            Case Enums.PaymentTypes.PayPal
                CheckNumber = "PayPal"
            Case Enums.PaymentTypes.WireTransfer
                CheckNumber = "Wire Transfer"
        End Select

        Dim sett As CheckSetting = ckSet
        If Not curPage.Check.Image Is Nothing Then
            Dim g As Graphics = Graphics.FromImage(curPage.Check.Image)
            Dim curX As Integer, curY As Integer
            Dim lineHeight As Integer = 42
            ' Dimensions 1 gives 15; 0 or a negative value gives 0.
            Dim yOffset As Integer = Math.Max(0, sett.Dimensions) * 15
            curX = 600
            curY = sett.ReturnAddressTop

            ' Clearing to white first means a redraw of the same page replaces, rather than
            ' overlays, what was drawn before.
            g.FillRectangle(Brushes.White, 0, 0, curPage.Check.Image.Width, curPage.Check.Image.Height)

            ' The graphics object is released before the page's image is swapped for the voided
            ' image built at the current res.
            If curPage.PageNumber > 1 Then
                '  Multiple pages under one payment
                g.Dispose()
                curPage.Check.Image = curPage.VoidedCheckImage(res)
                Exit Sub
            End If

            Dim addr1 As String, addr2 As String, addr3 As String
            Dim measureX As SizeF = Nothing

            If ckSet.UsePrePrintedCheckStock = False Then
                Dim bmpLogo As Bitmap = Nothing
                If sett.Logo = True Then
                    bmpLogo = curClient.ClientLogo
                End If

                ' With a logo, the logo goes 75 pixels left of ReturnAddressLeft and the text
                ' block starts at 450 plus ReturnAddressLeft, so a left of 150 puts the logo at 75
                ' and the text at 600. Without a logo, the text starts at ReturnAddressLeft.
                If sett.Logo = True And Not bmpLogo Is Nothing Then
                    g.DrawImage(bmpLogo, sett.ReturnAddressLeft - 75, curY)
                    curX = 600 - (150 - sett.ReturnAddressLeft)
                Else
                    curX = 150
                    curX = sett.ReturnAddressLeft
                End If

                Dim sAccountName As String = ""
                ' UseName chooses the account's own name; otherwise OtherName is shown.
                If curAccount.UseName = True Then
                    sAccountName = curAccount.AccountName
                Else
                    sAccountName = curAccount.OtherName
                End If

                Dim sPhone As String = "", sAddress1 As String = "", sAddress2 As String = "", sCity As String = "", sState As String = "", sZip As String = ""
                sPhone = curClient.BillingPhone
                sAddress1 = curClient.BillingAddress1
                sAddress2 = curClient.BillingAddress2
                sCity = curClient.BillingCity
                sState = curClient.BillingState
                sZip = curClient.BillingZip

                ' The official address and phone replace the billing ones only when this flag is
                ' set.
                If mUseOfficialAddress = True Then
                    sPhone = curClient.OfficialPhone
                    sAddress1 = curClient.OfficialAddress1
                    sAddress2 = curClient.OfficialAddress2
                    sCity = curClient.OfficialCity
                    sState = curClient.OfficialState
                    sZip = curClient.OfficialZip
                End If

                ' Each step keeps a running maximum, so address3Width ends as the widest of the
                ' name, account name, phone and three address lines. Centered lines start at curX
                ' plus half the difference: with a widest line of 400 and a 300-wide name, the
                ' name starts 50 pixels right of curX.
                measureX = g.MeasureString(curClient.CheckName, fntClientName, curPage.Check.Image.Width)
                Dim clientNameWidth As Single = measureX.Width

                measureX = g.MeasureString(sAccountName, fntClientPhone, curPage.Check.Image.Width)
                Dim accountNameWidth As Single = CSng(Math.Max(clientNameWidth, measureX.Width))

                measureX = g.MeasureString(sPhone, fntClientPhone, curPage.Check.Image.Width)
                Dim phoneWidth As Single = CSng(Math.Max(accountNameWidth, measureX.Width))

                measureX = g.MeasureString(sAddress1, fntClientAddress, curPage.Check.Image.Width)
                Dim address1Width As Single = CSng(Math.Max(phoneWidth, measureX.Width))

                measureX = g.MeasureString(sAddress2, fntClientAddress, curPage.Check.Image.Width)
                Dim address2Width As Single = CSng(Math.Max(address1Width, measureX.Width))

                measureX = g.MeasureString(sCity & ", " & sState & "  " & sZip, fntClientAddress, curPage.Check.Image.Width)
                Dim address3Width As Integer = CInt(Math.Max(address2Width, measureX.Width))
                Dim curX3 As Integer = curX
                Dim curX4 As Integer = curX
                Dim curX5 As Integer = curX

                If sett.ClientName = True Then
                    If sett.Center = True Then
                        curX3 = CInt(curX + (address3Width - g.MeasureString(curClient.CheckName, fntClientName, curPage.Check.Image.Width).Width) / 2)
                    Else
                        curX3 = curX
                    End If
                    g.DrawString(curClient.CheckName, fntClientName, Brushes.Black, curX3, curY)
                    ' After the name, the next line is placed from ReturnAddressTop rather than
                    ' from curY: with a top of 100 and Dimensions 1, it goes at 100 + 70 - 15 =
                    ' 155.
                    curY = sett.ReturnAddressTop + IIf(sett.Dimensions > 0, 70, 55) - yOffset
                End If

                If curAccount.ShowAccountName = True AndAlso sAccountName.Trim <> "" Then
                    If sett.Center = True Then
                        curX3 = CInt(curX + (address3Width - g.MeasureString(sAccountName, fntClientPhone, curPage.Check.Image.Width).Width) / 2)
                    Else
                        curX3 = curX
                    End If
                    g.DrawString(sAccountName, fntClientPhone, Brushes.Black, curX3, curY)
                    curY += lineHeight
                End If

                If sett.Phone = True Then
                    If sett.Center = True Then
                        curX3 = CInt(curX + (address3Width - g.MeasureString(sPhone, fntClientPhone, curPage.Check.Image.Width).Width) / 2)
                    Else
                        curX3 = curX
                    End If
                    g.DrawString(sPhone, fntClientPhone, Brushes.Black, curX3, curY)
                    curY += lineHeight
                End If

                addr1 = sAddress1
                addr2 = sAddress2
                addr3 = sCity & ", " & sState & "  " & sZip

                ' When not centered, only curX3 is reset; curX4 and curX5 still hold curX from
                ' above.
                If sett.Center = True Then
                    curX3 = CInt(curX + (address3Width - g.MeasureString(addr1, fntClientAddress, curPage.Check.Image.Width).Width) / 2)
                    curX4 = CInt(curX + (address3Width - g.MeasureString(addr2, fntClientAddress, curPage.Check.Image.Width).Width) / 2)
                    curX5 = CInt(curX + (address3Width - g.MeasureString(addr3, fntClientAddress, curPage.Check.Image.Width).Width) / 2)
                Else
                    curX3 = curX
                End If
                g.DrawString(addr1, fntClientAddress, Brushes.Black, curX3, curY)
                g.DrawString(addr2, fntClientAddress, Brushes.Black, curX4, curY + lineHeight)
                ' The city line sits one line below the first address line when addr2 is empty,
                ' and two lines below when it is not.
                g.DrawString(addr3, fntClientAddress, Brushes.Black, curX5, CSng((curY + lineHeight) + IIf(addr2 = "", 0, lineHeight)))

                ' The bank block is centered on x 1635 and starts one line lower when the client
                ' has a second address line. Each line shown moves the next one down by
                ' lineHeight.
                curX = 1635
                curY = 75 - yOffset
                If addr2 <> "" Then
                    curY += lineHeight
                End If

                If Not curBank Is Nothing Then
                    g.DrawString(curBank.Name, New Font("Arial", 7, FontStyle.Bold), Brushes.Black, curX - g.MeasureString(curBank.Name, New Font("Arial", 7, FontStyle.Bold), curPage.Check.Image.Width).Width / 2, curY)
                    curY += lineHeight

                    Dim bankAddr1 As String = ""
                    Dim bankAddr2 As String = ""
                    GetBankAddress(curBank, bankAddr1, bankAddr2)
                    ' The bank address, branch and fractional lines each need both a non-empty
                    ' value and the matching account flag.
                    If bankAddr1 <> "" And curAccount.ShowBankAddress Then
                        g.DrawString(bankAddr1, New Font("Arial", 7, FontStyle.Regular), Brushes.Black,
                                     curX - g.MeasureString(bankAddr1, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2, curY)
                        curY += lineHeight
                    End If
                    If bankAddr2 <> "" And curAccount.ShowBankAddress Then
                        g.DrawString(bankAddr2, New Font("Arial", 7, FontStyle.Regular), Brushes.Black,
                                     curX - g.MeasureString(bankAddr2, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2, curY)
                        curY += lineHeight
                    End If

                    If curBank.CheckBranchIdentifier <> "" And curAccount.ShowLocation Then
                        g.DrawString(curBank.CheckBranchIdentifier, New Font("Arial", 7, FontStyle.Regular), Brushes.Black,
                                     curX - g.MeasureString(curBank.CheckBranchIdentifier, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2, curY)
                        curY += lineHeight
                    End If

                    If curBank.CheckFractional <> "" And curAccount.ShowFractional Then
                        g.DrawString(curBank.CheckFractional, New Font("Arial", 7, FontStyle.Regular), Brushes.Black,
                                     curX - g.MeasureString(curBank.CheckFractional, New Font("Arial", 7, FontStyle.Regular), curPage.Check.Image.Width).Width / 2, curY)
                        curY += lineHeight
                    End If
                End If

                ' The check number is right-aligned 75 pixels from the right edge, at the same top
                ' as the bank block.
                curY = 75 - yOffset
                curX = CInt(curPage.Check.Image.Width - 75 - g.MeasureString(CheckNumber, fntCheckNumber, curPage.Check.Image.Width).Width)
                g.DrawString(CheckNumber, fntCheckNumber, Brushes.DarkRed, curX, curY)
            End If

            ' The date is right-aligned like the check number. The rectangle saved for
            ' DateRectangle runs from the date's left edge to x 2475 and is one text line high.
            curY = IIf(sett.Dimensions > 0, 190, 245) - yOffset
            curX = CInt(curPage.Check.Image.Width - 75 - g.MeasureString(Format(CheckDate, "MMMM dd, yyyy"), fntDate, curPage.Check.Image.Width).Width)
            rectDate = New Rectangle(curX, curY, 2475 - curX, CInt(g.MeasureString(Format(CheckDate, "MMMM dd, yyyy"), fntDate, curPage.Check.Image.Width).Height))
            g.DrawString(Format(CheckDate, "MMMM dd, yyyy"), fntDate, Brushes.Black, curX, curY)

            ' Each signature's right edge goes 75 pixels from the image edge and its bottom on a
            ' signature line, using its height scaled by res over its own vertical resolution. The
            ' upper line is at 710 plus yOffset, or 75 lower on pre-printed stock.
            If sett.UpperSig = True Then
                If Not FirstSigner Is Nothing Then
                    g.DrawImage(FirstSigner, curPage.Check.Image.Width - 75 - ((FirstSigner.Width * res) / FirstSigner.HorizontalResolution), CSng((710 + yOffset) + IIf(ckSet.UsePrePrintedCheckStock, 75, 0) - ((FirstSigner.Height * res) / FirstSigner.VerticalResolution)))
                End If
            End If

            ' With both lines on, SecondSigner goes on the lower line at 855 plus yOffset; with
            ' only the lower line on, FirstSigner goes there.
            If sett.LowerSig = True Then
                If sett.UpperSig = True Then
                    If Not SecondSigner Is Nothing Then
                        g.DrawImage(SecondSigner, curPage.Check.Image.Width - 75 - ((SecondSigner.Width * res) / SecondSigner.HorizontalResolution), 855 + yOffset - ((SecondSigner.Height * res) / SecondSigner.VerticalResolution))
                    End If
                Else
                    If Not FirstSigner Is Nothing Then
                        g.DrawImage(FirstSigner, curPage.Check.Image.Width - 75 - ((FirstSigner.Width * res) / FirstSigner.HorizontalResolution), 855 + yOffset - ((FirstSigner.Height * res) / FirstSigner.VerticalResolution))
                    End If
                End If
            End If

            If ckSet.UsePrePrintedCheckStock = False Then
                curX = 75
                curY = IIf(sett.Dimensions > 0, 330, 385) + yOffset
                g.DrawString("PAY TO THE", New Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, curX, curY)
                g.DrawString("ORDER OF", New Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, curX, curY + lineHeight)
            End If

            ' AddresseeLeftRight adds to x, and a positive AddresseeUpDown moves the payee name up
            ' because its sign is flipped.
            curX = 380 + ckSet.AddresseeLeftRight
            curY = IIf(sett.Dimensions > 0, 330, 385) + yOffset + (ckSet.AddresseeUpDown * -1)
            g.DrawString(CStr(IIf(sett.PayeeUpperCase, curPayee.PayeeName.ToUpper, curPayee.PayeeName)), fntAddressee, Brushes.Black, curX, curY)

            'Amount
            curX = CInt((curPage.Check.Image.Width - 75) - g.MeasureString(FormatCurrency(CheckAmount), fntAmount, curPage.Check.Image.Width).Width)
            ' The amount is right-aligned 75 pixels from the edge, and on pre-printed stock it
            ' sits 32 pixels lower.
            curY = IIf(sett.Dimensions > 0, 330, 385) + yOffset + IIf(ckSet.UsePrePrintedCheckStock, 32, 0)
            g.DrawString(FormatCurrency(CheckAmount), fntAmount, Brushes.Black, curX, curY)

            'Amt Text
            Dim amtText As String = GetAmountText(CheckAmount, g)
            ' GetAmountText pads short text with asterisks up to 2330 pixels. Text still wider
            ' than 2330 is drawn in a font reduced by 0.25 points at a time until it fits or drops
            ' below 4 points, so a 12-point font tries 11.75, then 11.5, and so on.
            Dim amtFnt As Font = fntAmountText
            Dim tstX As Single = g.MeasureString(amtText, fntAmountText, curPage.Check.Image.Width).Width

            If tstX > 2330 Then
                Do
                    amtFnt = New Font(amtFnt.FontFamily.Name, CSng(amtFnt.Size - 0.25), amtFnt.Style)
                    tstX = g.MeasureString(amtText, amtFnt, curPage.Check.Image.Width).Width
                Loop Until tstX < 2330 Or amtFnt.Size < 4
            End If
            ' A positive WrittenAmountUpDown moves the written amount up. Its right edge is 75
            ' pixels from the image edge, 175 more on pre-printed stock, then shifted by
            ' WrittenAmountLeftRight.
            curY = IIf(sett.Dimensions > 0, 455, 510) + yOffset + (ckSet.WrittenAmountUpDown * -1)
            curX = CInt(((curPage.Check.Image.Width - 75) - IIf(ckSet.UsePrePrintedCheckStock, 175, 0)) - g.MeasureString(amtText, amtFnt, curPage.Check.Image.Width).Width + ckSet.WrittenAmountLeftRight)

            ' amountRight is that same right edge; it and the bottom of rr1 place the void notice
            ' below.
            Dim amountRight As Object = ((curPage.Check.Image.Width - 75) - IIf(ckSet.UsePrePrintedCheckStock, 175, 0)) + ckSet.WrittenAmountLeftRight
            Dim rr1 As RectangleF = New RectangleF(curX, curY, CSng((curPage.Check.Image.Width - 75) - IIf(ckSet.UsePrePrintedCheckStock, 175, 0)), g.MeasureString(amtText, amtFnt).Height)
            g.DrawString(amtText, amtFnt, Brushes.Black, curX, curY)

            ' The payee's mailing address goes at x 300, with its address text 50 pixels below the
            ' name.
            If sett.Address = True Then
                curX = 300
                curY = 600 + yOffset
                g.DrawString(curPayee.PayeeName, fntMailingAddress, Brushes.Black, curX, curY)
                g.DrawString(curPayee.Address.ToString, fntMailingAddress, Brushes.Black, curX, curY + 50)
            End If

            If sett.Memo = True And CheckMemo <> "" Then
                curX = 75
                curY = 820 + yOffset
                g.DrawString("MEMO:  " & CheckMemo, fntMemo, Brushes.Black, curX, curY)
            End If

            ' The notice defaults to the fixed text when VoidCheckAfterText is blank. It is
            ' right-aligned 6 pixels left of the written amount's right edge and sits one line
            ' below a point 4 pixels under the written amount.
            If sett.VoidCheckAfter Then
                Dim str As String = "**Void After 90 Days**"
                If sett.VoidCheckAfterText <> "" Then
                    str = sett.VoidCheckAfterText
                End If

                Dim fnt As Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                curX = CInt(amountRight - g.MeasureString(str, fnt).Width - 6)
                curY = CInt(rr1.Bottom + 4)
                g.DrawString(str, fnt, Brushes.Black, curX, curY + lineHeight)
            End If

            ' Signature lines are 3 pixels thick and run from x 1530 to 75 pixels from the right
            ' edge, matching the heights the signatures are placed at.
            If sett.UpperSigLine = True Then
                curY = CInt((710 + yOffset) + IIf(ckSet.UsePrePrintedCheckStock, 75, 0))
                g.DrawLine(New Pen(Color.Black, 3), 1530, curY, curPage.Check.Image.Width - 75, curY)
            End If

            If ckSet.UsePrePrintedCheckStock = False Then
                If sett.LowerSigLine = True Then
                    curY = 855 + yOffset
                    g.DrawLine(New Pen(Color.Black, 3), 1530, curY, curPage.Check.Image.Width - 75, curY)
                End If

                ' The MICR line is drawn only on blank stock and only for a numeric check number.
                If IsNumeric(CheckNumber) Then
                    DrawMICRLine(g)
                End If
            End If
            g.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Builds the MICR text from the check number, routing number and account number, plus the
    ''' amount when ckSet.MICRAmount is set, wrapping the fields in the letters A, B and C. It draws
    ''' the text 110 pixels above the bottom, right-aligned. Padding gives both forms the same
    ''' length, which depends only on the routing number: 43 plus its length, so 52 characters for a
    ''' 9-digit routing number.
    ''' </summary>
    Private Sub DrawMICRLine(ByRef g As Graphics)
        Dim MICRWithAmount As String, MICRWithoutAmount As String
        Dim MICR As String = ""
        Dim curX As Integer = 0, curY As Integer = CInt(curPage.Check.Image.Height - 110)
        Dim sAcct As String = curAccount.BankAccountNumber
        ' The amount loses its currency symbol, separators and decimal point and is zero-padded to
        ' 10 digits: $1,234.56 becomes "123456" and then "0000123456".
        Dim sAmt As String = FormatCurrency(CheckAmount).Replace(".", "").Replace("$", "").Replace(",", "")

        ' Short account numbers are first left-padded with spaces to 12 characters. The
        ' format-specific step below removes spaces again, and the Space call makes up the
        ' difference so the total length stays fixed.
        If sAcct.Length < 12 Then
            sAcct = "            " & sAcct
            sAcct = sAcct.Substring(sAcct.Length - 12)
        End If

        sAmt = "0000000000" & sAmt
        sAmt = sAmt.Substring(sAmt.Length - 10)

        If Not curBank Is Nothing Then
            If curBank.BankFormatID = 0 Then
                sAcct = sAcct.Replace("-", "").Replace(" ", "")
                ' The padding count grows as the account or check number gets shorter: a
                ' 5-character account and a 6-digit check number give 6 + 7 - 0 = 13 spaces. Space
                ' throws when the count is negative, which happens when the account and check
                ' number lengths add up to more than 24, or more than 36 without the amount.
                MICRWithAmount = "C" & CheckNumber & "C A" & curBank.CheckRoutingNumber & "A " & sAcct & "C" & Space(6 - (sAcct.Length - 12) - (CheckNumber.Length - 6)) & "B" & sAmt & "B"
                MICRWithoutAmount = "C" & CheckNumber & "C A" & curBank.CheckRoutingNumber & "A " & sAcct & "C" & Space(18 - (sAcct.Length - 12) - (CheckNumber.Length - 6))
                MICR = CStr(IIf(ckSet.MICRAmount, MICRWithAmount, MICRWithoutAmount))
            Else
                ' Other bank formats keep dashes as the letter D in both the account and routing
                ' numbers, and drop spaces.
                sAcct = sAcct.Replace("-", "D").Replace(" ", "")
                MICRWithAmount = "C" & CheckNumber & "C A" & curBank.CheckRoutingNumber.Replace("-", "D") & "A " & sAcct & "C" & Space(6 - (sAcct.Length - 12) - (CheckNumber.Length - 6)) & "B" & sAmt & "B"
                MICRWithoutAmount = "C" & CheckNumber & "C A" & curBank.CheckRoutingNumber.Replace("-", "D") & "A " & sAcct & "C" & Space(18 - (sAcct.Length - 12) - (CheckNumber.Length - 6))
                MICR = CStr(IIf(ckSet.MICRAmount, MICRWithAmount, MICRWithoutAmount))
            End If
        End If

        ' Right-aligns the string at 38 pixels per character, so 52 characters start 94 + 1976
        ' pixels left of the right edge. When curBank is Nothing the string is empty and nothing
        ' visible is drawn.
        curX = CInt(curPage.Check.Image.Width - 94 - (MICR.Length * 38))

        g.DrawString(MICR, micrFont, Brushes.Black, curX, curY)

        ' The second pass is offset by one pixel right and down, thickening the characters.
        If ckSet.DoubleStrikeMICR = True Then
            g.DrawString(MICR, micrFont, Brushes.Black, CInt(curX + 1), CInt(curY + 1))
        End If
    End Sub

    ''' <summary>
    ''' Paints the remittance stub of every page. It first fixes the column list, then fills rows1
    ''' with one row per line item, or one per invoice on the abbreviated stub, and keeps a running
    ''' total. It works out how many rows fit per page and adds pages as needed. For each page it
    ''' draws the header fields, spread or squeezed to 2400 pixels, then the underlined column
    ''' headings and that page's slice of rows. The total is drawn only on the last page, under its
    ''' last row.
    ''' </summary>
    Private Sub DrawStub()
        Dim query As String = ""
        Dim total As Decimal

        ' ClientID -1 forces the full stub with four fixed columns, and the abbreviated flag stays
        ' False for later calls on this instance.
        If curClient.ClientID = -1 Then
            mUseAbbreviatedStub = False
            clstColumns.Items.Clear()
            clstColumns.Items.Add("Invoice Date", True)
            clstColumns.Items.Add("Client Name", True)
            clstColumns.Items.Add("Invoice Number", True)
            clstColumns.Items.Add("Amt Paid", True)
        Else
            ' The abbreviated stub uses four fixed columns, the third with a blank heading,
            ' matching the four cells filled per invoice below.
            If mUseAbbreviatedStub = True Then
                clstColumns.Items.Clear()
                clstColumns.Items.Add("Invoice Date", True)
                clstColumns.Items.Add("Invoice Number", True)
                clstColumns.Items.Add("", True)
                clstColumns.Items.Add("Amt Paid", True)
            End If
        End If

        If Not curPage.Stub.Image Is Nothing Then
            Dim g As Graphics = Graphics.FromImage(curPage.Stub.Image)
            Dim curX As Integer = 75
            Dim curY As Integer = 75

            ' Row height is the height of "O" in the row font plus 11 pixels.
            Dim rowHeight As Integer = CInt(g.MeasureString("O", fntRows, curPage.Stub.Image.Height).Height + 11)

            Dim rowOffset As Integer = 0
            Dim arQuery As New ArrayList
            ' Counts the rows that fit on one stub below a 225-pixel allowance: a 1000-pixel-high
            ' stub with 40-pixel rows holds Int(775 / 40) = 19.
            Dim verticalLimit As Integer = CInt(Int((curPage.Stub.Image.Height - 225) / rowHeight))

            Dim numRowsAvailable As Integer = GetNumberOfRowsRequired()
            ' Pages are 1 plus the number of full pages, so 25 rows at 19 per page give 2. An
            ' exact multiple would leave an empty last page, so the limit drops by one: 38 rows at
            ' 19 would give 3 pages with nothing on the third, while at 18 they give pages of 18,
            ' 18 and 2.
            Dim iNumPages As Integer = CInt(1 + Int((numRowsAvailable / verticalLimit)))

            If numRowsAvailable Mod verticalLimit = 0 And numRowsAvailable > 0 Then
                verticalLimit = verticalLimit - 1
                iNumPages = CInt(1 + Int((numRowsAvailable / verticalLimit)))
            End If

            Dim curRow As Integer = 0
            Dim curCol As Integer = 0
            Dim rows1(,) As String = Nothing

            If mUseAbbreviatedStub = True Then
                Dim vInvoiceCount As Integer = 1
                If Not curPayment Is Nothing Then vInvoiceCount = curPayment.Invoices.Count
                numRowsAvailable = vInvoiceCount
            End If

            ' Holds one string per row and checked column; with no rows the array is empty and no
            ' row is drawn.
            ReDim rows1(numRowsAvailable - 1, clstColumns.CheckedItems.Count - 1)

            If curPayment Is Nothing Then

                Dim inv As APClasses.Invoice = curInvoice

                ' On the invoice path of the abbreviated stub, the invoice's line payments are
                ' summed with vendor credits subtracted, so payments of 100 and a credit of 40
                ' show 60.
                If mUseAbbreviatedStub = True Then
                    Dim imAmt As Decimal = 0
                    For i As Integer = 0 To inv.LineItems.Count - 1
                        Dim ili As APClasses.InvoiceLineItem = inv.LineItems(i)
                        If ili.VendorCredit = True Then
                            imAmt -= ili.PaymentAmount
                            total -= ili.PaymentAmount
                        Else
                            imAmt += ili.PaymentAmount
                            total += ili.PaymentAmount
                        End If
                    Next

                    rows1(0, 0) = inv.InvoiceDate.ToShortDateString()
                    ' The third cell holds spaces, keeping a gap under the blank heading.
                    rows1(0, 1) = inv.InvoiceNumber
                    rows1(0, 2) = "          "
                    rows1(0, 3) = FormatCurrency(imAmt)
                Else
                    ' On the full invoice path the rows come from the grid, each row's Tag being
                    ' its line item. Cell 6 is copied into RemainingBalance, which GetRowData
                    ' shows as Amt Paid when there is no payment, and is added to the total once
                    ' per row.
                    For Each dgRow As DataGridViewRow In dgRows
                        Dim ili As APClasses.InvoiceLineItem = dgRow.Tag
                        curRow += 1
                        curCol = 0
                        ili.RemainingBalance = xNullFunctions.decNull(dgRow.Cells(6).Value, 0, True, Nothing)
                        For i As Integer = 0 To clstColumns.Items.Count - 1
                            If clstColumns.GetItemChecked(i) = True Then
                                rows1(curRow - 1, curCol) = GetRowData(inv, ili, clstColumns.Items(i).ToString)
                                If curCol = 0 Then
                                    If ili.VendorCredit = True Then
                                        total -= xNullFunctions.decNull(dgRow.Cells(6).Value, 0, True, Nothing)
                                    Else
                                        total += xNullFunctions.decNull(dgRow.Cells(6).Value, 0, True, Nothing)
                                    End If
                                End If
                                curCol += 1
                            End If
                        Next
                    Next
                End If
            Else
                ' On the payment path there is one abbreviated row per invoice, or one row per
                ' line item across all invoices in order, with credits subtracted from the total.
                For ipTTS As Integer = 0 To curPayment.Invoices.Count - 1
                    Dim inv As APClasses.Invoice = curPayment.Invoices(ipTTS)

                    If mUseAbbreviatedStub = True Then
                        Dim imAmt As Decimal = 0
                        For i As Integer = 0 To inv.LineItems.Count - 1
                            Dim ili As APClasses.InvoiceLineItem = inv.LineItems(i)
                            If ili.VendorCredit = True Then
                                imAmt -= ili.PaymentAmount
                                total -= ili.PaymentAmount
                            Else
                                imAmt += ili.PaymentAmount
                                total += ili.PaymentAmount
                            End If
                        Next

                        rows1(ipTTS, 0) = inv.InvoiceDate.ToShortDateString()
                        rows1(ipTTS, 1) = inv.InvoiceNumber
                        rows1(ipTTS, 2) = "          "
                        rows1(ipTTS, 3) = FormatCurrency(imAmt)
                    Else
                        For iIli As Integer = 0 To inv.LineItems.Count - 1
                            Dim ili As APClasses.InvoiceLineItem = inv.LineItems(iIli)
                            curRow += 1
                            curCol = 0
                            For i As Integer = 0 To clstColumns.Items.Count - 1
                                If clstColumns.GetItemChecked(i) = True Then
                                    rows1(curRow - 1, curCol) = GetRowData(inv, ili, clstColumns.Items(i).ToString)
                                    ' Adds to the total once per row, at the first checked column.
                                    If curCol = 0 Then
                                        If ili.VendorCredit = True Then
                                            total -= ili.PaymentAmount
                                        Else
                                            total += ili.PaymentAmount
                                        End If
                                    End If
                                    curCol += 1
                                End If
                            Next
                        Next
                    End If
                Next
            End If
            ' Each stub page reuses an existing CheckPage or adds one numbered after the others,
            ' and is cleared to white before drawing.
            For pageCount As Integer = 1 To iNumPages

                curX = 75
                curY = 75

                If mCheckPages.Count < pageCount Then
                    curPage = New CheckPage(ckSet.Dimensions, res, pageCount)
                    mCheckPages.Add(curPage)
                Else
                    curPage = mCheckPages.Item(pageCount - 1)
                End If

                ' The graphics object is switched to this page's stub image, after the previous
                ' one is released.
                g.Dispose()
                g = Graphics.FromImage(curPage.Stub.Image)
                g.FillRectangle(Brushes.White, 0, 0, curPage.Stub.Image.Width, curPage.Stub.Image.Height)
                Dim curTopColumn As Integer = 0
                Dim arStubTopLabelsMapped1() As String
                Dim arStubTopFormatMapped1() As String
                Dim arS1TopLabelIx() As Integer
                Dim arS1TopLabelIx10() As Integer

                'Measure the columns to see if we need to reduce the column margins
                'and redo the font to a smaller size
                Dim startX As Integer = 75
                Dim startY As Integer = 75
                Dim colMargin As Integer = 5
                Dim labelWidth As Integer = 0
                Dim curLabelIndex As Integer = 0
                ' 2550 minus two 75-pixel margins leaves 2400 pixels for the header line.
                Dim maxWidth As Integer = 2550 - startX - startY
                Dim minFontSize As Single = 10

                'Redraw the page with headers
                curTopColumn = clstTop.CheckedItems.Count

                ReDim arStubTopLabelsMapped1(curTopColumn - 1)
                ReDim arStubTopFormatMapped1(curTopColumn - 1)
                ReDim arS1TopLabelIx(curTopColumn - 1)
                ReDim arS1TopLabelIx10(curTopColumn - 1)

                ' For each checked header label, the text comes from GetHeaderData and is measured
                ' at the header font and at 10 points, the smallest size the squeeze below uses.
                For colIx As Integer = 0 To clstTop.Items.Count - 1
                    If clstTop.GetItemChecked(colIx) = True Then
                        arStubTopLabelsMapped1(curLabelIndex) = clstTop.Items(colIx).ToString
                        arStubTopFormatMapped1(curLabelIndex) = GetHeaderData(arStubTopLabelsMapped1(curLabelIndex))
                        arS1TopLabelIx(curLabelIndex) = CInt(g.MeasureString(arStubTopFormatMapped1(curLabelIndex), fntHeader, maxWidth).Width)
                        arS1TopLabelIx10(curLabelIndex) = CInt(g.MeasureString(arStubTopFormatMapped1(curLabelIndex), New Font(fntHeader.FontFamily, minFontSize, fntHeader.Style), maxWidth).Width)
                        labelWidth += arS1TopLabelIx(curLabelIndex)
                        curLabelIndex += 1
                    End If
                Next

                ' An empty header line still gets a nominal width of 100.
                If labelWidth <= 0 Then labelWidth = 100
                Dim projectedWidth As Integer = labelWidth + ((curTopColumn - 1) * colMargin)

                ' When the header texts fit, the gap between them grows until the line would reach
                ' 2400 pixels, then steps back one. Texts 1000 wide in 4 columns stop at a gap of
                ' 467, since 1000 + 3 × 467 = 2401, and then use 466.
                If labelWidth <= maxWidth Then
                    'Check adding the column margins
                    Do
                        colMargin += 1
                        projectedWidth = labelWidth + ((curTopColumn - 1) * colMargin)
                    Loop Until projectedWidth >= maxWidth
                    colMargin -= 1      'the special case when we are one iteration too many over
                Else
                    'reduce the columns to fit
                    Dim bReduced As Boolean = False
                    ' When the texts do not fit, the header font shrinks by half a point per pass
                    ' until the line fits or the size reaches 10. The smaller font replaces
                    ' fntHeader for later pages and later calls too.
                    Dim useFontSize As Single = fntHeader.Size
                    Do
                        useFontSize = CSng(useFontSize - 0.5)

                        Dim sumLength As Integer = 0
                        For ic1 As Integer = 0 To curTopColumn - 1
                            sumLength = CInt(sumLength + g.MeasureString(arStubTopFormatMapped1(ic1), New Font(fntHeader.FontFamily, useFontSize, fntHeader.Style), maxWidth).Width)
                        Next
                        sumLength += (curTopColumn - 1) * colMargin
                        bReduced = sumLength <= maxWidth
                    Loop Until bReduced = True Or useFontSize <= minFontSize
                    fntHeader = New Font(fntHeader.FontFamily, useFontSize, fntHeader.Style)
                    ' If the line is still too wide at the smallest size, the Client Name and
                    ' Vendor Name texts are trimmed one character at a time until it fits. When
                    ' both are present, the one wider at 10 points is trimmed first, and once the
                    ' two reach the same length both shorten together. A trimmed text is kept only
                    ' if the line fits before the text runs out.
                    If Not bReduced Then
                        Dim ixCName As Integer = Array.IndexOf(arStubTopLabelsMapped1, "Client Name")
                        Dim ixPName As Integer = Array.IndexOf(arStubTopLabelsMapped1, "Vendor Name")
                        Dim ixA As Integer = ixCName
                        Dim ixB As Integer = ixPName
                        Dim onlyOneName As Boolean = False

                        If ixCName >= 0 And ixPName >= 0 Then
                            If arS1TopLabelIx10(ixPName) > arS1TopLabelIx10(ixCName) Then
                                ixA = ixPName
                                ixB = ixCName
                            End If
                        Else
                            onlyOneName = True
                            ixA = Math.Max(ixCName, ixPName)
                        End If

                        ' With neither name label checked nothing can be trimmed, and the headers
                        ' are drawn at the reduced size as they are.
                        If ixA < 0 Then
                            bReduced = False
                        Else
                            Dim trimName As String = arStubTopFormatMapped1(ixA)
                            Dim tnLen As Integer = trimName.Length
                            Dim lowName As String = ""
                            Dim lnLen As Integer = lowName.Length

                            If onlyOneName = False Then
                                lowName = arStubTopFormatMapped1(ixB)
                                lnLen = lowName.Length
                            End If

                            Do
                                'trim the biggest name
                                If lnLen = tnLen And Not onlyOneName Then lnLen -= 1
                                tnLen -= 1
                                trimName = arStubTopFormatMapped1(ixA).Substring(0, tnLen)
                                If Not onlyOneName Then lowName = arStubTopFormatMapped1(ixB).Substring(0, lnLen)

                                Dim sumLength As Integer = 0
                                For ix As Integer = 0 To curTopColumn - 1
                                    If ixA = ix Then
                                        sumLength = CInt(sumLength + g.MeasureString(trimName, New Font(fntHeader.FontFamily, useFontSize, fntHeader.Style), maxWidth).Width)
                                    ElseIf ixB = ix Then
                                        sumLength = CInt(sumLength + g.MeasureString(lowName, New Font(fntHeader.FontFamily, useFontSize, fntHeader.Style), maxWidth).Width)
                                    Else
                                        sumLength = CInt(sumLength + g.MeasureString(arStubTopFormatMapped1(ix), New Font(fntHeader.FontFamily, useFontSize, fntHeader.Style), maxWidth).Width)
                                    End If
                                Next
                                sumLength += (curTopColumn - 1) * colMargin
                                bReduced = sumLength <= maxWidth
                            Loop Until bReduced = True Or trimName = ""
                            If bReduced Then
                                arStubTopFormatMapped1(ixA) = trimName
                                If Not onlyOneName Then arStubTopFormatMapped1(ixB) = lowName
                            End If
                        End If
                    End If
                End If
                'Spacing Done

                For j As Integer = 0 To curTopColumn - 1
                    If j = 0 Then
                        curX = startX
                    End If

                    ' On pre-printed stock the Client Name and Check Number header texts are not
                    ' drawn, but their space is still taken, so the other fields keep their
                    ' places.
                    If Not (ckSet.UsePrePrintedCheckStock = True And (arStubTopLabelsMapped1(j) = "Client Name" Or arStubTopLabelsMapped1(j) = "Check Number")) Then g.DrawString(arStubTopFormatMapped1(j), fntHeader, Brushes.Black, curX, curY)

                    curX = CInt(curX + (colMargin + g.MeasureString(arStubTopFormatMapped1(j), fntHeader, 2550).Width))
                Next
                curX = 100
                curY = 150
                ' Column widths come from measuring each cell text for every line item and keeping
                ' the widest per column, indexed by position in clstColumns rather than by checked
                ' position.
                Dim arCellWidths As Integer() = Nothing
                If curPayment Is Nothing Then
                    Dim inv As APClasses.Invoice = curInvoice

                    For i As Integer = 0 To clstColumns.Items.Count - 1
                        If arCellWidths Is Nothing Then
                            ReDim arCellWidths(0)
                            arCellWidths(0) = 0
                        Else
                            If arCellWidths.Length <= i Then
                                ReDim Preserve arCellWidths(i)
                            End If
                        End If

                        If clstColumns.GetItemChecked(i) = True Then
                            For j As Integer = 0 To inv.LineItems.Count - 1
                                arCellWidths(i) = CInt(Math.Max(arCellWidths(i), g.MeasureString(GetRowData(inv, inv.LineItems(j), clstColumns.Items(i).ToString), fntRows, 2550).Width))
                            Next
                        End If
                    Next
                Else
                    For ws1 As Integer = 0 To curPayment.Invoices.Count - 1
                        Dim inv As APClasses.Invoice = curPayment.Invoices(ws1)

                        For i As Integer = 0 To clstColumns.Items.Count - 1
                            If arCellWidths Is Nothing Then
                                ReDim arCellWidths(0)
                                arCellWidths(0) = 0
                            Else
                                If arCellWidths.Length <= i Then
                                    ReDim Preserve arCellWidths(i)
                                End If
                            End If
                            If mUseAbbreviatedStub = True Then
                                ' On the abbreviated stub the already formatted cells of rows1 are
                                ' measured, one row per invoice.
                                arCellWidths(i) = CInt(Math.Max(arCellWidths(i), g.MeasureString(rows1(ws1, i), fntRows, 2550).Width))
                            Else
                                If clstColumns.GetItemChecked(i) = True Then
                                    For j As Integer = 0 To inv.LineItems.Count - 1
                                        arCellWidths(i) = CInt(Math.Max(arCellWidths(i), g.MeasureString(GetRowData(inv, inv.LineItems(j), clstColumns.Items(i).ToString), fntRows, 2550).Width))
                                    Next
                                End If
                            End If
                        Next
                    Next
                End If

                ' Each checked column is widened to fit its underlined heading. Invoice Amt and
                ' Amt Paid headings and cells are right-aligned within the column, and columns are
                ' 10 pixels apart, starting at x 100.
                For i As Integer = 0 To clstColumns.Items.Count - 1
                    If clstColumns.GetItemChecked(i) = True Then
                        Dim fntColumnHeader As Font

                        fntColumnHeader = New Font(fntRows, FontStyle.Underline)
                        arCellWidths(i) = CInt(Math.Max(arCellWidths(i), g.MeasureString(clstColumns.Items(i).ToString, fntColumnHeader, 0).Width))

                        If clstColumns.Items(i).ToString = "Invoice Amt" Or clstColumns.Items(i).ToString = "Amt Paid" Then
                            g.DrawString(clstColumns.Items(i).ToString, fntColumnHeader, Brushes.Black, (curX + arCellWidths(i)) - g.MeasureString(clstColumns.Items(i).ToString, fntColumnHeader, 0).Width, curY)
                        Else
                            g.DrawString(clstColumns.Items(i).ToString, fntColumnHeader, Brushes.Black, curX, curY)
                        End If

                        curX = curX + (arCellWidths(i) + 10)
                    End If
                Next

                curY = curY + rowHeight

                ' Draws this page's slice, from rowOffset up to the per-page limit or the last
                ' row; row k sits at 150 plus (k + 1) row heights.
                For newRows As Integer = 0 To Math.Min(verticalLimit - 1, numRowsAvailable - rowOffset - 1)
                    Dim curColumn As Integer = 0

                    curX = 100

                    For i As Integer = 0 To clstColumns.Items.Count - 1
                        If clstColumns.GetItemChecked(i) = True Then
                            If clstColumns.Items(i).ToString = "Invoice Amt" Or clstColumns.Items(i).ToString = "Amt Paid" Then
                                g.DrawString(rows1((newRows + rowOffset), curColumn), fntRows, Brushes.Black, (curX + arCellWidths(i)) - g.MeasureString(rows1((newRows + rowOffset), curColumn), fntRows, 0).Width, curY + (newRows * rowHeight))
                            Else
                                g.DrawString(rows1((newRows + rowOffset), curColumn), fntRows, Brushes.Black, curX, curY + (newRows * rowHeight))
                            End If

                            curX = curX + (arCellWidths(i) + 10)
                            curColumn += 1
                        End If
                    Next
                Next
                rowOffset += verticalLimit
            Next

            ' After the loop g still draws on the last page, so the total lands there, in the row
            ' after the last one, right-aligned to end 2 pixels left of the point past the last
            ' column. With 25 rows at 19 per page, 6 rows are left on page 2, so the total goes at
            ' 150 + 7 row heights.
            query = ("Total:  " & FormatCurrency(total)).Trim
            Dim L As Integer = CInt(g.MeasureString(query, fntRows, 0).Width)
            Dim recSze As Integer = numRowsAvailable Mod verticalLimit
            g.DrawString(query, fntRows, Brushes.Black, curX - L - 2, 150 + ((recSze + 1) * rowHeight))
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Counts stub rows: the invoice's line items, or all line items across the payment's invoices.
    ''' The abbreviated stub instead needs one row per invoice, or one row for a lone invoice.
    ''' </summary>
    Private Function GetNumberOfRowsRequired() As Integer
        Dim numRows As Integer = Nothing

        If curPayment Is Nothing Then
            If Not curInvoice Is Nothing Then numRows += curInvoice.LineItems.Count
        Else
            For i As Integer = 0 To curPayment.Invoices.Count - 1
                numRows += CType(curPayment.Invoices.Item(i), APClasses.Invoice).LineItems.Count
            Next
        End If
        If mUseAbbreviatedStub = True Then
            Dim c As Integer = 1
            If Not curPayment Is Nothing Then c = curPayment.Invoices.Count
            numRows = c
        End If

        Return numRows
    End Function

    ''' <summary>
    ''' Writes the amount in words, then the cents as a fraction over 100 and the word DOLLARS,
    ''' upper-cased. Shorter text is padded with one asterisk per pass until it is wider than 2330
    ''' pixels, or 2155 on pre-printed stock. On blank stock each "* " goes before DOLLARS; on
    ''' pre-printed stock, which omits the word, it goes at the end. Text already at least 2330 wide
    ''' is returned unpadded for DrawCheck to shrink.
    ''' </summary>
    Private Function GetAmountText(amt As Decimal, ByRef g As Graphics) As String
        Dim rounded As Decimal = Math.Round(amt, 2, MidpointRounding.AwayFromZero)
        Dim check1 As String = ConvertCurrencyToEnglish(rounded)
        Dim amtText As String = ""
        Dim dcstring() As String = rounded.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture).Split("."c)
        Dim amtF As String = ""
        Dim strDollarsHoriz As String = "Dollars"
        If ckSet.UsePrePrintedCheckStock Then
            strDollarsHoriz = ""
        End If
        ' Cents come from the amount rounded to two places and written with a "." separator. For
        ' 12.5 that is "50", giving "and 50/100". A whole amount prints "00/100".
        amtText = " and " & dcstring(1) & "/100 * " & strDollarsHoriz

        ' A zero amount yields an empty word string, which is replaced so the check reads "ZERO
        ' AND 00/100 * DOLLARS".
        If check1 = "" Then check1 = "ZERO"
        amtF = (check1 & amtText).ToUpper
        Dim tstX As SizeF = g.MeasureString(amtF, fntAmountText, curPage.Check.Image.Width)

        If tstX.Width < 2330 Then
            Do
                If ckSet.UsePrePrintedCheckStock = True Then
                    amtF += "* "
                Else
                    amtF = amtF.Replace("DOLLARS", "* DOLLARS")
                End If
                tstX = g.MeasureString(amtF, fntAmountText, curPage.Check.Image.Width)
            Loop Until tstX.Width > 2330 - IIf(ckSet.UsePrePrintedCheckStock = True, 175, 0)
        End If

        Return amtF
    End Function

    Private Function GetImageIndex(str As String) As Integer
        Dim i As Integer

        Select Case str
            Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                i = CInt(str)
            Case "A"
                i = 10
            Case "B"
                i = 11
            Case "C"
                i = 12
            Case "D"
                i = 13
            Case " "
                i = 14
        End Select

        Return i
    End Function

    ''' <summary>
    ''' Turns the whole-dollar part into words three digits at a time from the right, adding
    ''' Thousand, Million, Billion or Trillion after each non-zero group and skipping zero groups.
    ''' Str gives a "." separator whatever the culture. For 1234 the groups "234" and "1" give "One
    ''' Thousand Two Hundred Thirty Four".
    ''' </summary>
    Private Function ConvertCurrencyToEnglish(ByVal MyNumber) As String
        Dim Temp As String = ""
        Dim Dollars As String = ""
        Dim Cents As String
        Dim DecimalPlace, Count As Integer
        Dim Place(9) As String
        Place(2) = " Thousand "
        Place(3) = " Million "
        Place(4) = " Billion "
        Place(5) = " Trillion "

        ' String representation of amount.
        MyNumber = Trim(Str(MyNumber))

        ' Position of decimal place 0 if none.
        DecimalPlace = InStr(MyNumber, ".")

        ' Convert cents and set MyNumber to dollar amount.
        If DecimalPlace > 0 Then
            Cents = ConvertTens(Left(Mid(MyNumber, DecimalPlace + 1) &
            "00", 2))
            MyNumber = Trim(Left(MyNumber, DecimalPlace - 1))
        End If
        Count = 1

        ' Each pass takes the last three digits and Count picks the scale word; groups past
        ' Trillion find no scale word.
        Do While MyNumber <> ""
            Temp = ConvertHundreds(Right(MyNumber, 3))
            If Temp <> "" Then Dollars = Temp & Place(Count) & Dollars
            If Len(MyNumber) > 3 Then
                MyNumber = Left(MyNumber, Len(MyNumber) - 3)
            Else
                MyNumber = ""
            End If
            Count = Count + 1
        Loop

        Return Dollars

    End Function

    ''' <summary>
    ''' Pads the group to three digits and writes the hundreds, then the tens pair, or the ones
    ''' digit alone when the tens digit is zero. "405" gives "Four Hundred Five" and "415" gives
    ''' "Four Hundred Fifteen". A group of value 0 returns an empty string.
    ''' </summary>
    Private Function ConvertHundreds(ByVal MyNumber) As String
        Dim Result As String = ""

        If Val(MyNumber) = 0 Then Return Result
        MyNumber = Right("000" & MyNumber, 3)

        ' Convert the hundreds place.
        If Left(MyNumber, 1) <> "0" Then
            Result = ConvertDigit(Left(MyNumber, 1)) & " Hundred "
        End If

        ' Convert the tens and ones place.
        If Mid(MyNumber, 2, 1) <> "0" Then
            Result = Result & ConvertTens(Mid(MyNumber, 2))
        Else
            Result = Result & ConvertDigit(Mid(MyNumber, 3))
        End If

        Return Result.Trim

    End Function

    ''' <summary>
    ''' Takes two digits. Values 10 to 19 map to single words; otherwise the tens word is followed
    ''' by the ones digit, so "34" gives "Thirty Four", "07" gives "Seven" and "40" gives "Forty "
    ''' with a trailing space.
    ''' </summary>
    Private Function ConvertTens(ByVal MyTens) As String
        Dim Result As String = ""

        If Val(Left(MyTens, 1)) = 1 Then   ' If value between 10-19...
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
        Else                                 ' If value between 20-99...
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
            Result = Result & ConvertDigit _
                (Right(MyTens, 1))  ' Retrieve ones place.
        End If
        Return Result

    End Function

    ''' <summary>
    ''' Zero, blank or any non-digit value returns an empty string.
    ''' </summary>
    Private Function ConvertDigit(ByVal MyDigit) As String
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

    End Function

    ''' <summary>
    ''' The setting comes from the last row LoadCheckSetting returns. When a row loads, every check
    ''' and stub font and both stub label lists are replaced from it. The printer-adjustment lookup
    ''' then sets res. If that lookup throws, for instance with pd1 Nothing on the silent path, the
    ''' exception is ignored and res keeps its previous value.
    ''' </summary>
    Private Sub LoadCheckSettings(ClientID As Integer)
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = "EXEC LoadCheckSetting " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)

        lDT.SelectFill(sSQL, "CS", ds, sMsg)
        For Each r As DataRow In ds.Tables("CS").Rows
            ckSet = New Common_Objects.CheckSetting(r, Common_Objects.Globals.DT)
        Next

        If Not ckSet Is Nothing Then
            With ckSet
                fntClientName = New Drawing.Font(.ClientNameFontName, .ClientNameFontSize, CType(.ClientNameFontStyle, FontStyle))
                fntClientPhone = New Drawing.Font(.ClientPhoneFontName, .ClientPhoneFontSize, CType(.ClientPhoneFontStyle, FontStyle))
                fntClientAddress = New Drawing.Font(.ClientAddressFontName, .ClientAddressFontSize, CType(.ClientAddressFontStyle, FontStyle))
                fntCheckNumber = New Drawing.Font(.CheckNumberFontName, .CheckNumberFontSize, CType(.CheckNumberFontStyle, FontStyle))
                fntDate = New Drawing.Font(.DateFontName, .DateFontSize, CType(.DateFontStyle, FontStyle))
                fntAddressee = New Drawing.Font(.AddresseeFontName, .AddresseeFontSize, CType(.AddresseeFontStyle, FontStyle))
                fntAmount = New Drawing.Font(.AmountFontName, .AmountFontSize, CType(.AmountFontStyle, FontStyle))
                fntAmountText = New Drawing.Font(.AmountTextFontName, .AmountTextFontSize, CType(.AmountTextFontStyle, FontStyle))
                fntMailingAddress = New Drawing.Font(.MailingAddressFontName, .MailingAddressFontSize, CType(.MailingAddressFontStyle, FontStyle))
                fntMemo = New Drawing.Font(.MemoFontName, .MemoFontSize, CType(.MemoFontStyle, FontStyle))
                fntHeader = New Drawing.Font(.HeaderFontName, .HeaderFontSize, CType(.HeaderFontStyle, FontStyle))
                fntRows = New Drawing.Font(.RowsFontName, .RowsFontSize, CType(.RowsFontStyle, FontStyle))

                LoadHeaders(.Headers)
                LoadRows(.Rows)
            End With
        End If

        Try
            sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.CheckPrinting) & AlmeVo.xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True)

            lDT.SelectFill(sSQL, "PS", ds, sMsg)
            Dim iSkew As Integer = 0
            For Each r As DataRow In ds.Tables("PS").Rows
                iSkew = AlmeVo.xNullFunctions.iNull(r("AdjMICRSkew"), AlmeVo.Enums.DBNullReturnTypes.Zero, True)
            Next
            If iSkew <> 0 Then
                res = 304 - iSkew
            Else
                res = 304
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads entries separated by "|", each a label and a flag separated by ":", such as "Client
    ''' Name:True|Date:False". The flag is converted by bNull into the item's checked state. Entries
    ''' without exactly one colon are skipped, and an empty string keeps the previous list.
    ''' </summary>
    Private Sub LoadHeaders(str As String)
        If str <> "" Then
            Dim arHeaders() As String = str.Split("|"c)

            clstTop.Items.Clear()

            For i As Integer = 0 To arHeaders.Length - 1
                Dim arHead() As String = arHeaders(i).Split(":"c)

                If arHead.Length = 2 Then 'Each entry is label:True or label:False
                    clstTop.Items.Add(arHead(0), xNullFunctions.bNull(arHead(1), 0, True))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same format as LoadHeaders, filling the stub table columns; a label shows data only when it
    ''' matches a case in GetRowData.
    ''' </summary>
    Private Sub LoadRows(str As String)
        If str <> "" Then
            Dim arHeaders() As String = str.Split("|"c)

            clstColumns.Items.Clear()

            For i As Integer = 0 To arHeaders.Length - 1
                Dim arHead() As String = arHeaders(i).Split(":"c)

                If arHead.Length = 2 Then
                    clstColumns.Items.Add(arHead(0), xNullFunctions.bNull(arHead(1), 0, True))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears both signatures, then asks GetSigners for the signer ids and types for this client,
    ''' payment GL account and total amount, using the first row. The first signer is loaded when
    ''' either signature line is on. The second is loaded when both lines are on or the first
    ''' produced no image, and a lone second image is moved into FirstSigner. When the query reports
    ''' failure, no signatures are drawn.
    ''' </summary>
    Private Sub LoadSigners(ClientID As Integer)
        FirstSigner = Nothing
        SecondSigner = Nothing
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim iFSignerType As Enums.SignerTypes
        Dim iSSignerType As Enums.SignerTypes
        Dim iFSigID As Integer
        Dim iSSigID As Integer
        Dim iAccountID As Integer = 0
        Dim iTotalAmount As Decimal = 0

        If Not curPayment Is Nothing Then
            iAccountID = curPayment.PaymentGLAccountID1
            iTotalAmount = curPayment.Amount
        ElseIf Not curInvoice Is Nothing Then
            iAccountID = curInvoice.PaymentGLAccountID1
            iTotalAmount = curInvoice.Amount
        End If

        sSQL = "EXEC GetSigners " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(iAccountID, 1, True) & ", " & AlmeVo.xNullFunctions.decNull(iTotalAmount, 1, True, Nothing)
        If lDT.SelectFill(sSQL, "S", ds, sMsg) Then
            If ds.Tables("S") IsNot Nothing Then
                For Each Row As DataRow In ds.Tables("S").Rows
                    iFSigID = CInt(AlmeVo.xNullFunctions.iNull(Row("FirstSignerID"), Enums.DBNullReturnTypes.Zero, True))
                    iFSignerType = CType(AlmeVo.xNullFunctions.iNull(Row("FirstSignerType"), Enums.DBNullReturnTypes.Zero, True), Enums.SignerTypes)
                    iSSigID = CInt(AlmeVo.xNullFunctions.iNull(Row("SecondSignerID"), Enums.DBNullReturnTypes.Zero, True))
                    iSSignerType = CType(AlmeVo.xNullFunctions.iNull(Row("SecondSignerType"), Enums.DBNullReturnTypes.Zero, True), Enums.SignerTypes)
                    Exit For
                Next
            End If

            If ckSet.UpperSig = True Or ckSet.LowerSig = True Then
                LoadSignatures(1, iFSigID, iFSignerType)

                ' And binds tighter than Or, so this reads as (both lines on) Or (no first image).
                If ckSet.UpperSig = True And ckSet.LowerSig = True Or FirstSigner Is Nothing Then
                    LoadSignatures(2, iSSigID, iSSignerType)

                    If Not SecondSigner Is Nothing And FirstSigner Is Nothing Then
                        FirstSigner = New Bitmap(SecondSigner)
                        SecondSigner = Nothing
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Downloads the signature bytes from Employees or ClientContacts according to the signer type;
    ''' any other type leaves nothing. The image is scaled to fit a box as wide as the signature
    ''' line, the image width minus 75 and 1530, and mMaxSigHeight high, doubled for a first signer
    ''' with no upper line. Images taller in proportion than the box are scaled by height, others by
    ''' width, with sizes adjusted from 96 to the image's own resolution.
    ''' </summary>
    Private Sub LoadSignatures(iSigOrder As Integer, SignerID As Integer, SignerType As Enums.SignerTypes)
        Dim b() As Byte = Nothing
        Dim sMsg As String = ""
        Dim Downloaded As Boolean = False
        Dim newSigDimX As Integer = 1
        Dim curXSig As Integer = CInt(curPage.Check.Image.Width - 75 - 1530)

        If iSigOrder = 1 And ckSet.UpperSig = False Then newSigDimX = 2

        If SignerType = Enums.SignerTypes.Employee Then
            Downloaded = lDT.DownloadObject(b, "Employees", "EmployeeID", "Signature", SignerID, sMsg)
        ElseIf SignerType = Enums.SignerTypes.ClientContact Then
            Downloaded = lDT.DownloadObject(b, "ClientContacts", "ClientContactID", "Signature", SignerID, sMsg)
        End If

        If Downloaded = True And Not b Is Nothing Then
            If b.Length > 0 Then
                Dim ms As New MemoryStream(b.Length)
                Dim ThumbnailCallback As System.Drawing.Image.GetThumbnailImageAbort = Nothing
                Dim newSigDimY As Integer = 0
                Dim newSigWidth As Integer = 0
                Dim bmp As Bitmap
                Dim NewSig As Bitmap
                Dim ar As Decimal = 1

                ms.Write(b, 0, b.Length)
                ms.Position = 0
                bmp = New Bitmap(ms)
                ar = bmp.Height / bmp.Width
                ' For example, a 600 × 150 image at 96 per inch has a ratio of 0.25. A check 2550
                ' wide gives a box 945 wide and a limit of 43 / 945, about 0.046, so the image is
                ' scaled by height to 43 high and 172 wide.
                If ar > (mMaxSigHeight * newSigDimX) / curXSig Then
                    'Scale based on height at 96 dpi
                    newSigDimY = CInt(((mMaxSigHeight * newSigDimX) * bmp.VerticalResolution) / 96)
                    newSigWidth = CInt(newSigDimY / ar)
                Else
                    newSigWidth = CInt((curXSig * bmp.HorizontalResolution) / 96)
                    newSigDimY = CInt(newSigWidth * ar)
                End If

                ' The image is resampled to the computed size, then copied into a new Bitmap for
                ' the signer field.
                NewSig = bmp.GetThumbnailImage(newSigWidth, newSigDimY, ThumbnailCallback, Nothing)

                Select Case iSigOrder
                    Case 1
                        FirstSigner = New Bitmap(NewSig)
                    Case 2
                        SecondSigner = New Bitmap(NewSig)
                End Select

                ms.Close()
                ms.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a column label to the text of one cell, and some cases accept two labels. Account,
    ''' Account Name and Cost Center run a lookup on each call, so each such cell costs a query both
    ''' when rows1 is filled and when widths are measured. Amounts are negated for vendor credits.
    ''' Amt Paid uses RemainingBalance when there is no payment and PaymentAmount otherwise. Client
    ''' Name takes the line item's client when the invoice's ClientID is -1. Unknown labels give an
    ''' empty string.
    ''' </summary>
    Private Function GetRowData(inv As APClasses.Invoice, ili As APClasses.InvoiceLineItem, str As String) As String
        Dim retval As String = ""
        Dim sScalarError As String = ""
        Dim sScalarValue As String = ""
        Dim sSQL As String = ""

        Select Case str
            Case "Invoice #"
                retval = inv.InvoiceNumber
            Case "Invoice Date"
                retval = inv.InvoiceDate.ToShortDateString
            Case "Code"
                retval = ili.VendorCode
            Case "Description", "GL Description"
                retval = ili.Description
            Case "Long Description"
                retval = ili.LongDescription
            Case "Account #", "GL Account #"
                sSQL = "EXEC GetAccountInfo " & AlmeVo.xNullFunctions.iNull(ili.ExpenseGLAccountID, 1, True) & ", 0"
                lDT.SelectScalarString(sSQL, sScalarValue, sScalarError)
                retval = sScalarValue
            Case "Account Name", "GL Account Name"
                sSQL = "EXEC GetAccountInfo " & AlmeVo.xNullFunctions.iNull(ili.ExpenseGLAccountID, 1, True) & ", 1"
                lDT.SelectScalarString(sSQL, sScalarValue, sScalarError)
                retval = sScalarValue
            Case "Cost Center"
                sSQL = "EXEC GetCostCenterName " & AlmeVo.xNullFunctions.iNull(ili.CostCenterID, 1, True)
                lDT.SelectScalarString(sSQL, sScalarValue, sScalarError)
                retval = sScalarValue
            Case "Invoice Amt"
                retval = FormatCurrency(ili.Amount * IIf(ili.VendorCredit = True, -1, 1))
            Case "Amt Paid"
                retval = FormatCurrency(If(curPayment Is Nothing, ili.RemainingBalance, ili.PaymentAmount) * IIf(ili.VendorCredit = True, -1, 1))
            Case "Client Name"
                If inv.ClientID = -1 Then
                    retval = ili.ClientName
                Else
                    retval = inv.ClientName
                End If
            Case "Vendor Account Number"
                retval = ili.VendorClientAccountNumber
            Case "Invoice Number"
                retval = inv.InvoiceNumber
            Case Else
                retval = ""
        End Select

        Return retval
    End Function

    ''' <summary>
    ''' Maps a header label to text from the current client, payee, date or check number. Payee Name
    ''' and Vendor Name both give the payee's name, and the Date case goes through the implicit
    ''' Date-to-String conversion of the current culture.
    ''' </summary>
    Private Function GetHeaderData(str As String) As String
        Dim retval As String = ""

        Select Case str
            Case "Client Name"
                retval = curClient.CheckName
            Case "Payee Name"
                retval = curPayee.PayeeName
            Case "Date"
                If curPayment Is Nothing Then
                    retval = CheckDate
                Else
                    retval = curPayment.PaymentDate
                End If
            Case "Check Number"
                retval = CheckNumber
            Case "Vendor Name"
                retval = curPayee.PayeeName
            Case Else
                retval = ""
        End Select

        Return retval
    End Function

    ''' <summary>
    ''' With Address2 set but no city, state, zip or country, Address1 and Address2 become the two
    ''' lines. Otherwise line one joins Address1 and Address2 with ", " and line two reads like
    ''' "Town, ST  12345". The country is added after two spaces unless it is one of the listed
    ''' United States names, compared in lower case.
    ''' </summary>
    Public Sub GetBankAddress(b As Common_Objects.Bank, ByRef addr1 As String, ByRef addr2 As String)
        If b.Address2 <> "" And b.City = "" And b.State = "" And b.Zip = "" And b.Country = "" Then
            addr1 = b.Address1
            addr2 = b.Address2
        Else
            addr1 = b.Address1 & IIf(b.Address1 <> "" And b.Address2 <> "", ", ", "") & b.Address2
            addr2 = b.City & IIf(b.City <> "" And b.State <> "", ", ", "") & b.State
            addr2 = addr2 & IIf(addr2 <> "" And b.Zip <> "", "  ", "") & b.Zip
            If b.Country <> "" And b.Country.ToLower <> "usa" And b.Country.ToLower <> "united states" And b.Country.ToLower <> "united states of america" Then
                addr2 = addr2 & IIf(addr2 <> "", "  ", "") & b.Country
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the payee named by the invoice's type and id. The last row wins, and no row leaves
    ''' curPayee Nothing, which GetCheckPages reports. Address fields come from the row, UnitNumber
    ''' only when that column exists. For Pharmacy payees a non-blank RemitAddress1 switches the
    ''' whole address to the remit fields.
    ''' </summary>
    Private Sub LoadPayee()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = "EXEC LoadPayee " & AlmeVo.xNullFunctions.iNull(curInvoice.PayeeType, 1, True) & "," & AlmeVo.xNullFunctions.iNull(curInvoice.PayeeID, 1, True)

        curPayee = Nothing
        lDT.SelectFill(sSQL, "P", ds, sMsg)
        If Not ds.Tables("P") Is Nothing Then
            For Each r As DataRow In ds.Tables("P").Rows
                curPayee = New APClasses.Payee(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                With curPayee
                    .PayeeName = AlmeVo.xNullFunctions.sNull(r("PayeeName"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    .PayeeID = curInvoice.PayeeID
                    .PayeeType = curInvoice.PayeeType
                    If .Address Is Nothing Then .Address = New Address
                    .Address.Address1 = AlmeVo.xNullFunctions.sNull(r("Address1"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    .Address.Address2 = AlmeVo.xNullFunctions.sNull(r("Address2"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    .Address.City = AlmeVo.xNullFunctions.sNull(r("City"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    .Address.State = AlmeVo.xNullFunctions.sNull(r("State"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    .Address.Zip = AlmeVo.xNullFunctions.sNull(r("Zip"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    .Address.Country = AlmeVo.xNullFunctions.sNull(r("Country"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)

                    If r.Table.Columns.Contains("UnitNumber") Then
                        .Address.UnitNumber = AlmeVo.xNullFunctions.sNull(r("UnitNumber"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                    End If

                    If .PayeeType = Enums.ObjectTypes.Pharmacy Then
                        If AlmeVo.xNullFunctions.sNull(r("RemitAddress1"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True) <> "" Then
                            .Address.Address1 = AlmeVo.xNullFunctions.sNull(r("RemitAddress1"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                            .Address.Address2 = AlmeVo.xNullFunctions.sNull(r("RemitAddress2"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                            .Address.City = AlmeVo.xNullFunctions.sNull(r("RemitCity"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                            .Address.State = AlmeVo.xNullFunctions.sNull(r("RemitState"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                            .Address.Zip = AlmeVo.xNullFunctions.sNull(r("RemitZip"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                            .Address.Country = AlmeVo.xNullFunctions.sNull(r("RemitCountry"), AlmeVo.Enums.DBNullReturnTypes.BlankString, True)
                        End If
                    End If
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks up the bank through the invoice's payment GL account and keeps the first row.
    ''' </summary>
    Private Sub LoadBank()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        ' curBank is cleared first, so no row leaves it Nothing and GetCheckPages reports it.
        ' LoadAccount keeps its previous object when no row comes back.
        curBank = Nothing

        sSQL = "EXEC LoadBankFromAccountID " & xNullFunctions.iNull(curInvoice.PaymentGLAccountID1, 1, True)
        lDT.SelectFill(sSQL, "C", ds, sMsg)
        For Each r As DataRow In ds.Tables("C").Rows
            curBank = New Common_Objects.Bank(r)
            Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' Uses the invoice's payment GL account; when several rows return, the last one is kept.
    ''' </summary>
    Private Sub LoadAccount()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadGLAccount " & xNullFunctions.iNull(curInvoice.PaymentGLAccountID1, 1, True)
        lDT.SelectFill(sSQL, "C", ds, sMsg)
        For Each r As DataRow In ds.Tables("C").Rows
            curAccount = New Common_Objects.Account(r, lDT.ConnectionString, lDT.URL, lDT.ConnectionType)
        Next
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' mUseOfficialAddress makes DrawCheck print the official address rather than the billing one;
    ''' mUseAbbreviatedStub gives one stub row per invoice.
    ''' </summary>
    Private mUseOfficialAddress As Boolean = False
    Private mUseAbbreviatedStub As Boolean = False
    ''' <summary>
    ''' Data object for every query and upload; its connection string, URL and type are also passed
    ''' to the payee, account and client objects built here.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer
    ''' <summary>
    ''' Uses the invoice's ClientID and the first row, and only when SelectFill reports success;
    ''' with no row, curClient keeps its previous object.
    ''' </summary>
    Private Sub LoadClient()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = "EXEC LoadClient " & xNullFunctions.iNull(curInvoice.ClientID, 1, True)

        If lDT.SelectFill(sSQL, "Client", ds, sMsg) Then
            For Each r As DataRow In ds.Tables("Client").Rows
                curClient = New Common_Objects.Client(r, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID, False)
                Exit Sub
            Next
        End If
    End Sub

    ''' <summary>
    ''' pd1's printer settings feed doc, and its printer name keys the stored adjustments; when it
    ''' is Nothing, pages are stored without printing.
    ''' </summary>
    Public WithEvents pd1 As PrintDialog
    ''' <summary>
    ''' Set after the first Dispose so resources are released once.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The data object, the MICR font and its font memory are released. Data object errors are ignored.
        If Not Me.disposedValue Then
            ' micrFont is released before pfc, whose family it uses, and the unmanaged font memory
            ' is freed only after the collection that reads it is disposed.
            If disposing Then
                Try
                    If lDT IsNot Nothing Then lDT.Dispose()
                Catch ex As Exception
                End Try
                If micrFont IsNot Nothing Then micrFont.Dispose()
                If pfc IsNot Nothing Then pfc.Dispose()
                For Each p As IntPtr In mFontMemory
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(p)
                Next
                mFontMemory.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
