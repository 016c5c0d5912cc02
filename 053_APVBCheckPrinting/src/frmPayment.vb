' Shows an invoice's open line items in a grid, lets the user set how much to apply to each,
' previews the check and stub pages, then posts the payment through the AP application layer and
' prints those pages. The load path runs LoadLineItems, then LoadCheckSettings, then LoadPayment,
' which sums the grid and asks CheckPrinting for the pages. Edits to an applied amount, the memo
' or the check date run LoadPayment again, so the preview stays in step with CheckAmount,
' CheckDate and txtMemo. The Print button, or LoadSilent followed by PrintPaymentSilent, builds
' the payment from the grid rows with GetNewPayment. PostPayment then posts it with an optional
' validation override, the pages are printed and a posted event carries the GL transaction. Grid
' rows are tagged with their InvoiceLineItem, and PaymentAmount on that item is what the posted
' payment applies.
Imports APClasses
Imports APFunctions
Imports APApplicationLayer
Imports CommonObjects
Imports CaliberData
Imports APEmptyClasses

Imports Abstracts.General
Imports Abstracts.Extensions
Imports Abstracts.AP

Imports Caliber.Exceptions
Imports Caliber.Models.General
Imports Caliber.Models.Extensions
Imports Caliber.Models.Extensions.ISO

Imports SharedObjects
Imports AlmeVo

Imports ControlsLib
Imports EventFactory
Imports DevExpress.XtraEditors

