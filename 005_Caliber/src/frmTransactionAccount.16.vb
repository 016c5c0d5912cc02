' Builds a coupon book for the current unit account and transaction account, either by queuing
' coupon ranges for later or by rendering coupon images and printing them. The click handler first
' works out the client's fiscal year and asks CouponPrinting for candidate coupons. It then lets
' the user adjust them in frmCouponOptions. The print path collects bank, coupon-setting, client,
' lockbox, late-fee and printer-offset data into one DataSet before it draws anything. Each
' rendered image is stored as a positioned PrintOutObject in the form-level mArPrintOut list, and
' the page handlers are wired to a PrintDocument whenever a page fills up.
Imports BelteLin
Imports Telmevia.AP.BLL
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports EO.Pdf
Imports AlmeVo
Partial Public Class frmTransactionAccount
    Inherits XtraForm
    Implements ITransactionAccountView
    ''' <summary>
    ''' Every database or save failure shows its error text and ends the handler early, so nothing
    ''' after a failed step runs. Any exception is caught and shown as a message box.
    ''' </summary>
    Private Sub tsbPrintCouponBook_Click(sender As Object, e As EventArgs) Handles tsbPrintCouponBook.ItemClick
        Try
            ' The account's ClientID is used only to read that client's fiscal-year start month.
            Dim xAcctID As Int32 = mCurUnitAccount.ClientID
            Dim xError As String = ""
            Dim SQL As String = ""
            SQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(xAcctID, 1)
            Dim lStartYear As Int32
            ' SelectScalarInteger fills lStartYear with the start month (1 to 12), even though the
            ' name suggests a year.
            If Not DT.SelectScalarInteger(SQL, lStartYear, xError) Then
                MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' If the fiscal year starts in a month later than today's, it began last calendar
            ' year. Example: start month 7 while today is in month 3 gives a range from the 1st of
            ' month 7 last year to the last day of month 6 this year.
            Dim lNewYear As Int32 = System.DateTime.Today().Year
            If lStartYear > System.DateTime.Today().Month Then
                lNewYear = System.DateTime.Today().Year - 1
            End If
            Dim dBegOfYear As New System.DateTime(lNewYear, lStartYear, 1, 0, 0, 0)
            ' Adding one year and subtracting one day makes the range end on the day before the
            ' next fiscal start.
            Dim dEndOfYear As System.DateTime = dBegOfYear.AddYears(1).AddDays(-1)

            Dim MyCoupon As New CouponPrinting()

            Dim lCouponObjects As New ArrayList
            Dim dBegDate As System.DateTime
            Dim dEndDate As System.DateTime

            ' dBegDate, dEndDate and lCouponObjects are output arguments that
            ' GetCouponsObjectsOrig fills from the account's billing records within the
            ' fiscal-year range.
            If Not MyCoupon.GetCouponsObjectsOrig(mCurUnitAccount.ID, mCurUnitTransactionAccount.TAcctID, dBegOfYear, dEndOfYear, dBegDate, dEndDate, lCouponObjects, False, xError) Then
                MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' With no billing records, one zero-amount coupon dated the 1st of next month is
            ' offered instead. The begin/end range then spans the 1st of this month to the 1st of
            ' next month, so the options form still has something to edit.
            If lCouponObjects.Count = 0 Then
                MsgBox("There are no applicable billing records from which to build a set of coupons, the coupons can be generated manually.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Dim NewCoupon As New CouponObject
                NewCoupon.CouponDate = New System.DateTime(System.DateTime.Today().Year, System.DateTime.Today().Month, 1).AddMonths(1)
                NewCoupon.Amount = 0
                lCouponObjects = New ArrayList
                lCouponObjects.Add(NewCoupon)

                dBegDate = New System.DateTime(System.DateTime.Today().Year, System.DateTime.Today().Month, 1)
                dEndDate = dBegDate.AddMonths(1)
            End If

            ' The dialog receives the 1st of next month as its start date in two places, plus the
            ' fiscal-year bounds and the candidate coupons. After OK, its own coupon list replaces
            ' lCouponObjects.
            Dim mForm As New frmCouponOptions(New System.DateTime(System.DateTime.Today().AddMonths(1).Year, System.DateTime.Today().AddMonths(1).Month, 1), dEndDate, lCouponObjects, mCurUnitAccount.ID,
                                                            mCurUnitTransactionAccount.TAcctID,
                                                          dEndOfYear, dBegOfYear, New System.DateTime(System.DateTime.Today().AddMonths(1).Year, System.DateTime.Today().AddMonths(1).Month, 1), dEndDate)

            If mForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                lCouponObjects = mForm.GetCouponObjects
                Dim xCouponNote As String = mForm.CouponNote

                ' On the queue path each coupon becomes a QueuedCoupon tagged with the account,
                ' transaction account and client. Coupons with the same amount and frequency are
                ' then merged into date ranges before saving.
                If mForm.QueueCoupons Then
                    Dim lQCouponArray As New ArrayList
                    For Each continuousCoupon As CouponObject In lCouponObjects
                        Dim mQueuedCoupon As New QueuedCoupon
                        mQueuedCoupon.Amount = continuousCoupon.Amount
                        mQueuedCoupon.TAcctID = mCurUnitTransactionAccount.TAcctID
                        mQueuedCoupon.CouponDate = continuousCoupon.CouponDate
                        mQueuedCoupon.Frequency = continuousCoupon.Frequency
                        mQueuedCoupon.UnitAccountID = mCurUnitAccount.ID
                        mQueuedCoupon.ClientID = mCurUnitAccount.ClientID
                        lQCouponArray.Add(mQueuedCoupon)
                    Next

                    'Consolidate
                    Dim lCConObjects As New ArrayList
                    ' The loop builds lCConObjects, where each entry stands for one
                    ' amount/frequency pair. A coupon with no matching entry starts a new one by
                    ' using itself as the group.
                    If lQCouponArray.Count > 0 Then
                        Dim mAmount As System.Decimal = CType(lQCouponArray(0), QueuedCoupon).Amount
                        For Each mCoupon As QueuedCoupon In lQCouponArray

                            Dim mNewCoupon As QueuedCoupon = mCoupon

                            ' When more than one entry matches, the last match in the list is the
                            ' one used.
                            For Each NewCoupon As QueuedCoupon In lCConObjects
                                If NewCoupon.Amount = mCoupon.Amount And NewCoupon.Frequency = mCoupon.Frequency Then
                                    mNewCoupon = NewCoupon
                                End If
                            Next
                            ' The period length comes from each coupon's own frequency. EndDate
                            ' grows to the latest coupon date plus one period.
                            Select Case mCoupon.Frequency
                                Case AlmeVo.Enums.StatementFrequencies.Annually
                                    If mNewCoupon.EndDate < mCoupon.CouponDate.AddMonths(12) Then
                                        mNewCoupon.EndDate = mCoupon.CouponDate.AddMonths(12)
                                    End If
                                Case AlmeVo.Enums.StatementFrequencies.Monthly
                                    If mNewCoupon.EndDate < mCoupon.CouponDate.AddMonths(1) Then
                                        mNewCoupon.EndDate = mCoupon.CouponDate.AddMonths(1)
                                    End If
                                Case AlmeVo.Enums.StatementFrequencies.Quarterly
                                    If mNewCoupon.EndDate < mCoupon.CouponDate.AddMonths(3) Then
                                        mNewCoupon.EndDate = mCoupon.CouponDate.AddMonths(3)
                                    End If
                                Case AlmeVo.Enums.StatementFrequencies.Semi_Annually
                                    If mNewCoupon.EndDate < mCoupon.CouponDate.AddMonths(6) Then
                                        mNewCoupon.EndDate = mCoupon.CouponDate.AddMonths(6)
                                    End If

                            End Select

                            ' The start date moves back to the earliest coupon date in the group.
                            ' It is also replaced when the current start is earlier than 1/1/2001.
                            If mNewCoupon.StartDate > mCoupon.CouponDate Or mNewCoupon.StartDate < #1/1/2001# Then
                                mNewCoupon.StartDate = mCoupon.CouponDate
                            End If

                            ' Contains compares by reference here, so a group object is added once
                            ' even though later coupons update it in place.
                            If Not lCConObjects.Contains(mNewCoupon) Then
                                lCConObjects.Add(mNewCoupon)
                            End If

                        Next
                    End If

                    ' Subtracting one month from EndDate makes the range end on the last coupon's
                    ' date. Example: monthly 100.00 coupons in months 1, 2 and 3 grow EndDate to
                    ' month 4, and the save stores months 1 through 3.
                    For Each QCoupon As QueuedCoupon In lCConObjects
                        QCoupon.EndDate = QCoupon.EndDate.AddMonths(-1)
                        ' Saving stops at the first failure; groups saved before it stay saved.
                        If Not QCoupon.Save(xError) Then
                            MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    Next

                    ' The note is created only after every group has saved.
                    Me.CreateNote(xError)

                    MsgBox("Coupon items have been successfully created in the Coupon Queue.", MsgBoxStyle.Information, "Success")
                Else

                    ''Check Client configuration for Printing
                    Dim mCoupons As New DataSet
                    ' The client's default bank link is loaded into the "Bank" table of mCoupons.
                    ' The coupon-setting, client-setting and printer tables are added to the same
                    ' DataSet later.
                    SQL = "EXEC [LoadDefaultAutomationBankAccount] " & xNullFunctions.iNull(mCurUnitAccount.ClientID, 1)
                    If Not DT.SelectFill(SQL, "Bank", mCoupons, xError) Then
                        MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    Dim CurBank As Bank = Nothing
                    Dim xID As Int32 = 0
                    Dim xLegalName As String = ""
                    Dim xCouponAddressBlock As String = ""
                    For Each dr As DataRow In mCoupons.Tables("Bank").Rows
                        CurBank = New Bank(dr)
                        xID = xNullFunctions.iNull(dr("CouponSettingID"))
                        xLegalName = xNullFunctions.sNull(dr("LegalName"))
                        xCouponAddressBlock += xNullFunctions.sNull(dr("LegalName")) + vbCrLf +
                                                xNullFunctions.sNull(dr("RemitAddress1")) + vbCrLf +
                                                IIf(xNullFunctions.sNull(dr("RemitAddress2")) = "", "", xNullFunctions.sNull(dr("RemitAddress2")) + vbCrLf) +
                                                xNullFunctions.sNull(dr("RemitCity")) + ", " + xNullFunctions.sNull(dr("RemitState")) + "  " + xNullFunctions.sNull(dr("RemitZip"))
                        Exit For
                    Next


                    ' An empty Bank table leaves CurBank as Nothing, and printing stops with a
                    ' message.
                    If CurBank Is Nothing Then
                        MsgBox("There is no Primary Bank Link configured for this Client.  Coupons cannot be created.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' By default the transaction account number is appended after a hyphen. The
                    ' bank flag below can turn that off, and a client with AccountNumbersRun turns
                    ' it back on.
                    Dim mIncludeTAcctExtentionNumber As Boolean = True
                    Dim mAcctNumber As String = mCurUnitAccount.AccountNumber

                    'Check the bank setting
                    If CurBank.RemoveTAcctExtensionFromCoupons Then
                        mIncludeTAcctExtentionNumber = False
                    End If

                    Dim mRunNumbers As Boolean = False
                    If CType(Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, mCurUnitAccount.ClientID), Client).AccountNumbersRun Then
                        mIncludeTAcctExtentionNumber = True
                        mRunNumbers = True
                    End If

                    'Overrides both on purpose
                    Dim mAcctPacFundNumber As String = ""

                    ' With run numbers, GetTAcctNumber is called with True and its result is
                    ' joined directly to the account number. Otherwise the result of
                    ' GetTAcctNumber with False follows a hyphen, or nothing is added when the
                    ' extension is excluded.
                    If mRunNumbers Then
                        mAcctPacFundNumber = mAcctNumber & GetTAcctNumber(mCurUnitTransactionAccount.TAcctID, True)
                    Else
                        mAcctPacFundNumber = mAcctNumber & IIf(mIncludeTAcctExtentionNumber, "-" & GetTAcctNumber(mCurUnitTransactionAccount.TAcctID, False), "")
                    End If

                    Dim mQRURL As String = ""
                    Dim mQRCodeStatement As Boolean = Globals.gCore.CurrentClient.IncludeQRCodeStatements
                    ' A QR URL is requested only when the current client has QR statements
                    ' enabled. The request covers this one account number with the Universal
                    ' coupon format's campaign and time-to-live.
                    If mQRCodeStatement Then

                        Dim mQr As List(Of QRRequest) = New List(Of Common_Objects.QRRequest)
                        Dim retQr As QRRequest = New Common_Objects.QRRequest

                        retQr.Accounts.Add(New Common_Objects.QRAccounts(mAcctPacFundNumber, QRGenerator.GetCampaignByCouponFormat(AlmeVo.Enums.CouponTypes.Universal)))
                        retQr.ClientId = Globals.gCore.CurrentClient.ClientID
                        retQr.MgmtId = Globals.gMgmtCO.CustomerID
                        retQr.Ttl = QRGenerator.GetQrUrlTtlByFormat(AlmeVo.Enums.CouponTypes.Universal)
                        mQr.Add(retQr)
                        'Validate URLs
                        mQr = QRGenerator.GetValidatedQrUrls(mQr, 3, Globals.gMgmtCO.CustomerID, QRGenerator.GetCampaignByCouponFormat(AlmeVo.Enums.CouponTypes.Universal))

                        ' Only the first account of the first validated request supplies the URL.
                        ' If validation returns nothing, mQRURL stays empty.
                        If mQr.Count > 0 Then
                            If mQr(0).Accounts.Count > 0 Then
                                mQRURL = mQr(0).Accounts(0).QrUrl
                            End If
                        End If
                    End If

                    SQL = "EXEC LoadCouponSettings"
                    If Not DT.SelectFill(SQL, "CS", mCoupons, xError) Then
                        MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    Dim CS As DataRow = Nothing
                    ' The coupon setting is looked up by the bank row's CouponSettingID. If no row
                    ' has that ID, the first row flagged IsDefault is used instead.
                    Dim mCouponRow() As DataRow = mCoupons.Tables("CS").Select("CouponSettingID = " & xNullFunctions.iNull(xID, 1))
                    For rowIndex As Int32 = 0 To mCouponRow.Length - 1
                        CS = mCouponRow(rowIndex)
                        Exit For
                    Next

                    If CS Is Nothing Then
                        mCouponRow = mCoupons.Tables("CS").Select("IsDefault = " & xNullFunctions.bNull(True, 1))
                        For rowIndex As Int32 = 0 To mCouponRow.Length - 1
                            CS = mCouponRow(rowIndex)
                            Exit For
                        Next
                    End If


                    ' Only the first client coupon-settings row is read below. It supplies the
                    ' lockbox code, the tax ID (taken from ClientCode) and the late-day and
                    ' late-fee values.
                    If Not DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(mCurUnitAccount.ClientID, 1), "CCS", mCoupons, xError) Then
                        MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    SQL = "EXEC [GetAllPrinterSettings]"
                    If Not DT.SelectFill(SQL, "PrinterSettings", mCoupons, xError) Then
                        MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    Dim mTaxID As String = ""
                    Dim mLockboxCode As String = ""
                    Dim mStatementLateDays As Int32 = 0
                    Dim mStatementLateFee As Decimal = 0D
                    Dim mStatementLateFeePercentage As Decimal = 0D
                    For Each dr As DataRow In mCoupons.Tables("CCS").Rows
                        mLockboxCode = xNullFunctions.sNull(dr("LockboxCode"))
                        mTaxID = xNullFunctions.sNull(dr("ClientCode"))
                        mStatementLateDays = xNullFunctions.iNull(dr("StatementLateDays"))
                        mStatementLateFee = xNullFunctions.decNull(dr("StatementLateFee"))
                        mStatementLateFeePercentage = xNullFunctions.decNull(dr("StatementLateFeePercentage"))
                        Exit For
                    Next

                    SQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcctByGroup] " & xNullFunctions.iNull(mCurUnitAccount.GroupID, 1)
                    Dim PrintCoupons As New DataSet
                    If Not DT.SelectFill(SQL, "VPC", PrintCoupons, xError) Then
                        MsgBox(xError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' A validation posting code row for this transaction account overrides the
                    ' client lockbox code. With several matching rows, the last one wins.
                    mCouponRow = PrintCoupons.Tables("VPC").Select("TAcctID = " & xNullFunctions.iNull(mCurUnitTransactionAccount.TAcctID, 1))
                    For rowIndex As Int32 = 0 To mCouponRow.Length - 1
                        mLockboxCode = xNullFunctions.sNull(mCouponRow(rowIndex)("LockboxCode"))
                    Next

                    ' A zero late-day setting falls back to the management defaults, with at least
                    ' day 1. Only one fee kind is kept: a flat-rate type zeroes the percentage,
                    ' and any other type zeroes the flat fee.
                    If mStatementLateDays = 0 Then
                        mStatementLateDays = Math.Max(1, gMgmtCO.DefaultStatementLateDay)

                        If gMgmtCO.LateFeeType = Common_Objects.Client.LateFeeTypes.FlatRate Then
                            mStatementLateFee = gMgmtCO.DefaultStatementFixedLateFee
                            mStatementLateFeePercentage = 0D
                        Else
                            mStatementLateFeePercentage = gMgmtCO.DefaultStatementPercentageLateFee
                            mStatementLateFee = 0D
                        End If
                    End If

                    ' mSettings decides the coupon size, which controls where each image goes on
                    ' the page and how many images fill a page.
                    Dim mSettings As New CouponSetting(CS, True)
                    Dim intCt As Int32 = 0

                    Dim CouponImage As Bitmap = Nothing
                    Dim NewPrintTop As Int32 = 0
                    Dim NewPrintLeft As Int32 = 0

                    Dim docc As New System.Drawing.Printing.PrintDocument

                    docc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                    docc.PrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                    AddHandler docc.PrintPage, AddressOf doc_PrintPage
                    AddHandler docc.QueryPageSettings, AddressOf doc_QueryPageSettings
                    ' Cancelling the printer dialog ends the handler before any coupon is
                    ' rendered.
                    If pd1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        docc.PrinterSettings = pd1.PrinterSettings
                        ' Offsets come from printer-setting rows with DocType 1 whose name matches
                        ' the chosen printer. With several matches, the last one wins; with none,
                        ' both offsets stay 0.
                        For Each dr As DataRow In mCoupons.Tables("PrinterSettings").Select("DocType = 1 AND Name = " & xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1))
                            NewPrintTop = xNullFunctions.iNull(dr("AdjUpDown"))
                            NewPrintLeft = xNullFunctions.iNull(dr("AdjRightLeft"))
                        Next
                    Else
                        RemoveHandler docc.PrintPage, AddressOf doc_PrintPage
                        docc.Dispose()
                        Exit Sub
                    End If

                    Dim CurrentHeightPosition = 0
                    mArPrintOut = New ArrayList
                    For Each NewCoupon As CouponObject In lCouponObjects
                        Dim DueDate As Date
                        ' The due date is day mStatementLateDays of the coupon's month when that
                        ' day is later than the coupon day, and otherwise of the next month,
                        ' capped at the month's length. Example: late day 15 and a coupon on the
                        ' 1st give the 15th of the same month; a coupon on the 20th gives the 15th
                        ' of next month; late day 31 in a 30-day month gives the 30th.
                        If mStatementLateDays > NewCoupon.CouponDate.Day Then
                            DueDate = New Date(NewCoupon.CouponDate.Year, NewCoupon.CouponDate.Month, Math.Min(mStatementLateDays, Date.DaysInMonth(NewCoupon.CouponDate.Year, NewCoupon.CouponDate.Month)))
                        Else
                            DueDate = New Date(NewCoupon.CouponDate.AddMonths(1).Year, NewCoupon.CouponDate.AddMonths(1).Month, Math.Min(mStatementLateDays, Date.DaysInMonth(NewCoupon.CouponDate.AddMonths(1).Year, NewCoupon.CouponDate.AddMonths(1).Month)))
                        End If

                        ' A percentage fee is turned into a flat amount only while the flat fee is
                        ' zero. At 5% on 150.00 this gives 7.50. Each coupon uses its own amount.
                        Dim mCouponLateFee As Decimal = mStatementLateFee
                        If mStatementLateFeePercentage > 0 And mStatementLateFee = 0D Then
                            mCouponLateFee = Math.Round(NewCoupon.Amount * (mStatementLateFeePercentage / 100), 2)
                        End If

                        Dim MailAddr As String = ""
                        Dim UnitAddr As String = ""

                        ' Both addresses leave out empty in-care-of, unit number and second
                        ' address lines. The comma is omitted when the city is empty.
                        Dim mContact As Contact = mCurUnitAccount.PrimaryContact
                        MailAddr = IIf(mContact.InCareOf = "", "", mContact.InCareOf & vbCrLf) + mContact.Address1 +
                                                IIf(mContact.UnitNumber = "", "", " # " & mContact.UnitNumber) + vbCrLf +
                                                IIf(mContact.Address2 = "", "", mContact.Address2 & vbCrLf) +
                                                mContact.City + IIf(mContact.City = "", "", ", ") + mContact.State + " " + mContact.ZipCode
                        UnitAddr = mCurUnitAccount.Unit.Address1 +
                                                 IIf(mCurUnitAccount.Unit.UnitNumber = "", "", " # " & mCurUnitAccount.Unit.UnitNumber) + vbCrLf +
                                                IIf(mCurUnitAccount.Unit.Address2 = "", "", mCurUnitAccount.Unit.Address2 & vbCrLf) +
                                                mCurUnitAccount.Unit.City + IIf(mCurUnitAccount.Unit.City = "", "", ", ") + mCurUnitAccount.Unit.State + " " + mCurUnitAccount.Unit.Zip
                        Dim xClient As Client = CType(Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, mCurUnitAccount.ClientID), Client)
                        ' PrintCoupon draws the coupon into CouponImage. intCt passes the coupon's
                        ' position in the book, counting from 0.
                        If Not MyCoupon.PrintCoupon(CouponImage, CurBank.MgmtCoID, mTaxID, mLockboxCode, mAcctPacFundNumber, mCurUnitAccount.PrimaryContact.DisplayName, mCurUnitAccount.PrimaryContact.LastName1, mCurUnitAccount.PrimaryContact.FirstName1, MailAddr, UnitAddr, CStr(NewCoupon.Amount), CS, NewCoupon.CouponDate, mCouponLateFee, DueDate, xCouponAddressBlock, xLegalName, intCt, CurBank.ScanLineType, xLegalName, xCouponNote, xError, mQRCodeStatement, mQRURL) Then
                            MsgBox(xError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                        Dim myImageRect As SharedObjects.PrintOutObject
                        Dim myRect As RectangleF
                        Dim newx = -3
                        ' The vertical slot is taken from how many images are already in
                        ' mArPrintOut. Example: a Standard coupon with a page height of 1100 and
                        ' two images already placed lands at 0.25 * 1100 * 2 = 550.
                        Select Case mSettings.CouponDimensions
                            Case AlmeVo.Enums.CouponSizes.FullSheet
                                newx = 0
                                ' FullSheet slots are 366 units apart plus 1. The third image
                                ' (count 2) sits at 733, and the slot rectangle is one third of
                                ' the page height.
                                CurrentHeightPosition = 366 * mArPrintOut.Count + 1
                                myRect = New Rectangle(0, 0, docc.DefaultPageSettings.Bounds.Width, CInt(docc.DefaultPageSettings.Bounds.Height * (1 / 3)))

                            Case AlmeVo.Enums.CouponSizes.Standard
                                newx = 231
                                ' Standard and Side both use quarter-page slots. Standard is
                                ' shifted 231 units right with a 619-wide rectangle, and Side uses
                                ' the full page width from x 0.
                                CurrentHeightPosition = docc.DefaultPageSettings.Bounds.Height * 0.25 * mArPrintOut.Count
                                myRect = New Rectangle(0, 0, 619, CInt(docc.DefaultPageSettings.Bounds.Height * 0.25))

                            Case AlmeVo.Enums.CouponSizes.Side
                                newx = 0
                                CurrentHeightPosition = docc.DefaultPageSettings.Bounds.Height * 0.25 * mArPrintOut.Count
                                myRect = New Rectangle(0, 0, docc.DefaultPageSettings.Bounds.Width, CInt(docc.DefaultPageSettings.Bounds.Height * 0.25))
                        End Select

                        ' The printer offsets are scaled by 1.25. A left offset moves the image
                        ' right, and a top offset moves it up: a top value of 4 shifts it up by 5.
                        newx = newx + (NewPrintLeft * 1.25)
                        CurrentHeightPosition = CurrentHeightPosition - (NewPrintTop * 1.25)
                        myRect.X = newx
                        myRect.Y = CurrentHeightPosition
                        myImageRect = New SharedObjects.PrintOutObject(CouponImage, newx, CurrentHeightPosition, myRect)
                        mArPrintOut.Add(myImageRect)
                        ' A page is printed as soon as four quarter-size images, or three
                        ' full-sheet images, are in mArPrintOut. A fresh PrintDocument with the
                        ' same printer and handlers then takes over.
                        If (mSettings.CouponDimensions = AlmeVo.Enums.CouponSizes.Standard Or mSettings.CouponDimensions = AlmeVo.Enums.CouponSizes.Side) And mArPrintOut.Count = 4 Then
                            docc.Print()
                            RemoveHandler docc.PrintPage, AddressOf doc_PrintPage
                            RemoveHandler docc.QueryPageSettings, AddressOf doc_QueryPageSettings
                            docc.Dispose()
                            docc = Nothing
                            docc = New System.Drawing.Printing.PrintDocument
                            docc.PrinterSettings = pd1.PrinterSettings
                            docc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                            AddHandler docc.PrintPage, AddressOf doc_PrintPage
                            AddHandler docc.QueryPageSettings, AddressOf doc_QueryPageSettings
                        ElseIf mSettings.CouponDimensions = AlmeVo.Enums.CouponSizes.FullSheet And mArPrintOut.Count = 3 Then
                            docc.Print()
                            RemoveHandler docc.PrintPage, AddressOf doc_PrintPage
                            RemoveHandler docc.QueryPageSettings, AddressOf doc_QueryPageSettings
                            docc.Dispose()
                            docc = Nothing
                            docc = New System.Drawing.Printing.PrintDocument
                            docc.PrinterSettings = pd1.PrinterSettings
                            docc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                            AddHandler docc.PrintPage, AddressOf doc_PrintPage
                            AddHandler docc.QueryPageSettings, AddressOf doc_QueryPageSettings
                        End If
                        ' intCt advances once per coupon, whether or not a page was just printed.
                        intCt += 1
                    Next
                    ' Whatever is left in mArPrintOut after the loop goes out as a final partial
                    ' page. The last document is then unhooked and disposed.
                    If mArPrintOut.Count > 0 Then
                        docc.Print()
                    End If

                    RemoveHandler docc.PrintPage, AddressOf doc_PrintPage
                    RemoveHandler docc.QueryPageSettings, AddressOf doc_QueryPageSettings
                    docc.Dispose()
                    docc = Nothing
                End If
            End If
        Catch ex As Exception
            ' Exceptions from any step, including printing, are reported only by message. Coupon
            ' groups or pages completed before the error are not rolled back.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

End Class
