' Takes one accounts-payable invoice through to a recorded payment: its live line items fill a
' grid with each line's remaining balance, the client's check layout supplies fonts and column
' lists, and a CheckPrinting instance renders check and stub pages for preview. Every change to an
' applied amount, the memo, the check date or the hover state over the date area runs LoadPayment
' again, which recomputes CheckAmount and rebuilds mCheckPages. The main button checks GL
' accounts, a non-negative net amount, overpayment, the closed period and the accrual posting
' date. It then either posts through PrintPaymentSilent, or shows the print dialog, posts through
' PostPayment and prints with retry prompts. LoadSilent and PrintPaymentSilent run the same steps
' without user interaction, and Invoice must be set before Load or LoadSilent because both read
' curInvoice at once.
Imports System.Drawing.Printing
Imports ControlsLib
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports APClasses
Imports SharedObjects
Imports AlmeVo
Imports Common_Objects
Imports CommonClasses
Imports APFunctions

Public Class frmPayment

    Private Const AP_PAYMENT_TYPES_BUTTON_TEXT As String = "Pay Invoice"
    ''' <summary>
    ''' Shown or returned both when the grid's net total fails validation and whenever PostPayment
    ''' returns False, since PostPayment only returns False for that reason.
    ''' </summary>
    Private Const NegativeNetPaymentMessage As String = "Payment applications cannot produce a negative check amount. Reduce the applied credit and try again."

    ''' <summary>
    ''' Must be assigned before the form loads or LoadSilent runs: LoadLineItems walks
    ''' curInvoice.LineItems, and LoadCheckSettings reads Invoice.ClientID.
    ''' </summary>
    Property Invoice() As APClasses.Invoice
        Set(ByVal value As APClasses.Invoice)
            curInvoice = value
        End Set
        Get
            Return curInvoice
        End Get
    End Property

    Private curInvoice As APClasses.Invoice
    Private curPayee As APClasses.Payee
    Private curBank As Bank
    Private curAccount As Account
    Private curPayment As APClasses.Payment

    ''' <summary>
    ''' Check and stub bitmaps that doc_PrintPage draws and btnSave_Click uploads as JPEG.
    ''' </summary>
    Private bmpCheck As Bitmap = Nothing
    Private bmpStub As Bitmap = Nothing
    ''' <summary>
    ''' Check number text. LoadSilent sets it, PrintPaymentSilent sets it from the payment type, and
    ''' the posted payment can replace it. PostPayment stores it only when it is numeric and stores
    ''' 0 otherwise.
    ''' </summary>
    Private mCheckNumber As String = ""
    Private mbManual As Boolean = False

    ''' <summary>
    ''' Net of the grid's Apply column, with credit lines subtracted. LoadPayment and
    ''' IsNetPaymentAmountFromGridValid both overwrite it.
    ''' </summary>
    Private CheckAmount As Decimal = 0
    Private CheckDate As Date = Today

    Private doc As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Base of the screen-to-image scale factor res / 87 used by the mouse handlers. doc_PrintPage
    ''' lowers it by the printer's MICR skew, so a skew of 4 gives 300 and a factor of about 3.45
    ''' instead of about 3.49.
    ''' </summary>
    Dim res As Integer = 304

    Private SQL As String = ""

    ''' <summary>
    ''' Holds the last row returned by LoadCheckSetting. Nothing means the client has no check
    ''' layout, and Load then closes the form.
    ''' </summary>
    Private ckSet As CheckSetting

    ''' <summary>
    ''' Defaults only; LoadCheckSettings replaces every one of these fonts with the ones from the
    ''' check setting.
    ''' </summary>
    Private fntClientName As New System.Drawing.Font("Arial", 12, FontStyle.Bold)
    Private fntClientPhone As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntClientAddress As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntCheckNumber As New System.Drawing.Font("OCRb", 18, FontStyle.Regular)
    Private fntDate As New System.Drawing.Font("Tahoma", 12, FontStyle.Regular)
    Private fntAddressee As New System.Drawing.Font("Tahoma", 16, FontStyle.Regular)
    Private fntAmount As New System.Drawing.Font("OCRb", 12, FontStyle.Bold)
    Private fntAmountText As New System.Drawing.Font("OCRb", 12, FontStyle.Bold)
    Private fntMailingAddress As New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
    Private fntMemo As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntHeader As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
    Private fntRows As New System.Drawing.Font("Arial", 8, FontStyle.Regular)

    ''' <summary>
    ''' Hidden lists filled from the check setting's header and row strings as name/checked pairs.
    ''' </summary>
    Dim clstTop As New CheckedListBox
    Dim clstColumns As New CheckedListBox

    ''' <summary>
    ''' Area of the date on the rendered check, in image coordinates, taken from
    ''' chkPrinting.DateRectangle. curRect equals rectDate while the pointer is over that area and
    ''' is an empty rectangle otherwise.
    ''' </summary>
    Private rectDate As Rectangle
    Private curRect As Rectangle

    ''' <summary>
    ''' Set by LoadPayee, LoadCheckSettings and LoadPayment when loading cannot go on; Load then
    ''' cancels the dialog instead of enabling editing.
    ''' </summary>
    Private bAbort As Boolean = False
    Private msgAbort As String = ""

    Private FirstSigner, SecondSigner As Bitmap
    Private mMaxSigHeight As Integer = 43

    ''' <summary>
    ''' CheckPage objects, each with Check and Stub images. curPageNumber is the 1-based stub page
    ''' shown in the preview, and LoadPayment resets it to 1.
    ''' </summary>
    Private mCheckPages As ArrayList
    Private curPageNumber As Integer = 1
    ''' <summary>
    ''' Shared renderer used to build the pages in LoadPayment and to print them in both posting
    ''' paths.
    ''' </summary>
    Dim chkPrinting As New CheckPrinting(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

    Private mPT As Enums.PaymentTypes = Enums.PaymentTypes.Undefined

    ''' <summary>
    ''' The button caption decides the click path in btnPrint_Click. "Post" or the Pay Invoice text
    ''' sends the payment through PrintPaymentSilent. CreditMemoApplied, OnLine, ManualCheck and
    ''' Undefined keep the designer's caption and so take the print-dialog path.
    ''' </summary>
    Sub New(ByVal u As Usr, ByVal pt As Enums.PaymentTypes)
        InitializeComponent()
        Me.Icon = Favicon

        gUsr = u
        mPT = pt

        Select Case mPT
            Case Enums.PaymentTypes.ACH
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.API
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.Cash
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CashiersCheck
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CentralDisbursing
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.MutualPay
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CreditCard
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CreditMemoApplied
            Case Enums.PaymentTypes.MoneyOrder
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.Check
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.OnLine
            Case Enums.PaymentTypes.PayPal
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.WireTransfer
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.ManualCheck
            Case Enums.PaymentTypes.Undefined
            Case Enums.PaymentTypes.Avid, Enums.PaymentTypes.Veltalix
                btnPrint.Text = AP_PAYMENT_TYPES_BUTTON_TEXT
        End Select

    End Sub

    ''' <summary>
    ''' Order matters here: the grid must be filled before LoadPayment sums it, and the check
    ''' setting must exist before the memo visibility and default text are set.
    ''' </summary>
    Private Sub frmPayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim eMsg As String = ""
        LoadLineItems()

        LoadCheckSettings()
        If ckSet Is Nothing Then
            MsgBox("No check configuration can be found for this client, please verify that setting in Client Info.", MsgBoxStyle.Information, gBrandName)
            ' Closing through btnClose sets DialogResult to Cancel, which ends the modal form.
            btnClose.PerformClick()
            Exit Sub
        End If
        lblMemo.Visible = ckSet.Memo
        txtMemo.Visible = ckSet.Memo
        If ckSet.Memo Then
            ' The memo defaults to the invoice number whenever the layout prints a memo.
            txtMemo.Text = "Invoice# " & sNull(curInvoice.InvoiceNumber, 0, True)
        Else
            txtMemo.Text = ""
        End If

        ' A failed page build is reported, but the form stays open without editing enabled or the
        ' print handler attached.
        If Not LoadPayment(eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        ' Applied amounts become editable and doc_PrintPage is attached only when nothing set
        ' bAbort during loading.
        If Not bAbort Then
            colApply.ReadOnly = False

            AddHandler doc.PrintPage, AddressOf doc_PrintPage
        Else
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Payment Aborted")

            DialogResult = DialogResult.Cancel

        End If
    End Sub

    ''' <summary>
    ''' Recomputes the net check amount from the grid, asks CheckPrinting for pages, and shows page
    ''' 1 of check and stub. Every edit, memo change, date change and hover change calls it again so
    ''' the preview matches what will print.
    ''' </summary>
    Private Function LoadPayment(ByRef eMsg As String) As Boolean

        CheckAmount = 0
        curPageNumber = 1

        For C As Integer = 0 To dgMain.Rows.Count - 1
            ' Lines flagged VendorCredit or ManualVendorCredit reduce the check. For example,
            ' applying 100 to a normal line and 30 to a credit line gives 70.
            If (CType(dgMain.Rows(C).Tag, InvoiceLineItem).VendorCredit Or CType(dgMain.Rows(C).Tag, InvoiceLineItem).ManualVendorCredit) Then
                CheckAmount -= decNull(dgMain.Rows(C).Cells(colApply.Name).Value, 0, True, Nothing)
            Else
                CheckAmount += decNull(dgMain.Rows(C).Cells(colApply.Name).Value, 0, True, Nothing)
            End If
        Next

        ' mCheckPages is read right after this call, so a True result must leave it filled. On
        ' False, eMsg carries the reason from GetCheckPages.
        If chkPrinting.GetCheckPages(curInvoice, CheckAmount, CheckDate, txtMemo.Text, dgMain.Rows, mCheckPages, eMsg) Then
            If mCheckPages.Count > 0 Then
                pbCheck.Image = CType(mCheckPages(0), CheckPage).Check.Image
                pbStub.Image = CType(mCheckPages(0), CheckPage).Stub.Image

                rectDate = chkPrinting.DateRectangle
            Else
                ' An empty page list counts as a failure: the form is marked aborted and a message
                ' names the cause.
                bAbort = True
                eMsg = "An error occurred while creating this payment.  The error was:  'GetCheckPages' returned no pages."
                Return False
            End If
        Else
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Entry point for paying without showing the form. It takes the check number and date from the
    ''' caller, marks the payment manual, and runs the same loading as Load, but returns errors
    ''' through erMsg instead of showing message boxes.
    ''' </summary>
    Public Function LoadSilent(ByVal CheckNumber As String, ByVal PaymentDate As Date, ByRef erMsg As String) As Boolean

        Dim chkPrinting As New CheckPrinting(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

        mCheckNumber = CheckNumber
        mbManual = True
        LoadLineItems()
        LoadCheckSettings()
        CheckAmount = 0
        CheckDate = PaymentDate

        If ckSet Is Nothing Then
            erMsg = "There is no check setting associated with this client, an invoice cannot be paid.  Please select a check setting in client info and resave this invoice."

            Return False
        Else


            lblMemo.Visible = ckSet.Memo
            txtMemo.Visible = ckSet.Memo
            If ckSet.Memo Then
                txtMemo.Text = "Invoice# " & curInvoice.InvoiceNumber
            Else
                txtMemo.Text = ""
            End If

            If Not LoadPayment(erMsg) Then
                Return False
            Else
                Return True
            End If

        End If
    End Function
    ''' <summary>
    ''' Builds the net total row by row through PaymentAmountFunctions.AddToPaymentTotal, passing
    ''' each line's VendorCredit flag so that function decides whether the amount adds or subtracts.
    ''' </summary>
    Private Function GetNetPaymentAmountFromGrid() As Decimal
        Dim netPaymentTotal As Decimal = 0
        For Each dgRow As DataGridViewRow In dgMain.Rows
            Dim InvoiceLineItem As InvoiceLineItem = CType(dgRow.Tag, InvoiceLineItem)
            netPaymentTotal = PaymentAmountFunctions.AddToPaymentTotal(netPaymentTotal, decNull(dgRow.Cells(colApply.Name).Value, 0, True, Nothing), InvoiceLineItem.VendorCredit)
        Next
        Return netPaymentTotal
    End Function
    ''' <summary>
    ''' Also stores the net total in CheckAmount; btnPrint_Click relies on this when it compares
    ''' CheckAmount with the expected total right after.
    ''' </summary>
    Private Function IsNetPaymentAmountFromGridValid() As Boolean
        CheckAmount = GetNetPaymentAmountFromGrid()
        Return PaymentAmountFunctions.IsNetPaymentAmountValid(CheckAmount)
    End Function
    ''' <summary>
    ''' Posts a payment without a print dialog. It validates the net amount, turns the payment type
    ''' into the text stored as the check number, posts, and then hands the pages to CheckPrinting
    ''' with no printer dialog. Any exception becomes erMsg and a False result.
    ''' </summary>
    Public Function PrintPaymentSilent(ByVal CheckNumberSTR As String, pt As Enums.PaymentTypes, ByRef erMsg As String) As Boolean

        Try
            If Not IsNetPaymentAmountFromGridValid() Then
                erMsg = NegativeNetPaymentMessage
                Return False
            End If

            Dim Print As Boolean = True
            Dim bPrinted As Boolean = True

            Select Case pt
                Case Enums.PaymentTypes.ACH

                    mCheckNumber = "ACH"

                Case Enums.PaymentTypes.API

                    mCheckNumber = "API"

                Case Enums.PaymentTypes.Cash

                    mCheckNumber = "Cash"

                Case Enums.PaymentTypes.CashiersCheck

                    mCheckNumber = "Cashier Check"

                Case Enums.PaymentTypes.CentralDisbursing

                    ' Central Disbursing and Mutual Pay post with an empty check number, which
                    ' PostPayment stores as 0.
                    mCheckNumber = ""

                Case Enums.PaymentTypes.MutualPay
                    mCheckNumber = ""

                Case Enums.PaymentTypes.CreditCard

                    mCheckNumber = "Credit Card"

                Case Enums.PaymentTypes.CreditMemoApplied

                    mCheckNumber = "Credit Memo Applied"

                Case Enums.PaymentTypes.ManualCheck

                    ' Manual check numbers are left-padded to six digits: "42" becomes "00000042"
                    ' and then keeps its last six characters, "000042". Values of six or more
                    ' characters pass through unchanged.
                    Dim val As String = CheckNumberSTR
                    Dim formattedVal As String = ""

                    If val.ToString.Length < 6 Then
                        formattedVal = "000000" + val.ToString
                        formattedVal = formattedVal.Substring(formattedVal.Length - 6)
                    Else
                        formattedVal = val.ToString
                    End If

                    mCheckNumber = formattedVal

                Case Enums.PaymentTypes.MoneyOrder

                    mCheckNumber = "Money Order"

                Case Enums.PaymentTypes.OnLine

                    mCheckNumber = "On-Line"

                Case Enums.PaymentTypes.PayPal

                    mCheckNumber = "PayPal"

                Case Enums.PaymentTypes.Check

                    ' Check ignores the CheckNumberSTR argument and pads the number already held
                    ' in mCheckNumber, for example from LoadSilent.
                    Dim val As String = mCheckNumber.ToString
                    Dim formattedVal As String = ""

                    If val.ToString.Length < 6 Then
                        formattedVal = "000000" + val.ToString
                        formattedVal = formattedVal.Substring(formattedVal.Length - 6)
                    Else
                        formattedVal = val.ToString
                    End If

                    mCheckNumber = formattedVal

                Case Enums.PaymentTypes.WireTransfer

                    mCheckNumber = "Wire Transfer"

                ' Avid and Veltalix post as unprinted. Print is passed to PostPayment as its
                ' Manual argument.
                Case Enums.PaymentTypes.Avid, Enums.PaymentTypes.Veltalix
                    Print = False
                    bPrinted = False
            End Select


            ' PostPayment returns False only when the grid's net amount is invalid, so that
            ' message is the one reported.
            If Not PostPayment(bPrinted, Print, pt) Then
                erMsg = NegativeNetPaymentMessage
                Return False
            End If

            ' For these types the number assigned when the payment was saved replaces the
            ' provisional one before the pages are printed.
            If pt = Enums.PaymentTypes.Check OrElse pt = Enums.PaymentTypes.Veltalix OrElse pt = Enums.PaymentTypes.Avid Then
                mCheckNumber = curPayment.PostedCheckNumber
            End If

            chkPrinting.PrintCheckPages(mCheckPages, mCheckNumber, CheckDate, CheckAmount, txtMemo.Text,
                                        curPayment.PaymentID, Nothing)


        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Fills curPayee from the LoadPayee procedure; if several rows come back, the last one wins.
    ''' For vendors, a non-blank RemitAddress1 replaces every address field with the remit values.
    ''' UnitNumber is read only when the result set has that column.
    ''' </summary>
    Private Sub LoadPayee()

        Dim DS As New DataSet()
        Dim eMsg As String = ""

        SQL = "EXEC LoadPayee " & iNull(curInvoice.PayeeType, 1, True) & "," & iNull(curInvoice.PayeeID, 1, True)
        DT.SelectFill(SQL, "P", DS, eMsg)

        For Each dr As DataRow In DS.Tables("P").Rows
            curPayee = New Payee(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

            With curPayee

                .PayeeName = sNull(dr("PayeeName"), 0, True)
                .PayeeID = curInvoice.PayeeID
                .PayeeType = curInvoice.PayeeType
                If .Address Is Nothing Then .Address = New Address
                .Address.Address1 = sNull(dr("Address1"), 0, True)
                .Address.Address2 = sNull(dr("Address2"), 0, True)
                .Address.City = sNull(dr("City"), 0, True)
                .Address.State = sNull(dr("State"), 0, True)
                .Address.Zip = sNull(dr("Zip"), 0, True)
                .Address.Country = sNull(dr("Country"), 0, True)
                If dr.Table.Columns.Contains("UnitNumber") Then
                    .Address.UnitNumber = sNull(dr("UnitNumber"), 0, True)
                End If

                If .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor Then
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

        ' No rows leave curPayee empty, which is flagged as an abort with a message.
        If curPayee Is Nothing Then
            bAbort = True
            msgAbort = "No Payee selected or Payee failed to load."
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the invoice's non-deleted lines, looking up the account name, the
    ''' cost center name and the amount already applied for each one. The applied amount overwrites
    ''' LI.AmountApplied, and the Apply column defaults to the full remaining balance. For example,
    ''' an amount of 500 with 200 applied shows a balance due and an Apply value of 300.
    ''' </summary>
    Private Sub LoadLineItems()

        dgMain.Rows.Clear()
        For Each LI As InvoiceLineItem In curInvoice.LineItems
            If LI.State <> AlmeVo.Enums.ObjectStates.Deleted Then
                Dim DGRow As New DataGridViewRow
                Dim ExpAcct As String = ""
                Dim CC As String = ""

                Dim eMsg As String = ""

                SQL = "EXEC GetAccountName " & iNull(LI.ExpenseGLAccountID, 1, True)
                DT.SelectScalarString(SQL, ExpAcct, eMsg)

                SQL = "EXEC GetCostCenterName " & iNull(LI.CostCenterID, 1, True)
                DT.SelectScalarString(SQL, CC, eMsg)

                SQL = "EXEC GetAppliedPaymentsAP " & iNull(LI.LineItemID, 1, True)
                DT.SelectScalarObject(SQL, LI.AmountApplied, "sng", eMsg)

                With DGRow

                    ' The line item rides on the row's Tag; the totals, posting and the edit
                    ' handler all cast it back from there.
                    .Tag = LI
                    LI.PaymentAmount = LI.Amount - LI.AmountApplied

                    .CreateCells(dgMain, LI.VendorCode, LI.Description, ExpAcct, CC, _
                    FormatCurrency(LI.Amount), FormatCurrency(LI.Amount - LI.AmountApplied), FormatCurrency(LI.Amount - LI.AmountApplied))

                    ' Credit lines are shown in red so they can be told apart from the lines they
                    ' are subtracted from.
                    If LI.VendorCredit Then .DefaultCellStyle.ForeColor = Color.Red
                    dgMain.Rows.Add(DGRow)

                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' Loads the client's check layout; if several rows come back, the last one becomes ckSet. It
    ''' then rebuilds every print font from the stored name, size and style, and parses the header
    ''' and row column lists. An exception only sets bAbort and leaves ckSet as it was.
    ''' </summary>
    Private Sub LoadCheckSettings()

        Dim DS As New DataSet()
        Dim eMsg As String = ""

        Try
            SQL = "EXEC LoadCheckSetting " & iNull(Invoice.ClientID, 1, True)
            DT.SelectFill(SQL, "CS", DS, eMsg)
            For Each dr As DataRow In DS.Tables("CS").Rows
                ckSet = New CheckSetting(dr, DT)
            Next

            If Not ckSet Is Nothing Then

                With ckSet

                    fntClientName = New Font(.ClientNameFontName, .ClientNameFontSize, CType(.ClientNameFontStyle, System.Drawing.FontStyle))
                    fntClientPhone = New Font(.ClientPhoneFontName, .ClientPhoneFontSize, CType(.ClientPhoneFontStyle, System.Drawing.FontStyle))
                    fntClientAddress = New Font(.ClientAddressFontName, .ClientAddressFontSize, CType(.ClientAddressFontStyle, System.Drawing.FontStyle))
                    fntCheckNumber = New Font(.CheckNumberFontName, .CheckNumberFontSize, CType(.CheckNumberFontStyle, System.Drawing.FontStyle))
                    fntDate = New Font(.DateFontName, .DateFontSize, CType(.DateFontStyle, System.Drawing.FontStyle))
                    fntAddressee = New Font(.AddresseeFontName, .AddresseeFontSize, CType(.AddresseeFontStyle, System.Drawing.FontStyle))
                    fntAmount = New Font(.AmountFontName, .AmountFontSize, CType(.AmountFontStyle, System.Drawing.FontStyle))
                    fntAmountText = New Font(.AmountTextFontName, .AmountTextFontSize, CType(.AmountTextFontStyle, System.Drawing.FontStyle))
                    fntMailingAddress = New Font(.MailingAddressFontName, .MailingAddressFontSize, CType(.MailingAddressFontStyle, System.Drawing.FontStyle))
                    fntMemo = New Font(.MemoFontName, .MemoFontSize, CType(.MemoFontStyle, System.Drawing.FontStyle))

                    fntHeader = New Font(.HeaderFontName, .HeaderFontSize, CType(.HeaderFontStyle, System.Drawing.FontStyle))
                    fntRows = New Font(.RowsFontName, .RowsFontSize, CType(.RowsFontStyle, System.Drawing.FontStyle))

                    LoadHeaders(.Headers)
                    LoadRows(.Rows)

                End With

                bAbort = False

            Else ' no check to be paid, they must have a defined template to pull from
                msgAbort = "You must first set up at default check layout."
                bAbort = True

            End If
        Catch ex As Exception
            bAbort = True
        End Try
    End Sub
    ''' <summary>
    ''' Parses a string such as "Date:True|Amount:False" into list items named by the part before
    ''' the colon, with the part after it passed through bNull as the checked state. Entries that do
    ''' not split into exactly two parts are skipped, and an empty string leaves the list untouched.
    ''' </summary>
    Private Sub LoadHeaders(ByVal str As String)
        If str <> "" Then
            Dim cols As String() = str.Split(New Char() {"|"c})
            clstTop.Items.Clear()
            For i As Integer = 0 To cols.Length - 1
                Dim pair As String() = cols(i).Split(New Char() {":"c})
                If pair.Length = 2 Then clstTop.Items.Add(pair(0), bNull(pair(1), 0, True))
            Next
        End If
    End Sub
    Private Sub LoadRows(ByVal str As String)
        If str <> "" Then
            Dim cols As String() = str.Split(New Char() {"|"c})
            clstColumns.Items.Clear()
            For i As Integer = 0 To cols.Length - 1
                Dim pair As String() = cols(i).Split(New Char() {":"c})
                If pair.Length = 2 Then clstColumns.Items.Add(pair(0), bNull(pair(1), 0, True))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Places one check and two stubs on the printed page according to ckSet.Position. Position 0
    ''' puts the check at the top, with stubs at 368 and at StubsY. Position 1 puts a stub at the
    ''' top, the check at 368 and a stub at StubsY. Position 2 puts stubs at the top and at 368, and
    ''' the check at StubsY. Any other value leaves all offsets at 0.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim LeftX As Integer = 0
        Dim TopY As Integer = 368
        ' For example, a check bitmap 900 pixels high gives 1100 - 300 = 800.
        Dim StubsY As Integer = 1100 - bmpCheck.Height / 3
        Dim CheckX As Integer = -3
        Dim CheckY As Integer
        Dim AdjUpDown As Integer = 0
        Dim AdjRightLeft As Integer = 0
        Dim AdjMICRSkew As Integer = 0
        Dim DS As New DataSet
        Dim eMsg As String = ""

        Dim StubX As Integer = 0
        Dim StubY As Integer = 0

        If ckSet.Position = 0 Then
            CheckY = LeftX
            StubX = TopY
            StubY = StubsY

        ElseIf ckSet.Position = 1 Then
            StubX = LeftX
            CheckY = TopY
            StubY = StubsY

        ElseIf ckSet.Position = 2 Then
            StubX = LeftX
            StubY = TopY
            CheckY = StubsY

        End If

        ' Per-printer calibration is looked up by document type and the name of the printer chosen
        ' in pd1; if several rows come back, the last one wins.
        SQL = String.Format("EXEC GetPrinterAdjustments {0:d},", Enums.PrinterSettingsDocTypes.CheckSetting) &
                sNull(pd1.PrinterSettings.PrinterName, 1, True)
        DT.SelectFill(SQL, "PS", DS, eMsg)
        For Each dr As DataRow In DS.Tables("PS").Rows
            AdjUpDown = iNull(dr("AdjUpDown"), 0, True)
            AdjRightLeft = iNull(dr("AdjRightLeft"), 0, True)
            AdjMICRSkew = iNull(dr("AdjMICRSkew"), 0, True)
        Next

        ' A MICR skew changes res and rebuilds the pages before they are drawn.
        If AdjMICRSkew <> 0 Then
            res = 304 - AdjMICRSkew
            LoadPayment("")
        End If

        ' Adjustments are scaled by 1.25 and rounded back to whole numbers when stored. For
        ' example, AdjUpDown = 3 moves the check and both stubs up by 4, since 3.75 rounds to 4.
        CheckX += AdjRightLeft * 1.25
        CheckY -= AdjUpDown * 1.25
        StubX -= AdjUpDown * 1.25
        StubY -= AdjUpDown * 1.25

        ' Width and height in pixels divided by the image DPI and multiplied by 100 give
        ' hundredths of an inch, the default printing unit. For example, 2550 pixels at 300 DPI
        ' draw 850 units wide.
        e.Graphics.DrawImage(bmpCheck, CheckX, CheckY, bmpCheck.Width * 100.0F / bmpCheck.HorizontalResolution, bmpCheck.Height * 100.0F / bmpCheck.VerticalResolution)
        Dim stubSize As New Drawing.SizeF(bmpStub.Width * 100.0F / bmpStub.HorizontalResolution, bmpStub.Height * 100.0F / bmpStub.VerticalResolution)
        ' The same stub image is drawn twice, with StubX and StubY both used as vertical
        ' positions.
        e.Graphics.DrawImage(bmpStub, CheckX, StubX, stubSize.Width, stubSize.Height)
        e.Graphics.DrawImage(bmpStub, CheckX, StubY, stubSize.Width, stubSize.Height)


    End Sub

    ''' <summary>
    ''' Stops if any line lacks an expense GL account or the grid's net is invalid. It asks for
    ''' confirmation when the payment exceeds the open balance, and enforces the closed-period rule
    ''' and, for accrual invoices, a check date on or after the posting date. It then posts through
    ''' the silent path or through the print dialog.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Try
            Dim expectedTotal As Decimal = 0
            ' Expected total is the open balance with credits subtracted. For example, lines with
            ' 300 and a credit of 50 still open give 250; applying 300 and 0 in the grid gives a
            ' CheckAmount of 300, so the overpayment question appears.
            For Each LI As InvoiceLineItem In curInvoice.LineItems
                If LI.VendorCredit Then
                    expectedTotal -= LI.Amount - LI.AmountApplied
                Else
                    expectedTotal += LI.Amount - LI.AmountApplied
                End If
                If LI.ExpenseGLAccountID = 0 Then
                    MsgBox("You can not pay this invoice until you define an expense GL account for all line items.", MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            Next

            If Not IsNetPaymentAmountFromGridValid() Then
                MsgBox(NegativeNetPaymentMessage, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            If CheckAmount > expectedTotal Then
                If MsgBox(
                        "The amount of this payment will result in an overpayment of the current invoice.  Do you wish to continue?",
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try


        ' When the period is closed for AP postings, ClosedPeriodMsgBox decides whether to go on;
        ' a False result cancels the dialog.
        If Not CCSettings.AllowPostingToThisPeriod(curInvoice.ClientID, Enums.ClosingTypes.AP, CheckDate) Then
            If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                MsgBox("Payment Canceled", MsgBoxStyle.Information, gBrandName)
                DialogResult = DialogResult.Cancel
                Exit Sub
            End If
        End If

        If Not curInvoice Is Nothing Then
            If curInvoice.APBasis = Enums.AccountingBasis.Accrual AndAlso curInvoice.PostingDate > CheckDate Then
                MsgBox("Payment Date " & CheckDate.ToShortDateString & " cannot be prior to Invoice posting date " & curInvoice.PostingDate.ToShortDateString & ", please adjust payment date acccordingly.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
        End If
        ' The "Post" and Pay Invoice captions map the payment type to a label for
        ' PrintPaymentSilent. Types not listed, such as Check, pass an empty string, and
        ' PrintPaymentSilent then uses mCheckNumber for Check.
        If btnPrint.Text = "Post" OrElse btnPrint.Text.Equals(AP_PAYMENT_TYPES_BUTTON_TEXT) Then
            Dim chkNumber As String = ""
            Select Case mPT
                Case Enums.PaymentTypes.ACH
                    chkNumber = "ACH"
                Case Enums.PaymentTypes.API
                    chkNumber = "API"
                Case Enums.PaymentTypes.Cash
                    chkNumber = "Cash"
                Case Enums.PaymentTypes.CashiersCheck
                    chkNumber = "Cashier Check"
                Case Enums.PaymentTypes.CentralDisbursing
                    chkNumber = "Central Disbursing"
                Case Enums.PaymentTypes.MutualPay
                    chkNumber = "Mutual Pay"
                Case Enums.PaymentTypes.CreditCard
                    chkNumber = "Credit Card"
                Case Enums.PaymentTypes.MoneyOrder
                    chkNumber = "Money Order"
                Case Enums.PaymentTypes.PayPal
                    chkNumber = "PayPal"
                Case Enums.PaymentTypes.WireTransfer
                    chkNumber = "Wire Transfer"
                Case Enums.PaymentTypes.Veltalix
                    chkNumber = "Veltalix"
                Case Enums.PaymentTypes.Avid
                    chkNumber = "Avid"
            End Select
            Dim erMsg As String = ""
            If Not PrintPaymentSilent(chkNumber, mPT, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        Else

            ' Print path: the payment is posted as printed before any printing is attempted, so a
            ' failed print does not undo the posting.
            If pd1.ShowDialog = Windows.Forms.DialogResult.OK Then

                Dim printTryAgain As Boolean = True

                If Not PostPayment(True) Then
                    MsgBox(NegativeNetPaymentMessage, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                Dim printError As Boolean

                ' When saving gave the payment a different number than the one shown, the pages
                ' are printed with the posted number.
                If Not curPayment.IsCheckNumberSame() Then

                    Dim val As String = curPayment.PostedCheckNumber
                    Dim formattedVal As String = ""

                    If val.ToString.Length < 6 Then
                        formattedVal = "000000" + val.ToString
                        formattedVal = formattedVal.Substring(formattedVal.Length - 6)
                    Else
                        formattedVal = val.ToString
                    End If

                    mCheckNumber = val

                End If

                printError = False

                ' Each pass prints all pages to pd1, then asks whether the check came out right.
                ' An exception or a reprint request loops again, and a reprint reopens the print
                ' dialog first; only a "No" to reprinting or a "Yes" to printed properly ends the
                ' loop.
                While printTryAgain
                    Try
                        printError = False
                        chkPrinting.PrintCheckPages(mCheckPages, mCheckNumber, CheckDate, CheckAmount, txtMemo.Text, curPayment.PaymentID, pd1)
                        printTryAgain = True

                    Catch ex As Exception

                        printError = True
                        If MsgBox("There was an error in this process, would you like to reprint?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, gBrandName) = MsgBoxResult.No Then
                            printTryAgain = False
                        End If

                    End Try

                    If Not printError Then
                        If MsgBox("Did the check print properly?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                  gBrandName) = MsgBoxResult.No Then
                            If MsgBox("Would you like to reprint the check now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                      gBrandName) = MsgBoxResult.No Then
                                printTryAgain = False
                            Else
                                pd1.ShowDialog()
                            End If

                        Else
                            printTryAgain = False
                        End If

                    End If

                End While

            End If
        End If

    End Sub
    ''' <summary>
    ''' Marks the invoice paid and saves it, builds a Payment from the invoice, the payee and the
    ''' form state, copies each row's Apply value onto its line item, saves the payment and closes
    ''' the form. It returns False only when the net amount fails validation, before anything is
    ''' saved.
    ''' </summary>
    Private Function PostPayment(ByVal bPrinted As Boolean, Optional ByVal Manual As Boolean = False, Optional ByVal PT As Enums.PaymentTypes = Enums.PaymentTypes.Undefined) As Boolean

        If Not IsNetPaymentAmountFromGridValid() Then
            Return False
        End If

        Dim eMsg As String = ""

        With curInvoice
            .NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Paid)
            .Save(eMsg)
        End With

        ' A Check payment is never flagged manual, whatever the caller passed.
        If PT = Enums.PaymentTypes.Check Then Manual = False

        curPayment = New Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, Manual, PT)
        ' The payee is loaded on first use only, since posting needs its name, ID and address.
        If curPayee Is Nothing Then LoadPayee()

        With curPayment
            .Amount = CheckAmount
            ' Non-numeric labels such as "ACH" are stored as 0, while "000042" is stored as a
            ' number.
            If IsNumeric(mCheckNumber) Then .CheckNumber = mCheckNumber Else .CheckNumber = 0
            .ClientID = curInvoice.ClientID
            .Invoices.Add(curInvoice)
            .Memo = txtMemo.Text
            .PayeeAddress = curPayee.Address
            .PayeeID = curPayee.PayeeID
            .PayeeName = curPayee.PayeeName
            .PayeeType = curPayee.PayeeType
            .PaymentDate = CheckDate
            .PaymentGLAccountID1 = curInvoice.PaymentGLAccountID1
            .PaymentCCID = curInvoice.PaymentCCID
            .APBasis = curInvoice.APBasis

            .Printed = bPrinted

            ' The grid's Apply values are written back to the line items held by the invoice
            ' before the payment is saved with that invoice attached.
            For Each dgRow As DataGridViewRow In dgMain.Rows
                CType(dgRow.Tag, InvoiceLineItem).PaymentAmount = decNull(dgRow.Cells(colApply.Name).Value, 0, True, Nothing)
            Next

            .Save(DT, eMsg)
        End With

        ' Posting closes the form through btnClose, so callers receive DialogResult.Cancel even
        ' after a successful post.
        btnClose.PerformClick()

        Return True

    End Function

    ''' <summary>
    ''' Same steps as PostPayment, except that it reports an invalid amount with a message box. It
    ''' also takes the payment type as an Integer and does not force Check to non-manual, load the
    ''' payee or close the form. It copies the raw cell values onto the line items.
    ''' </summary>
    Private Sub PostPaymentCreditMemo(ByVal bPrinted As Boolean, Optional ByVal Manual As Boolean = False, Optional ByVal PT As Integer = 0)

        If Not IsNetPaymentAmountFromGridValid() Then
            MsgBox(NegativeNetPaymentMessage, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If


        Dim eMsg As String = ""

        With curInvoice
            .NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Paid)
            .Save(eMsg)
        End With

        curPayment = New Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, Manual, CType(PT, Enums.PaymentTypes))

        With curPayment
            .Amount = CheckAmount
            If IsNumeric(mCheckNumber) Then .CheckNumber = mCheckNumber Else .CheckNumber = 0
            .ClientID = curInvoice.ClientID
            .Invoices.Add(curInvoice)
            .Memo = txtMemo.Text
            .PayeeAddress = curPayee.Address
            .PayeeID = curPayee.PayeeID
            .PayeeName = curPayee.PayeeName
            .PayeeType = curPayee.PayeeType
            .PaymentDate = CheckDate
            .PaymentGLAccountID1 = curInvoice.PaymentGLAccountID1
            .PaymentCCID = curInvoice.PaymentCCID
            .APBasis = curInvoice.APBasis

            .Printed = bPrinted

            For Each dgRow As DataGridViewRow In dgMain.Rows
                CType(dgRow.Tag, InvoiceLineItem).PaymentAmount = dgRow.Cells(colApply.Name).Value
            Next

            .Save(DT, eMsg)
        End With

    End Sub

    ''' <summary>
    ''' After an Apply edit, the value is clamped by ClampApplicationAmount against the row's
    ''' balance due, stored on the line item, and redisplayed as currency. The total is then
    ''' recomputed and the preview rebuilt.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit

        If e.ColumnIndex = colApply.Index Then
            Dim editedAmount As Decimal = decNull(dgMain.Rows(e.RowIndex).Cells(colApply.Index).Value, 0, True, Nothing)
            Dim remainingBalance As Decimal = decNull(dgMain.Rows(e.RowIndex).Cells(colBalanceDue.Index).Value, 0, True, Nothing)
            dgMain.Rows(e.RowIndex).Cells(colApply.Index).Value = PaymentAmountFunctions.ClampApplicationAmount(editedAmount, remainingBalance)
            CType(dgMain.Rows(e.RowIndex).Tag, APClasses.InvoiceLineItem).PaymentAmount = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value =
                FormatCurrency(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            CheckAmount = GetNetPaymentAmountFromGrid()
            Dim eMsg As String = ""
            LoadPayment(eMsg)
        End If

    End Sub

    ''' <summary>
    ''' The memo is part of the rendered check, so leaving the box rebuilds the pages.
    ''' </summary>
    Private Sub txtMemo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMemo.Leave
        Dim eMsg As String = ""
        LoadPayment(eMsg)
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        DialogResult = DialogResult.Cancel

    End Sub
    ''' <summary>
    ''' The leading space in the captions is part of the compared text. The page arrows appear only
    ''' for multi-page stubs and start with Left disabled, as if page 1 were showing.
    ''' </summary>
    Private Sub btnShowStub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowStub.Click

        If btnShowStub.Text = " Show Stub" Then
            btnShowStub.Text = " Show Check"
            pbStub.Visible = True
            pbCheck.Visible = False
            btnShowStub.ImageIndex = 5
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
    ''' Mouse coordinates are scaled by res / 87 into image coordinates. With res = 304 the factor
    ''' is about 3.49, so a click at (100, 20) tests the point (349, 69.9). The click counts only
    ''' while MouseMove has marked the date area as hovered.
    ''' </summary>
    Private Sub pbCheck_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCheck.MouseClick

        Dim scaleFactor As Decimal = res / 87

        If rectDate.Contains(e.X * scaleFactor, e.Y * scaleFactor) And curRect = rectDate Then

            Dim calDate As New frmCalendar
            Dim eMsg As String = ""

            ' Places the calendar next to the date area, using the form position, the picture box
            ' offset and the date rectangle scaled back to screen units.
            calDate.Location = New Point(Left + pbCheck.Left + 2475 / scaleFactor - calDate.Width + 5, Top + pbCheck.Top + rectDate.Bottom / scaleFactor + 21)

            If calDate.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' When APBasis is 1, a date before the invoice's GL posting date is refused;
                ' otherwise the new date is kept and the pages are rebuilt with it.
                If calDate.calMain.SelectionStart < curInvoice.PostingDate And curInvoice.APBasis = 1 Then

                    MsgBox("Check date cannot be prior to invoice general ledger posting date.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub

                Else
                    CheckDate = calDate.calMain.SelectionRange.Start
                    LoadPayment(eMsg)

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Tracks whether the pointer is over the date area and rebuilds the preview only when that
    ''' state changes, not on every move.
    ''' </summary>
    Private Sub pbCheck_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCheck.MouseMove

        Dim r As Rectangle
        Dim scaleFactor As Decimal = res / 87

        If rectDate.Contains(e.X * scaleFactor, e.Y * scaleFactor) Then

            r = rectDate

        End If

        ' And binds tighter than Or, so the rebuild runs whenever r differs from curRect.
        If r = New Rectangle(0, 0, 0, 0) And Not curRect = New Rectangle(0, 0, 0, 0) Or Not r = curRect Then
            Dim eMsg As String = ""

            curRect = r
            LoadPayment(eMsg)

        End If

    End Sub
    ''' <summary>
    ''' Posts the payment as unprinted, refreshes the number if saving changed it, and then stores
    ''' JPEG copies of the check and stub images in the CheckImage and StubImage columns of the
    ''' payment's Payments row.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not PostPayment(False) Then
            MsgBox(NegativeNetPaymentMessage, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        If Not curPayment.IsCheckNumberSame() Then

            Dim val As String = curPayment.PostedCheckNumber
            Dim formattedVal As String = ""

            If val.ToString.Length < 6 Then
                formattedVal = "000000" + val.ToString
                formattedVal = formattedVal.Substring(formattedVal.Length - 6)
            Else
                formattedVal = val.ToString
            End If

            mCheckNumber = val

            LoadPayment("")

        End If

        Dim ba() As Byte
        Dim eMsg As String = ""
        Dim ms As IO.MemoryStream

        'Upload Check Image

        ms = New IO.MemoryStream
        ' A new Bitmap copy of the check image is encoded as JPEG into memory, and the resulting
        ' bytes are what gets uploaded.
        Dim checkBitmap As New Bitmap(bmpCheck)
        checkBitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
        ba = ms.ToArray
        ms.Close()

        DT.UploadObject(ba, "Payments", "PaymentID", "CheckImage", curPayment.PaymentID, eMsg)
        ba = Nothing

        'Upload Stub Image

        ms = New IO.MemoryStream
        Dim stubBitmap As New Bitmap(bmpStub)
        stubBitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
        ba = ms.ToArray
        ms.Close()

        DT.UploadObject(ba, "Payments", "PaymentID", "StubImage", curPayment.PaymentID, eMsg)

    End Sub

    ''' <summary>
    ''' Steps back through the stub pages, stopping at page 1 and disabling Left there.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If curPageNumber > 1 Then
            curPageNumber -= 1
            ShowCurrentStubPage()
            btnLeft.Enabled = curPageNumber > 1
            btnRight.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Steps forward, stopping at the last page and disabling Right there.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If curPageNumber < mCheckPages.Count Then
            curPageNumber += 1
            ShowCurrentStubPage()
            btnRight.Enabled = curPageNumber < mCheckPages.Count
            btnLeft.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' curPageNumber is 1-based, so page 1 is list index 0.
    ''' </summary>
    Private Sub ShowCurrentStubPage()
        pbStub.Image = CType(mCheckPages(curPageNumber - 1), CheckPage).Stub.Image
        pbStub.Refresh()
    End Sub

    Private Sub frmPayment_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