Public Class frmPayment
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Source of the line items, the client whose check setting is loaded and the invoice number
    ''' used in the default memo.
    ''' </summary>
    Dim curInvoice As APClasses.Invoice
    Dim curPayee As APClasses.Payee
    Dim curBank As Common_Objects.Bank
    Dim curAccount As Common_Objects.Account
    Dim bmpCheck As Bitmap = Nothing
    Dim bmpStub As Bitmap = Nothing
    ''' <summary>
    ''' Holds either zero-padded digits or a label such as "ACH"; GetNewPayment stores it as the
    ''' numeric check number, and labels become 0 there.
    ''' </summary>
    Dim mCheckNumber As String = ""
    Dim mbManual As Boolean = False
    Dim CheckAmount As Decimal = 0.00
    Dim CheckDate As Date = Today
    Dim doc As New System.Drawing.Printing.PrintDocument()
    ''' <summary>
    ''' Scale base for the mouse handlers: res / 87 converts picture box pixels to the coordinates
    ''' of rectDate, about 3.49 for 304.
    ''' </summary>
    Dim res As Integer = 304
    Dim SQL As String = ""
    ''' <summary>
    ''' Built from the last row returned by LoadCheckSetting; while it is Nothing the form cannot
    ''' build or show a check.
    ''' </summary>
    Dim ckSet As Common_Objects.CheckSetting
    Dim fntClientName As New Font("Arial", 12, FontStyle.Bold)
    Dim fntClientPhone As New Font("Arial", 10, FontStyle.Regular)
    Dim fntClientAddress As New Font("Arial", 10, FontStyle.Regular)
    Dim fntCheckNumber As New Font("OCRb", 18, FontStyle.Regular)
    Dim fntDate As New Font("Tahoma", 12, FontStyle.Regular)
    Dim fntAddressee As New Font("Tahoma", 16, FontStyle.Regular)
    Dim fntAmount As New Font("OCRb", 12, FontStyle.Bold)
    Dim fntAmountText As New Font("OCRb", 12, FontStyle.Bold)
    Dim fntMailingAddress As New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
    Dim fntMemo As New Font("Arial", 10, FontStyle.Regular)
    Dim fntHeader As New Font("Arial", 10, FontStyle.Regular)
    Dim fntRows As New Font("Arial", 8, FontStyle.Regular)
    Dim clstTop As New CheckedListBox
    Dim clstColumns As New CheckedListBox
    Dim rectDate As Rectangle
    ''' <summary>
    ''' Either rectDate or an empty rectangle, tracking whether the pointer is over the date area;
    ''' pbCheck_MouseClick opens the calendar only when this equals rectDate.
    ''' </summary>
    Dim curRect As Rectangle
    ''' <summary>
    ''' Set when loading fails; frmPayment_Load then cancels the dialog instead of wiring the print
    ''' handler.
    ''' </summary>
    Dim bAbort As Boolean = False
    Dim msgAbort As String = ""
    Dim FirstSigner As Bitmap = Nothing
    Dim SecondSigner As Bitmap = Nothing
    Dim mMaxSigHeight As Integer = 43
    ''' <summary>
    ''' Pages returned by CheckPrinting.GetCheckPages; item 0 is previewed, and the stub buttons
    ''' page through the rest.
    ''' </summary>
    Dim mCheckPages As ArrayList
    ''' <summary>
    ''' One-based page being shown, so the list index is curPageNumber - 1.
    ''' </summary>
    Dim curPageNumber As Integer = 1
    Dim mPT As Enums.PaymentTypes = Enums.PaymentTypes.Check
    Dim DT As CaliberData.Data = Nothing
    Dim chkPrinting As CheckPrinting = Nothing
    Dim gUsr As SharedObjects.Usr = Nothing
    Dim _ParentGuid As Guid = Guid.Empty

    ''' <summary>
    ''' Application layer used to build and post payments; PostPayment and GetNewPayment throw when
    ''' it is Nothing.
    ''' </summary>
    Private _appLayer As APInvoiceEntry

    ''' <summary>
    ''' Takes its connection details from the application layer, so the data, printing and user
    ''' objects all share the same connection and credentials.
    ''' </summary>
    Public Sub New(oAppLayer As Object, ByVal pt As Enums.PaymentTypes, ByVal oInvoice As Invoice, gFormGuid As Guid)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set the form icon
        Me.Icon = SharedObjects.Globals.Favicon

        _appLayer = TryCast(oAppLayer, APInvoiceEntry)

        ' Anything other than an APInvoiceEntry is refused here, because posting depends on its
        ' PostPayment and GetPayment.
        If _appLayer Is Nothing Then
            Throw New ArgumentException("oAppLayer cannot be cast to APApplicationLayer.APInvoiceEntry")
        End If

        Me.DT = New CaliberData.Data(_appLayer.APConn.ConnectionString, _appLayer.APConn.WebServiceUrl, _appLayer.APConn.ConnectionType, _appLayer.APConn.UserID, _appLayer.APConn.Username, _appLayer.APConn.Password)
        Me.chkPrinting = New CheckPrinting(_appLayer.APConn.ConnectionString, _appLayer.APConn.WebServiceUrl, _appLayer.APConn.ConnectionType, _appLayer.APConn.UserID)
        Me.gUsr = New SharedObjects.Usr(_appLayer.APConn.UserID, Enums.UserTypes.CreditClerk, _appLayer.APConn.Username, _appLayer.APConn.Password)

        Me.mPT = pt
        Me.curInvoice = oInvoice

        'Set the text for the button according to the payment type being printed
        Select Case pt
            ' Types that post without a printed check get the "Post" caption; any other type keeps
            ' the designer caption, and btnPrint_Click compares this text with "Post" to choose
            ' between posting directly and showing the print dialog.
            Case Enums.PaymentTypes.ACH
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.API
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.Cash
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CashiersCheck
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.MiscCharge
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.VirtualCard
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CreditCard
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.MoneyOrder
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.PayPal
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.RecurringCheck
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.WireTransfer
                btnPrint.Text = "Post"
        End Select

        ' Passed to RaiseAPPaymentPosted so the parent form's listeners can tell which form
        ' posted.
        Me._ParentGuid = gFormGuid
    End Sub

    ''' <summary>
    ''' Backwards compatibility for accessing the old function that created its own CaliberData.Data object.
    ''' </summary>
    ''' <param name="sConnString"></param>
    ''' <param name="sWSURL"></param>
    ''' <param name="eConnType"></param>
    ''' <param name="iUserID"></param>
    ''' <param name="pt"></param>
    ''' <param name="oInvoice"></param>
    ''' <param name="gFormGuid"></param>
    ''' <remarks></remarks>
    Public Sub New(sConnString As String, sWSURL As String, eConnType As Enums.ConnectionTypes, iUserID As Integer,
                   sUsername As String, sPassword As String,
                   ByVal pt As Enums.PaymentTypes, ByVal oInvoice As Invoice, gFormGuid As Guid)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set the form icon
        Me.Icon = SharedObjects.Globals.Favicon

        ' This overload does not set _appLayer, so the posting methods, which need it, throw when
        ' reached from a form built this way.
        Me.DT = New CaliberData.Data(sConnString, sWSURL, eConnType, iUserID, sUsername, sPassword)
        Me.chkPrinting = New CheckPrinting(sConnString, sWSURL, eConnType, iUserID)
        Me.gUsr = New SharedObjects.Usr(iUserID, Enums.UserTypes.CreditClerk, sUsername, sPassword)

        Me.mPT = pt
        Me.curInvoice = oInvoice

        'Set the text for the button according to the payment type being printed
        Select Case pt
            Case Enums.PaymentTypes.ACH
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.API
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.Cash
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CashiersCheck
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.MiscCharge
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.VirtualCard
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.CreditCard
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.MoneyOrder
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.PayPal
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.RecurringCheck
                btnPrint.Text = "Post"
            Case Enums.PaymentTypes.WireTransfer
                btnPrint.Text = "Post"
        End Select

        Me._ParentGuid = gFormGuid
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: the grid must be filled before LoadPayment sums it, and the check
    ''' setting must exist before the memo field can be shown or hidden.
    ''' </summary>
    Private Sub frmPayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim eMsg As String = ""
        LoadLineItems()
        LoadCheckSettings()
        If ckSet Is Nothing Then
            MsgBox("No check configuration can be found for this client, please verify that setting in Client Info.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' Clicking Close sets DialogResult to Cancel, which ends the modal form before
            ' anything is printed or posted.
            btnClose.PerformClick()
            Exit Sub
        End If
        lblMemo.Visible = ckSet.Memo
        txtMemo.Visible = ckSet.Memo
        If ckSet.Memo = True Then
            ' With the memo option on, an invoice numbered 1001 gives the default memo "Invoice#
            ' 1001".
            txtMemo.Text = "Invoice# " & xNullFunctions.sNull(curInvoice.InvoiceNumber, 0)
        Else
            txtMemo.Text = ""
        End If

        If Not LoadPayment(eMsg) Then
            bAbort = True
        End If
        ' The PrintPage handler is attached only after a successful load, so a cancelled form
        ' never has it wired.
        If Not bAbort Then
            colApply.ReadOnly = False
            AddHandler doc.PrintPage, AddressOf doc_PrintPage
        Else
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Payment Aborted")
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Recomputes CheckAmount from the Apply column and rebuilds every check and stub page; returns
    ''' False with eMsg filled when CheckPrinting fails or returns no pages.
    ''' </summary>
    Private Function LoadPayment(ByRef eMsg As String) As Boolean

        CheckAmount = 0.0

        ' A rebuild can change the number of pages, so the stub view restarts at the first page.
        curPageNumber = 1

        ' VendorCredit lines subtract, as in btnPrint_Click and GetNewPayment. For example, 300 +
        ' 200 applied with a 50 credit gives 450.
        For i As Integer = 0 To dgMain.Rows.Count - 1
            If DirectCast(dgMain.Rows(i).Tag, InvoiceLineItem).VendorCredit Then
                CheckAmount -= xNullFunctions.decNull(dgMain.Rows(i).Cells(colApply.Name).Value)
            Else
                CheckAmount += xNullFunctions.decNull(dgMain.Rows(i).Cells(colApply.Name).Value)
            End If
        Next

        ' CheckPrinting receives the invoice, amount, date, memo and the grid rows, and fills
        ' mCheckPages on success.
        If chkPrinting.GetCheckPages(Me.curInvoice, CheckAmount, CheckDate, Me.txtMemo.Text, dgMain.Rows, mCheckPages, eMsg) Then
            If mCheckPages.Count > 0 Then
                Me.pbCheck.Image = DirectCast(mCheckPages(0), Common_Objects.CheckPage).Check.Image
                Me.pbStub.Image = DirectCast(mCheckPages(0), Common_Objects.CheckPage).Stub.Image
                ' The date area reported by CheckPrinting is kept for hit-testing mouse clicks
                ' that open the calendar.
                rectDate = chkPrinting.DateRectangle
            Else
                Me.bAbort = True
                eMsg = "An error occurred while creating this payment.  The error was:  'GetCheckPages' returned no pages."
                Return False
            End If
        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads the form without showing it, for callers that post in code; it must run before
    ''' PrintPaymentSilent, which uses the grid, memo, date, amount and pages prepared here.
    ''' </summary>
    Public Function LoadSilent(ByVal CheckNumber As String, ByVal PaymentDate As Date, ByRef erMsg As String) As Boolean

        Dim chkPrinting As New CheckPrinting(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
        Me.mCheckNumber = CheckNumber
        mbManual = True

        LoadLineItems()
        LoadCheckSettings()
        CheckAmount = 0.0
        ' The caller's payment date replaces today's date, so the pages and the posted payment
        ' carry it.
        CheckDate = PaymentDate

        ' Unlike frmPayment_Load, a missing check setting is reported through erMsg instead of a
        ' message box.
        If ckSet Is Nothing Then
            erMsg = "There is no check setting associated with this client, an invoice cannot be paid.  Please select a check setting in client info and resave this invoice."
            Return False
        End If
        lblMemo.Visible = ckSet.Memo
        txtMemo.Visible = ckSet.Memo
        If ckSet.Memo = True Then
            txtMemo.Text = "Invoice# " & curInvoice.InvoiceNumber
        Else
            txtMemo.Text = ""
        End If

        If Not LoadPayment(erMsg) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Posts and prints without the print dialog; user-cancel and validation exceptions propagate
    ''' to the caller, and any other error returns False with its message in erMsg.
    ''' </summary>
    Public Function PrintPaymentSilent(ByVal CheckNumberSTR As String, pt As Enums.PaymentTypes, ByRef erMsg As String, Optional bOverrideValidation As Boolean = False) As Boolean
        Try
            ' Same mapping as btnPrint_Click: non-check types store a label, and numbered types
            ' are padded to six digits.
            Select Case pt
                Case Enums.PaymentTypes.ACH
                    Me.mCheckNumber = "ACH"
                Case Enums.PaymentTypes.API
                    Me.mCheckNumber = "API"
                Case Enums.PaymentTypes.Cash
                    Me.mCheckNumber = "Cash"
                Case Enums.PaymentTypes.CashiersCheck
                    Me.mCheckNumber = "Cashier Check"
                Case Enums.PaymentTypes.MiscCharge
                    Me.mCheckNumber = ""
                Case Enums.PaymentTypes.VirtualCard
                    Me.mCheckNumber = ""
                Case Enums.PaymentTypes.CreditCard
                    Me.mCheckNumber = "Credit Card"
                Case Enums.PaymentTypes.CreditMemoApplied
                    Me.mCheckNumber = "Credit Memo Applied"
                Case Enums.PaymentTypes.ManualCheck
                    Dim strCheckNumber = CheckNumberSTR
                    Dim CheckNumSTR As String = ""
                    ' Numbers shorter than six characters are left-padded with zeros: "42" becomes
                    ' "00000042", whose last six characters are "000042"; "1234567" is kept as is.
                    If strCheckNumber.ToString.Length < 6 Then
                        CheckNumSTR = "000000" + strCheckNumber.ToString
                        CheckNumSTR = CheckNumSTR.Substring(CheckNumSTR.Length - 6)
                    Else
                        CheckNumSTR = strCheckNumber.ToString
                    End If
                    Me.mCheckNumber = CheckNumSTR
                Case Enums.PaymentTypes.MoneyOrder
                    Me.mCheckNumber = "Money Order"
                Case Enums.PaymentTypes.OnLine
                    Me.mCheckNumber = "On-Line"
                Case Enums.PaymentTypes.PayPal
                    Me.mCheckNumber = "PayPal"
                Case Enums.PaymentTypes.RecurringCheck
                    ' This pads the value already held in mCheckNumber rather than CheckNumberSTR;
                    ' after posting it is replaced with the number the posted payment received.
                    Dim strCheckNumber = mCheckNumber.ToString
                    Dim CheckNumSTR As String = ""
                    If strCheckNumber.ToString.Length < 6 Then
                        CheckNumSTR = "000000" + strCheckNumber.ToString
                        CheckNumSTR = CheckNumSTR.Substring(CheckNumSTR.Length - 6)
                    Else
                        CheckNumSTR = strCheckNumber.ToString
                    End If
                    Me.mCheckNumber = CheckNumSTR
                Case Enums.PaymentTypes.WireTransfer
                    Me.mCheckNumber = "Wire Transfer"
                Case Enums.PaymentTypes.Other
                    'Do nothing
            End Select

            Dim oPayment As Abstracts.AP.Payments.PaymentABS = GetNewPayment()

            ' Silent mode makes PostPayment rethrow validation errors instead of prompting;
            ' passing bOverrideValidation as True posts with override from the first attempt.
            PostPayment(oPayment, True, bOverrideValidation)

            If pt = Enums.PaymentTypes.RecurringCheck Then
                Me.mCheckNumber = CStr(oPayment.PostedCheckNumber)
            End If

            ' No print dialog is passed here, unlike the interactive path, which passes pd1.
            chkPrinting.PrintCheckPages(mCheckPages, Me.mCheckNumber, Me.CheckDate, Me.CheckAmount, Me.txtMemo.Text, oPayment.PaymentID, Nothing)

            ' A GL transaction ID of 0 means no GL entries, so the posted event is raised only for
            ' non-zero IDs.
            If oPayment.GLTransactionID <> 0 Then
                'Post GL Transactions.
                Dim sglTransactionID As Integer = oPayment.GLTransactionID
                EventFactory.Factory.RaiseAPPaymentPosted(_ParentGuid, sglTransactionID)
            End If

        Catch ucE As UserCanceledException
            ' Rethrown unchanged so the caller can tell a user cancel or a validation failure
            ' apart from other errors, which become erMsg.
            Throw
        Catch pve As PaymentValidationException
            Throw
        Catch e As Exception
            erMsg = e.Message
            Return False
        End Try

        Return True

    End Function

    Private Sub LoadPayee()
        Dim _dt As New DataSet
        Dim eMsg As String = ""
        SQL = "EXEC LoadPayee " & xNullFunctions.iNull(curInvoice.PayeeType, 1) & "," & xNullFunctions.iNull(curInvoice.PayeeID, 1)
        DT.SelectFill(SQL, "P", _dt, eMsg)
        For Each currentrow As DataRow In _dt.Tables("P").Rows
            curPayee = New Payee(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            With curPayee
                .PayeeName = xNullFunctions.sNull(currentrow("PayeeName"), 0)
                .PayeeID = curInvoice.PayeeID
                .PayeeType = curInvoice.PayeeType
                If .Address Is Nothing Then .Address = New CommonClasses.Address
                .Address.Address1 = xNullFunctions.sNull(currentrow("Address1"), 0)
                .Address.Address2 = xNullFunctions.sNull(currentrow("Address2"), 0)
                .Address.City = xNullFunctions.sNull(currentrow("City"), 0)
                .Address.State = xNullFunctions.sNull(currentrow("State"), 0)
                .Address.Zip = xNullFunctions.sNull(currentrow("Zip"), 0)
                .Address.Country = xNullFunctions.sNull(currentrow("Country"), 0)
                If currentrow.Table.Columns.Contains("UnitNumber") Then
                    .Address.UnitNumber = xNullFunctions.sNull(currentrow("UnitNumber"), 0)
                End If
                If .PayeeType = Enums.ObjectTypes.Clients Then
                    Dim clRemitAddress1 As String = xNullFunctions.sNull(currentrow("RemitAddress1"), 0)
                    If clRemitAddress1 <> "" Then
                        .Address.Address1 = clRemitAddress1
                        .Address.Address2 = xNullFunctions.sNull(currentrow("RemitAddress2"), 0)
                        .Address.City = xNullFunctions.sNull(currentrow("RemitCity"), 0)
                        .Address.State = xNullFunctions.sNull(currentrow("RemitState"), 0)
                        .Address.Zip = xNullFunctions.sNull(currentrow("RemitZip"), 0)
                        .Address.Country = xNullFunctions.sNull(currentrow("RemitCountry"), 0)
                    End If
                End If
            End With
        Next
        If curPayee Is Nothing Then
            Me.bAbort = True
            msgAbort = "No Payee selected or Payee failed to load."
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid with one row per line item not marked Deleted; each row's Tag keeps its
    ''' InvoiceLineItem for LoadPayment, GetNewPayment and the edit handler.
    ''' </summary>
    Private Sub LoadLineItems()
        dgMain.Rows.Clear()

        For Each curLineItem As APClasses.InvoiceLineItem In curInvoice.LineItems
            If curLineItem.State <> Enums.ObjectStates.Deleted Then
                Dim curRow As New DataGridViewRow()
                Dim CurExpenseGLAccountCode As String = ""
                Dim CurCostCenterCode As String = ""
                Dim eMsg As String = ""
                ' Each row runs three stored procedures: the expense account name, the cost center
                ' name and the amount already applied.
                SQL = "EXEC GetAccountName " & xNullFunctions.iNull(curLineItem.ExpenseGLAccountID, 1)
                DT.SelectScalarString(SQL, CurExpenseGLAccountCode, eMsg)
                SQL = "EXEC GetCostCenterName " & xNullFunctions.iNull(curLineItem.CostCenterID, 1)
                DT.SelectScalarString(SQL, CurCostCenterCode, eMsg)
                SQL = "EXEC GetAppliedPaymentsAP " & xNullFunctions.iNull(curLineItem.LineItemID, 1)
                ' The applied amount read from the database overwrites AmountApplied on the line
                ' item, so the balance below reflects payments already posted.
                DT.SelectScalarObject(SQL, curLineItem.AmountApplied, "sng", eMsg)

                curRow.Tag = curLineItem
                ' The default payment is the remaining balance: Amount 500 with 200 applied gives
                ' a PaymentAmount of 300.
                curLineItem.PaymentAmount = curLineItem.Amount - curLineItem.AmountApplied

                ' Cells are vendor code, description, account, cost center, amount, balance due
                ' and the Apply column, and the last two both start at the remaining balance.
                curRow.CreateCells(dgMain, curLineItem.VendorCode, curLineItem.Description, CurExpenseGLAccountCode, CurCostCenterCode, FormatCurrency(curLineItem.Amount), FormatCurrency(curLineItem.Amount - curLineItem.AmountApplied), FormatCurrency(curLineItem.Amount - curLineItem.AmountApplied))

                ' Only VendorCredit lines are shown in red, and only they subtract in LoadPayment.
                If curLineItem.VendorCredit Then
                    curRow.DefaultCellStyle.ForeColor = Color.Red
                End If

                dgMain.Rows.Add(curRow)

            End If

        Next
    End Sub

    ''' <summary>
    ''' Loads the client's check layout, rebuilds every font from it and fills the header and row
    ''' lists; without a setting the defaults declared on the fields stay in place.
    ''' </summary>
    Private Sub LoadCheckSettings()
        Dim _dt As New DataSet
        Dim eMsg As String = ""
        Try
            SQL = "EXEC LoadCheckSetting " & xNullFunctions.iNull(curInvoice.ClientID, 1)

            DT.SelectFill(SQL, "CS", _dt, eMsg)

            ' When several rows come back, each replaces the last, so the final row wins.
            For Each currentrow As DataRow In _dt.Tables("CS").Rows
                ckSet = New Common_Objects.CheckSetting(currentrow, DT)
            Next

            If ckSet IsNot Nothing Then
                With ckSet

                    fntClientName = New Font(.ClientNameFontName, .ClientNameFontSize, CType(.ClientNameFontStyle, FontStyle))
                    fntClientPhone = New Font(.ClientPhoneFontName, .ClientPhoneFontSize, CType(.ClientPhoneFontStyle, FontStyle))
                    fntClientAddress = New Font(.ClientAddressFontName, .ClientAddressFontSize, CType(.ClientAddressFontStyle, FontStyle))
                    fntCheckNumber = New Font(.CheckNumberFontName, .CheckNumberFontSize, CType(.CheckNumberFontStyle, FontStyle))
                    fntDate = New Font(.DateFontName, .DateFontSize, CType(.DateFontStyle, FontStyle))
                    fntAddressee = New Font(.AddresseeFontName, .AddresseeFontSize, CType(.AddresseeFontStyle, FontStyle))
                    fntAmount = New Font(.AmountFontName, .AmountFontSize, CType(.AmountFontStyle, FontStyle))
                    fntAmountText = New Font(.AmountTextFontName, .AmountTextFontSize, CType(.AmountTextFontStyle, FontStyle))
                    fntMailingAddress = New Font(.MailingAddressFontName, .MailingAddressFontSize, CType(.MailingAddressFontStyle, FontStyle))
                    fntMemo = New Font(.MemoFontName, .MemoFontSize, CType(.MemoFontStyle, FontStyle))
                    fntHeader = New Font(.HeaderFontName, .HeaderFontSize, CType(.HeaderFontStyle, FontStyle))
                    fntRows = New Font(.RowsFontName, .RowsFontSize, CType(.RowsFontStyle, FontStyle))
                    ' Headers and Rows are strings stored on the setting and parsed by LoadHeaders
                    ' and LoadRows.
                    LoadHeaders(.Headers)
                    LoadRows(.Rows)
                    Me.bAbort = False
                End With
            Else
                msgAbort = "You must first set up at default check layout."
                bAbort = True
            End If

        Catch ex As Exception
            ' Any exception only sets bAbort; ckSet keeps whatever value it had reached, and the
            ' callers test ckSet for Nothing themselves.
            bAbort = True
        End Try
    End Sub

    ''' <summary>
    ''' Parses "name:flag" pairs separated by "|", for example "Date:True|Amount:False" gives two
    ''' checked-list items; pairs without exactly one colon are skipped, and an empty string leaves
    ''' the list untouched.
    ''' </summary>
    Private Sub LoadHeaders(ByVal str As String)
        If str <> "" Then
            Dim arOuter() As String = str.Split("|")
            clstTop.Items.Clear()
            For ix As Integer = 0 To arOuter.Length - 1
                Dim arInner() As String = arOuter(ix).Split(":")
                If arInner.Length = 2 Then
                    clstTop.Items.Add(arInner(0), xNullFunctions.bNull(arInner(1)))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same "name:flag|name:flag" format as LoadHeaders, filling the column list instead.
    ''' </summary>
    Private Sub LoadRows(ByVal str As String)
        If str <> "" Then
            Dim arOuter() As String = str.Split("|")
            clstColumns.Items.Clear()
            For ix As Integer = 0 To arOuter.Length - 1
                Dim arInner() As String = arOuter(ix).Split(":")
                If arInner.Length = 2 Then
                    clstColumns.Items.Add(arInner(0), xNullFunctions.bNull(arInner(1)))
                End If
            Next
        End If
    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim chkPosX As Integer = 0
        Dim chkPosY As Integer = 368
        Dim newY As Integer = 1100 - (bmpCheck.Height / 3)
        Dim X As Integer = -3
        Dim Y As Integer
        Dim tPosX As Integer = 0
        Dim tPosY As Integer = 0
        Dim hPos As Integer = 0
        Dim ds As New DataSet
        Dim eMsg As String = ""

        Dim topY As Integer = 0
        Dim botY As Integer = 0

        'Get the upper and lower stub positions depending on the position of the stub.
        If ckSet.Position = 0 Then
            Y = chkPosX
            topY = chkPosY
            botY = newY
        ElseIf ckSet.Position = 1 Then
            topY = chkPosX
            Y = chkPosY
            botY = newY
        ElseIf ckSet.Position = 2 Then
            topY = chkPosX
            botY = chkPosY
            Y = newY
        End If

        'Get the registration settings included in the printer dialog.
        SQL = String.Format("EXEC GetPrinterAdjustments {0:d},", Enums.PrinterSettingsDocTypes.Checks) & "N'" & xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1).Replace("'", "''") & "'"
        DT.SelectFill(SQL, "PS", ds, eMsg)
        For Each currentrow As DataRow In ds.Tables("PS").Rows
            tPosX = xNullFunctions.iNull(currentrow("AdjUpDown"), 0)
            tPosY = xNullFunctions.iNull(currentrow("AdjRightLeft"), 0)
            hPos = xNullFunctions.iNull(currentrow("AdjMICRSkew"), 0)
        Next

        'Check for horizontal positioning adjustments.
        If hPos <> 0 Then
            'There was a positive value, we must adjust according to that value.
            res = 304 - hPos
            Dim eMsg2 As String = ""
            LoadPayment(eMsg2)
        End If

        'Accumulate the new check position adjustments.
        X = X + (tPosY * 1.25)
        Y = Y - (tPosX * 1.25)

        'Accumulate the new stub positions
        topY = topY - (tPosX * 1.25)
        botY = botY - (tPosX * 1.25)

        e.Graphics.DrawImage(Me.bmpCheck, X, Y, Me.bmpCheck.Width * 100.0F / Me.bmpCheck.HorizontalResolution, Me.bmpCheck.Height * 100.0F / Me.bmpCheck.VerticalResolution)
        Dim stubSize As New SizeF(Me.bmpStub.Width * 100.0F / Me.bmpStub.HorizontalResolution, Me.bmpStub.Height * 100.0F / Me.bmpStub.VerticalResolution)
        e.Graphics.DrawImage(Me.bmpStub, X, topY, stubSize.Width, stubSize.Height)
        e.Graphics.DrawImage(Me.bmpStub, X, botY, stubSize.Width, stubSize.Height)

    End Sub

    ''' <summary>
    ''' Validates the net amount, builds the payment, posts it, prints the pages when needed, raises
    ''' the posted event and closes the form.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim eMsg As String = ""
        Dim bMarked As Boolean = False

        'Check for invalid Multiple/Credit Adjustments

        Try
            Dim TotalLineItemPaymentAmount As Decimal = 0.00
            For Each dLineItem As InvoiceLineItem In curInvoice.LineItems
                If dLineItem.VendorCredit = True Then
                    TotalLineItemPaymentAmount = TotalLineItemPaymentAmount - (dLineItem.Amount - dLineItem.AmountApplied)
                Else
                    TotalLineItemPaymentAmount = TotalLineItemPaymentAmount + (dLineItem.Amount - dLineItem.AmountApplied)
                End If
            Next

            CheckAmount = 0.00
            For i As Integer = 0 To dgMain.Rows.Count - 1
                ' CheckAmount is rebuilt from the Apply column with AddToPaymentTotal, which is
                ' told whether each row is a vendor credit.
                CheckAmount = Global.APFunctions.PaymentAmountFunctions.AddToPaymentTotal(CheckAmount, xNullFunctions.decNull(dgMain.Rows(i).Cells(colApply.Name).Value), DirectCast(dgMain.Rows(i).Tag, InvoiceLineItem).VendorCredit)
            Next

            ' When IsNetPaymentAmountValid rejects the total, nothing is posted and the form stays
            ' open so the amounts can be corrected.
            If Not Global.APFunctions.PaymentAmountFunctions.IsNetPaymentAmountValid(CheckAmount) Then
                MsgBox("Payment applications cannot produce a negative check amount. Reduce the applied credit and try again.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If
        Catch ex As Exception

        End Try

        ' The caption set in the constructor decides this: "Post" types skip the print dialog.
        If btnPrint.Text = "Post" Then
            Select Case Me.mPT
                Case Enums.PaymentTypes.ACH
                    bMarked = True
                Case Enums.PaymentTypes.API
                    bMarked = True
                Case Enums.PaymentTypes.Cash
                    bMarked = True
                Case Enums.PaymentTypes.CashiersCheck
                    bMarked = True
                Case Enums.PaymentTypes.MiscCharge
                    bMarked = True
                Case Enums.PaymentTypes.VirtualCard
                    bMarked = True
                Case Enums.PaymentTypes.CreditCard
                    bMarked = True
                Case Enums.PaymentTypes.MoneyOrder
                    bMarked = True
                Case Enums.PaymentTypes.PayPal
                    bMarked = True
                Case Enums.PaymentTypes.RecurringCheck
                    bMarked = True
                Case Enums.PaymentTypes.WireTransfer
                    bMarked = True
            End Select
        End If

        Dim oPayment As Abstracts.AP.Payments.PaymentABS = GetNewPayment()

        ' A credit memo payment never shows the print dialog, whatever its caption.
        If oPayment.PaymentType = Enums.PaymentTypes.CreditMemoApplied Then
            'Don't show the print dialog if the user is paying with a credit memo
            bMarked = True
        End If

        If bMarked Then
            Select Case Me.mPT
                Case Enums.PaymentTypes.ACH
                    mCheckNumber = "ACH"
                Case Enums.PaymentTypes.API
                    mCheckNumber = "API"
                Case Enums.PaymentTypes.Cash
                    mCheckNumber = "Cash"
                Case Enums.PaymentTypes.CashiersCheck
                    mCheckNumber = "Cashier Check"
                Case Enums.PaymentTypes.MiscCharge
                    mCheckNumber = ""
                Case Enums.PaymentTypes.VirtualCard
                    mCheckNumber = ""
                Case Enums.PaymentTypes.CreditCard
                    mCheckNumber = "Credit Card"
                Case Enums.PaymentTypes.CreditMemoApplied
                    mCheckNumber = "Credit Memo Applied"
                Case Enums.PaymentTypes.ManualCheck
                    ' ManualCheck pads whatever mCheckNumber already holds, for example the number
                    ' given to LoadSilent.
                    Dim strCheckNumber = Me.mCheckNumber
                    Dim CheckNumSTR As String = ""
                    If strCheckNumber.ToString.Length < 6 Then
                        CheckNumSTR = "000000" + strCheckNumber.ToString
                        CheckNumSTR = CheckNumSTR.Substring(CheckNumSTR.Length - 6)
                    Else
                        CheckNumSTR = strCheckNumber.ToString
                    End If
                    Me.mCheckNumber = CheckNumSTR
                Case Enums.PaymentTypes.MoneyOrder
                    Me.mCheckNumber = "Money Order"
                Case Enums.PaymentTypes.OnLine
                    Me.mCheckNumber = "On-Line"
                Case Enums.PaymentTypes.PayPal
                    Me.mCheckNumber = "PayPal"
                Case Enums.PaymentTypes.RecurringCheck
                    Dim strCheckNumber = mCheckNumber.ToString
                    Dim CheckNumSTR As String = ""
                    If strCheckNumber.ToString.Length < 6 Then
                        CheckNumSTR = "000000" + strCheckNumber.ToString
                        CheckNumSTR = CheckNumSTR.Substring(CheckNumSTR.Length - 6)
                    Else
                        CheckNumSTR = strCheckNumber.ToString
                    End If
                    Me.mCheckNumber = CheckNumSTR
                Case Enums.PaymentTypes.WireTransfer
                    Me.mCheckNumber = "Wire Transfer"
                Case Enums.PaymentTypes.Other
                    'Do nothing
            End Select
            Try
                ' Posted interactively, so overridable validation errors show the override prompt.
                PostPayment(oPayment, False, False)
                ' The pages are handed over with no print dialog object.
                chkPrinting.PrintCheckPages(mCheckPages, Me.mCheckNumber, Me.CheckDate, Me.CheckAmount, Me.txtMemo.Text, oPayment.PaymentID, Nothing)
            Catch pve As PaymentValidationException
                Return
            Catch ex As Exception
                Call New ErrorReporting.Functions().LogError(ex, "frmPayment.btnPrint_Click", 0)
                XtraMessageBox.Show("Error posting payment.", "Payment Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        Else
            ' When the dialog is cancelled nothing is posted, and the method goes on to close the
            ' form.
            If pd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim reprint As Boolean = True
                Try
                    ' The payment is posted once, before the print loop, so reprints never post it
                    ' again.
                    PostPayment(oPayment, False, False)
                    Dim bPrintError As Boolean = False
                    While reprint
                        Try
                            bPrintError = False
                            ' Values come from the posted payment, so every reprint carries the
                            ' same check number, date, amount and memo.
                            chkPrinting.PrintCheckPages(mCheckPages, oPayment.PostedCheckNumber, oPayment.PaymentDate, oPayment.Amount, oPayment.Memo, oPayment.PaymentID, pd1)
                            reprint = True
                        Catch ex As Exception
                            bPrintError = True
                            If MsgBox("There was an error in this process, would you like to reprint?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                                reprint = False
                            End If
                        End Try
                        If Not bPrintError Then
                            ' After a print with no exception the loop ends unless the user says
                            ' the check printed badly and asks to reprint.
                            If MsgBox("Did the check print properly?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                                If MsgBox("Would you like to reprint the check now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                                    reprint = False
                                Else
                                    ' The dialog's result is not checked; the loop prints again
                                    ' with whatever settings it returns.
                                    pd1.ShowDialog()
                                End If
                            Else
                                reprint = False
                            End If
                        End If
                    End While
                Catch pve As PaymentValidationException
                    ' When every code could have been overridden, reaching this point means the
                    ' user declined the override prompt, so a cancellation message is shown
                    ' instead of the raw error.
                    If Not pve.ErrorCodes.All(Function(x) x.AllowOverride() And (_appLayer.APConn.RoleProperties.Allowed(x.RolePropertiesToOverride))) Then
                        XtraMessageBox.Show(pve.Message, "Invalid Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        XtraMessageBox.Show("Payment cancelled because some of the payment data was invalid.", "Payment Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    Return

                Catch ex As Exception
                    Call New ErrorReporting.Functions().LogError(ex, "frmPayment.btnPrint_Click", 0)
                    XtraMessageBox.Show("Error posting payment.", "Payment Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Return
                End Try
            End If
        End If

        ' Reached on every path that did not return, including a cancelled print dialog, where the
        ' payment was never posted.
        If oPayment.GLTransactionID <> 0 Then
            'Post GL Transactions.
            Dim sglTransactionID As Integer = oPayment.GLTransactionID
            EventFactory.Factory.RaiseAPPaymentPosted(_ParentGuid, sglTransactionID)
        End If

        ' Closing through the button sets DialogResult to Cancel, even after a successful post.
        btnClose.PerformClick()
    End Sub

    Private Function GetCheckNumber(ByVal sCheckNumber As String) As String
        Dim CheckNumSTR As String = ""
        If sCheckNumber.Length < 6 Then
            CheckNumSTR = "000000" & sCheckNumber
            CheckNumSTR = CheckNumSTR.Substring(CheckNumSTR.Length - 6)
        Else
            CheckNumSTR = sCheckNumber
        End If
        Return CheckNumSTR
    End Function

    ''' <summary>
    ''' Abstracted function to post a <see cref="Payments.PaymentABS"/> object to the database. Handles prompting the
    ''' user to override any <see cref="PaymentValidationException"/> exceptions encountered during the process. Overrides after preliminary
    ''' attempts initiate a rerun of the post process with validation ignored for the codes to be overridden.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PostPayment(oPayment As Abstracts.AP.Payments.PaymentABS, bIsSilent As Boolean, bOverrideValidation As Boolean)
        ' Starts with the caller's override flag; a True flag means a validation failure is thrown
        ' without prompting.
        Dim bAllowOverrideForError As Boolean = False
        Dim bRetry As Boolean = True
        bAllowOverrideForError = bOverrideValidation ' start with the incoming entry value and start prompting if we get failed validation. Don't reprompt if after prompting.

        Dim iConnectionType As Integer = Convert.ToInt32(DT.ConnectionType)
        Dim tConn As UserConnectionABS = New UserConnection(DT.ConnectionString, DT.URL, iConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL.ToString)

        If _appLayer Is Nothing Then
            Throw New Exception("Cannot post payment because the application is unavailable (null)")
        End If

        ' At most two attempts: one without override and, if the user accepts the prompt, one with
        ' override.
        Do While bRetry
            Try
                _appLayer.PostPayment(oPayment, bAllowOverrideForError)
                bRetry = False
            Catch ex As PaymentValidationException
                ' Silent posting never prompts, so the caller receives the validation exception.
                If bIsSilent Then
                    'Throw exception on silent payment posting
                    Throw ex
                End If

                'Don't show dialog if the validation exceptions can't be overridden
                If Not ex.ErrorCodes.All(Function(e) e.AllowOverride() And (_appLayer.APConn.RoleProperties.Allowed(e.RolePropertiesToOverride))) Then
                    ' When any error code cannot be overridden, or the user's role may not
                    ' override it, there is nothing to prompt for.
                    Throw ex
                End If

                If bAllowOverrideForError = False Then
                    Dim pmvErrors As New APForms.Forms.frmValidationOverride(ex.ErrorCodes.ToArray, _appLayer.APConn.RoleProperties)

                    ' Only a Yes answer sets the override flag and loops once more; any other
                    ' answer rethrows the original exception.
                    If pmvErrors.ShowDialog() = DialogResult.Yes Then
                        bAllowOverrideForError = True
                    Else
                        bRetry = False
                        Throw
                    End If
                Else
                    ' A failure while already overriding is final and is thrown.
                    bRetry = False
                    Throw
                End If
            Catch ex As Exception
                Throw
            End Try
        Loop

        Return
    End Sub

    ''' <summary>
    ''' Builds an unsaved payment for the current invoice from the application layer, then sets its
    ''' check number, memo, AP account and applied amounts from this form.
    ''' </summary>
    Private Function GetNewPayment() As Abstracts.AP.Payments.PaymentABS
        Dim iConnectionType As Integer = Convert.ToInt32(DT.ConnectionType)
        Dim tConn As UserConnectionABS = New UserConnection(DT.ConnectionString, DT.URL, iConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL.ToString)
        Dim tLoad As LoadFunctionsBusiness = New LoadFunctionsBusiness(tConn)
        Dim tCreateEmpty As New APEmptyClasses.Functions.CreateEmptyClass
        Dim tHelper As ErrorHelperABS = tCreateEmpty.GetEmptyErrorHelper

        Dim curAPInvoice As Abstracts.AP.APInvoiceAbs
        If Me._appLayer IsNot Nothing Then
            ' With an application layer the invoice it holds is used; the branch that loads the
            ' invoice from the database still ends at the exception below.
            curAPInvoice = _appLayer.Invoice
        Else
            curAPInvoice = tLoad.LoadSingleInvoiceWithID(curInvoice.InvoiceID, tHelper)
            curAPInvoice.Process = tLoad.LoadAPWorkflowProcess(curAPInvoice.InvoiceID, curAPInvoice.ClientID, tHelper)
            curAPInvoice.InvoiceDetails.Payee = tLoad.LoadAPInvoicePayees(True, tHelper).FirstOrDefault(Function(p) p.PayeeID = curAPInvoice.InvoiceDetails.PayeeID And p.PayeeType = curAPInvoice.InvoiceDetails.PayeeType)
        End If

        Dim oPayment = tCreateEmpty.GetEmptyPayment
        If _appLayer IsNot Nothing Then
            ' GetPayment gets the invoice's client, payee, payment GL account, payment cost center
            ' and CheckDate, and the invoice as the only item in the list.
            oPayment = _appLayer.GetPayment(_appLayer.Clients.FirstOrDefault(Function(c) c.ClientID = curAPInvoice.ClientID), curAPInvoice.InvoiceDetails.Payee, curAPInvoice.InvoiceDetails.PaymentGLAccount, curAPInvoice.InvoiceDetails.PaymentCostCenter, CheckDate, {curAPInvoice})
        Else
            Throw New System.Exception("Cannot process payment because the application is null.")
        End If

        'Check if the check number is a valid number
        'If not set the check number to zero
        With oPayment
            ' "000042" becomes check number 42, while labels such as "ACH" or "Cash" become 0.
            If IsNumeric(Me.mCheckNumber) Then
                oPayment.CheckNumber = CInt(Me.mCheckNumber)
            Else
                oPayment.CheckNumber = 0
            End If

            .Memo = Me.txtMemo.Text
            .APBasis = curAPInvoice.APBasis
            ' On accrual basis the client's AP account, when one is found, is copied to the
            ' payment.
            If .APBasis = Enums.AccountingBasis.Accrual Then
                'Set the APAccountID or cash payments at accrual basis.
                Dim curPayeeRel As Abstracts.AP.APClientDisplayAbs = tLoad.LoadAPInvoiceClients(tHelper).FirstOrDefault(Function(cd) cd.ClientID = curAPInvoice.ClientID)
                If curPayeeRel IsNot Nothing AndAlso curPayeeRel.APAccount IsNot Nothing Then
                    oPayment.APAccount = curPayeeRel.APAccount
                End If
            End If
        End With

        ' The amount is rebuilt only from the applications kept below, so it matches the grid
        ' rather than GetPayment's total.
        oPayment.Amount = 0

        For Each row As DataGridViewRow In Me.dgMain.Rows
            Dim dLineItem As APClasses.InvoiceLineItem = DirectCast(row.Tag, APClasses.InvoiceLineItem)
            Dim appliedAmount = oPayment.AppliedPayments.FirstOrDefault(Function(p) p.LineItemID = dLineItem.LineItemID)

            ' Lines whose PaymentAmount passes ShouldCreateApplication keep their application with
            ' that amount; the rest have any existing application removed.
            If PaymentAmountFunctions.ShouldCreateApplication(dLineItem.PaymentAmount) Then
                If appliedAmount IsNot Nothing Then
                    appliedAmount.Amount = dLineItem.PaymentAmount
                    ' A line with no application from GetPayment adds nothing to the total,
                    ' because only existing applications are updated here.
                    oPayment.Amount = PaymentAmountFunctions.AddToPaymentTotal(oPayment.Amount, appliedAmount.Amount, dLineItem.VendorCredit)
                End If
            Else
                If oPayment.AppliedPayments.Any(Function(p) p.LineItemID = dLineItem.LineItemID) Then
                    oPayment.AppliedPayments.Remove(appliedAmount)
                End If
            End If
        Next
        Return oPayment
    End Function

    ''' <summary>
    ''' Reacts only to edits in the Apply column; the clamped value is stored on the line item that
    ''' GetNewPayment reads, and the preview is rebuilt.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        If e.ColumnIndex = colApply.Index Then
            Dim newAppliedAmount As Decimal = 0.00
            Dim balanceAmount As Decimal = 0.00
            newAppliedAmount = xNullFunctions.decNull(dgMain.Rows(e.RowIndex).Cells(colApply.Index).Value)
            balanceAmount = xNullFunctions.decNull(dgMain.Rows(e.RowIndex).Cells(colBalanceDue.Index).Value)

            ' ClampApplicationAmount receives the typed amount and the row's balance due, and its
            ' result replaces the cell value.
            dgMain.Rows(e.RowIndex).Cells(colApply.Index).Value = PaymentAmountFunctions.ClampApplicationAmount(newAppliedAmount, balanceAmount)

            ' Stored before formatting, while the cell still holds the clamped number.
            DirectCast(dgMain.Rows(e.RowIndex).Tag, APClasses.InvoiceLineItem).PaymentAmount = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            ' Shown as currency once stored; LoadPayment reads the cell back through decNull.
            dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatCurrency(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

            Me.CheckAmount = 0.00
            For i As Integer = 0 To dgMain.Rows.Count - 1
                CheckAmount = Global.APFunctions.PaymentAmountFunctions.AddToPaymentTotal(CheckAmount, xNullFunctions.decNull(dgMain.Rows(i).Cells(colApply.Name).Value), DirectCast(dgMain.Rows(i).Tag, InvoiceLineItem).VendorCredit)
            Next

            Dim s As String = ""
            ' Rebuilds the pages so the preview shows the new amount; LoadPayment sums the column
            ' again itself.
            LoadPayment(s)

        End If
    End Sub


    ''' <summary>
    ''' The memo appears on the check, so leaving the box rebuilds the pages.
    ''' </summary>
    Private Sub txtMemo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMemo.Leave
        Dim s As String = ""
        LoadPayment(s)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Toggles between the check and stub previews by comparing the caption, so the designer text "
    ''' Show Stub", with its leading space, must match exactly.
    ''' </summary>
    Private Sub btnShowStub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowStub.Click
        If btnShowStub.Text = " Show Stub" Then
            btnShowStub.Text = " Show Check"
            pbStub.Visible = True
            pbCheck.Visible = False
            Me.btnShowStub.ImageIndex = 5
            ' Paging buttons appear only when there is more than one page, starting with Left
            ' disabled for the first page.
            Me.btnRight.Visible = (Me.mCheckPages.Count > 1)
            Me.btnLeft.Visible = (Me.mCheckPages.Count > 1)
            Me.btnRight.Enabled = True
            Me.btnLeft.Enabled = False
        Else
            btnShowStub.Text = " Show Stub"
            pbStub.Visible = False
            pbCheck.Visible = True
            Me.btnShowStub.ImageIndex = 6
            Me.btnRight.Visible = False
            Me.btnLeft.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the calendar only when the click falls inside the date area and the pointer is already
    ''' tracked over it in curRect.
    ''' </summary>
    Private Sub pbCheck_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCheck.MouseClick
        ' Converts picture box pixels to page coordinates: with res 304 the factor is about 3.49,
        ' so a click at (100, 20) tests the point (349, 69).
        Dim resX As Decimal = res / 87
        If rectDate.Contains(e.X * resX, e.Y * resX) And curRect = rectDate Then
            Dim clndr As New frmCalendar
            Dim ckDate As Date = CheckDate
            ' The calendar is placed near the date area: 2475 in page units is about 708 pixels,
            ' minus the calendar's width.
            clndr.Location = New Point(Me.Left + pbCheck.Left + (2475 / resX) - clndr.Width + 5, Me.Top + pbCheck.Top + rectDate.Bottom / resX + 21)
            If clndr.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' On accrual basis a check date before the invoice's GL posting date is refused
                ' and the date is left unchanged.
                If clndr.calMain.SelectionStart < curInvoice.PostingDate And curInvoice.APBasis = Enums.AccountingBasis.Accrual Then
                    MsgBox("Check date cannot be prior to invoice general ledger posting date.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' The new date rebuilds the pages, so the check shows it.
                CheckDate = clndr.calMain.SelectionRange.Start
                Dim s As String = ""
                LoadPayment(s)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tracks whether the pointer is over the date area and rebuilds the preview only when that
    ''' changes, not on every movement.
    ''' </summary>
    Private Sub pbCheck_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCheck.MouseMove
        Dim x As New Rectangle()
        Dim resX As Decimal = res / 87
        If rectDate.Contains(e.X * resX, e.Y * resX) Then
            x = rectDate
        End If
        ' And binds tighter than Or here, and the test is true whenever x differs from curRect, so
        ' the pages reload on entering or leaving the date area.
        If x = Nothing And Not curRect = Nothing Or x <> curRect Then
            curRect = x
            Dim s As String = ""
            LoadPayment(s)
        End If
    End Sub

    ''' <summary>
    ''' Steps back one stub page, stopping at page 1, and disables Left on the first page.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If Me.curPageNumber <= 1 Then
            Exit Sub
        End If

        Me.curPageNumber -= 1
        ShowCurrentStubPage()

        Me.btnLeft.Enabled = (Me.curPageNumber > 1)
        Me.btnRight.Enabled = True
    End Sub

    Private Sub btnRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRight.Click
        ' Stops at the last page; on a three-page check Right is disabled once page 3 is shown.
        If Me.curPageNumber >= Me.mCheckPages.Count Then
            Exit Sub
        End If

        Me.curPageNumber += 1
        ShowCurrentStubPage()

        Me.btnRight.Enabled = (Me.curPageNumber < Me.mCheckPages.Count)
        Me.btnLeft.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the stub of the current page; the page number is one-based, hence the - 1.
    ''' </summary>
    Private Sub ShowCurrentStubPage()
        Me.pbStub.Image = DirectCast(mCheckPages(Me.curPageNumber - 1), Common_Objects.CheckPage).Stub.Image
        Me.pbStub.Refresh()
    End Sub

End Class
