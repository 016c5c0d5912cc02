' Builds a PDF invoice for one unit account and contact from a prepared DataSet and returns its
' bytes through pdfBin. PrintInvoiceByPeriod first decides which transaction accounts get pages,
' and may append zero-amount placeholder rows to the caller's TransactionData table. It then sums
' the amounts and copies the delivery flags back to the caller. For each chosen account it draws a
' return address, a due-date and account-number box, an ACH note or QR code, a mailing block,
' notes and a paginated transaction table, and optionally a payment coupon whose fee date and late
' fee it computes. The lockbox-code DataSet and the default account list are loaded when not
' supplied, the lockbox set is handed back through its ByRef parameter, and iCount advances only
' when the final return is reached.
Imports Caliber.Base
Imports CaliberData
Imports AlmeVo
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class Statements

#Region " -> GenerationFuncitons"

    ''' <summary>
    ''' Returns False only when the lockbox query fails or an exception is caught, with eMsg holding
    ''' the message. Otherwise it returns True, but pdfBin can still be Nothing when the statement
    ''' is filtered out: a zero total, no account with a balance, or a balance outside dMin..dMax
    ''' when bLimit is set. ds is changed in place, because placeholder rows can be appended to its
    ''' TransactionData table. bEmailStatement, bMailStatement and EmailAddrSTR are outputs read
    ''' from the matching rows.
    ''' </summary>
    Public Function PrintInvoiceByPeriod(ByVal CurBank As Common_Objects.Bank, ByVal ClientCode As String, _
                                ByVal UnitAccountID As Integer, _
                                ByVal iClientID As Integer, _
                                ByVal prevDate As Date, _
                                ByVal curDate As Date, _
                                ByVal ddueDate As Date, _
                                ByVal DaysLateForFeeCharge As Integer, _
                                ByVal LateFeeFixedAmount As Decimal, _
                                ByVal LateFeePercentage As Decimal, _
                                ByVal ZeroBalanceStatements As Boolean, _
                                ByRef iCount As Integer, ByRef pdfBin As Byte(), _
                                ByVal sClientNoteString As String, _
                                ByVal sMgmtCoNote As String, _
                                ByVal RemitTo As String, _
                                ByVal PayableTo As String, _
                                ByVal CoupDR As DataRow, _
                                ByVal bIncludeCoupon As Boolean, _
                                ByVal HideFeeSelection As Boolean, _
                                ByVal tAcctIDS As ArrayList, _
                                ByVal ds As DataSet, _
                                ByVal bACHAccount As Boolean, _
                                ByRef bEmailStatement As Boolean, _
                                ByRef EmailAddrSTR As String, _
                                ByRef bMailStatement As Boolean, _
                                ByVal ContactID As Integer, _
                                ByRef eMsg As String, _
                                ByVal dMin As Decimal, _
                                ByVal dMax As Decimal, _
                                ByVal bLimit As Boolean, _
                                ByVal CouponNote As String, _
                                ByRef dsTAcctLockboxCode As DataSet, _
                                ByVal OverrideMMSetting As Boolean, _
                                ByVal returnAddressXModifier As Integer, _
                                ByVal returnAddressYModifier As Integer, _
                                ByVal mailingAddressXModifier As Integer, _
                                ByVal mailingAddressYModifier As Integer, _
                                ByVal retAddrFontSize As Decimal, _
                                ByVal recAddrFontSize As Decimal, _
                                ByVal pQRRequest As List(Of Common_Objects.QRRequest)) As Boolean

        ' Open balance of the account page being built. It is reset at the start of every
        ' account's table, so after the account loop it holds only the last account's balance, and
        ' that is the value the bLimit range test at the end compares.
        Dim dBal As Decimal = 0
        Dim sSQL As String = ""
        Try
            'Create DataTables Here
            If dsTAcctLockboxCode Is Nothing Then
                ' The lockbox lookup runs only when the caller passes no DataSet. Because the
                ' parameter is ByRef, the filled DataSet goes back to the caller, who can pass it
                ' into later calls to skip this query. Its TAPC table is searched by TAcctID and
                ' GroupID when each account page starts.
                sSQL = _
                "EXEC " & _
                "[GetValidationPostingCodesWithGroupAndTAcct]"
                dsTAcctLockboxCode = New DataSet
                ' A failed fill returns False at once, with eMsg as the fill call left it, before
                ' any PDF object is created.
                If Not Globals.DT.SelectFill(sSQL, "TAPC", dsTAcctLockboxCode, eMsg) Then Return False 'Error in SQL
            End If

            ' With no account list supplied, the client's default transaction account becomes the
            ' single requested account, so tAcctIDS holds a list from here on.
            If tAcctIDS Is Nothing Then
                sSQL = "EXEC GetDefaultTransAccountIDForClient " & AlmeVo.xNullFunctions.iNull(iClientID)
                Dim tAcctID As Integer = 0
                Globals.DT.SelectScalarInteger(sSQL, tAcctID)
                tAcctIDS = New ArrayList
                tAcctIDS.Add(tAcctID)
            End If

            ' acctDR becomes the first TransactionData row for this unit account and contact, and
            ' it supplies every name and address field drawn below. When no row matches it stays
            ' Nothing, no account page is drawn, and the close step later meets the no-pages case.
            Dim acctDR As DataRow = Nothing
            Dim bHasTrans As Boolean = False
            Dim sAcctNum As String = ""
            If Not ds.Tables("TransactionData") Is Nothing Then
                Dim acctDRs() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID))
                Dim i As Integer
                For i = 0 To acctDRs.Length - 1
                    acctDR = acctDRs(i)
                    sAcctNum = AlmeVo.xNullFunctions.sNull(acctDR("AccountNumber"))
                    Exit For
                Next i
            End If
            ' Each ID in HoldingAcctIDs gets its own first page, plus continuation pages if
            ' needed, in the order the IDs were added.
            Dim HoldingAcctIDs As New ArrayList

            ' Placeholder rows are staged in an empty clone with the same schema and appended only
            ' after the scan. As a result, the Select counts inside the loop see only the original
            ' rows.
            Dim AddRowsDT As DataTable = ds.Tables("TransactionData").Clone

            ' Every row for this unit and contact is classified. A row without TAcctID is treated
            ' as a sub-account row. A row with TAcctID queues accounts one way when zero-balance
            ' statements are on and another way when they are off.
            For Each dr As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID))
                ' A row without TAcctID queues every requested account ID, but only when it is the
                ' only row for this unit and contact. That way each requested account still gets a
                ' page without rows of its own. When other rows exist, a null row queues nothing.
                If IsDBNull((dr("TAcctID"))) Then
                    '' ''Sub Account----------------------
                    If ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID)).Length = 1 Then
                        For Each iid As Integer In tAcctIDS
                            HoldingAcctIDs.Add(iid)
                        Next
                    End If

                Else
                    '' ''Regular Account------------------
                    If ZeroBalanceStatements Then
                        ' With zero-balance statements on, every requested ID is queued, whether
                        ' or not it has rows. For a requested ID with no rows here, a copy of the
                        ' current row is staged as a placeholder. The AddRowsDT check allows only
                        ' one placeholder per call, made by whichever ID triggers it first.
                        For Each iid As Integer In tAcctIDS
                            If ds.Tables("TransactionData").Select("TAcctID = " & _
                                        AlmeVo.xNullFunctions.iNull(iid) & " AND UnitAccountID = " & _
                                        AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID)).Length = 0 Then
                                If Not HoldingAcctIDs.Contains(iid) Then
                                    HoldingAcctIDs.Add(iid)
                                End If
                                If AddRowsDT.Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID)).Length = 0 Then
                                    ' The copy keeps the row's name and address columns. TAcctID
                                    ' is cleared so the IS NULL fallback below finds it, SortOrder
                                    ' 1 keeps it out of the line items, and Amount 0 leaves the
                                    ' total unchanged.
                                    AddRowsDT.Rows.Add(dr.ItemArray)
                                    Dim bhtDR As DataRow = AddRowsDT.Rows(AddRowsDT.Rows.Count - 1)
                                    bhtDR("TAcctID") = System.DBNull.Value
                                    bhtDR("TAcctName") = System.DBNull.Value
                                    bhtDR("SortOrder") = 1
                                    bhtDR("Amount") = 0
                                    bhtDR("Description") = ""
                                End If

                            Else
                                If Not HoldingAcctIDs.Contains(iid) Then
                                    HoldingAcctIDs.Add(iid)
                                End If

                            End If
                        Next


                    Else
                        ' With zero-balance statements off, only accounts that appear in the rows
                        ' are queued. The ID must be non-zero, not yet queued, and among the
                        ' requested IDs. Example: requested {5, 9} with rows carrying TAcctID 5, 7
                        ' and 5 queues only 5.
                        If Not HoldingAcctIDs.Contains(AlmeVo.xNullFunctions.iNull(dr("TAcctID"))) And Not AlmeVo.xNullFunctions.iNull(dr("TAcctID")) = 0 Then
                            If tAcctIDS Is Nothing Then
                                HoldingAcctIDs.Add(AlmeVo.xNullFunctions.iNull(dr("TAcctID")))
                            ElseIf tAcctIDS.Contains(AlmeVo.xNullFunctions.iNull(dr("TAcctID"))) Then
                                HoldingAcctIDs.Add(AlmeVo.xNullFunctions.iNull(dr("TAcctID")))
                            End If
                        End If

                    End If

                End If
            Next
            ' Placeholders are added to the caller's TransactionData here. Both the later Selects
            ' in this call and the caller's own later use of ds therefore include them.
            For Each dr As DataRow In AddRowsDT.Rows
                ds.Tables("TransactionData").Rows.Add(dr.ItemArray)
            Next

            Dim TotalAmountDue As Decimal = 0
            ' The total covers every row for this unit and contact across all accounts, and
            ' placeholders add 0. Example: amounts 120.00, -20.00 and 0 give 100.00, so the
            ' statement goes ahead.
            For Each chgDR As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID))
                TotalAmountDue = TotalAmountDue + AlmeVo.xNullFunctions.decNull(chgDR("Amount"))

                ' The delivery outputs are overwritten on each row, so the last matching row
                ' decides them. With no matching rows, the caller's values stay as passed in.
                ' OverrideMMSetting forces mail on, email off and an empty address for every row.
                bEmailStatement = AlmeVo.xNullFunctions.bNull(chgDR("Email"))
                bMailStatement = AlmeVo.xNullFunctions.bNull(chgDR("MailStatement"))
                EmailAddrSTR = AlmeVo.xNullFunctions.sNull(chgDR("EmailAddress"))
                If OverrideMMSetting = True Then
                    bMailStatement = True
                    bEmailStatement = False
                    EmailAddrSTR = ""
                End If
            Next

            ' With nothing to bill and zero-balance statements off, the method returns True with
            ' no PDF. This return comes before the iCount increment at the end, so the count is
            ' not advanced.
            If TotalAmountDue = 0 And Not ZeroBalanceStatements Then
                pdfBin = Nothing
                Return True
            End If
            Dim maInv As New MemoryStream
            ' FeeDate is the date shown with the late-fee amount on the coupon, and it is also
            ' passed into the scan line. It stays equal to the due date when DaysLateForFeeCharge
            ' is zero or negative. Otherwise DaysLateForFeeCharge acts as a day of the month. If
            ' the due day has already reached that day, the fee date moves into the next month. If
            ' not, the fee date falls later in the due month, or months later for values above 31.
            Dim FeeDate As Date = ddueDate
            ' The test is >=, so a due day equal to DaysLateForFeeCharge also moves to the next
            ' month. Example: due on the 10th with a value of 10 gives the 10th of the following
            ' month, the same as a due date on the 20th would.
            If ddueDate.Day >= DaysLateForFeeCharge Then
                If DaysLateForFeeCharge > 0 Then
                    Dim tDay As Date
                    If DaysLateForFeeCharge > Date.DaysInMonth(ddueDate.Year, ddueDate.Month) Then
                        tDay = New Date(ddueDate.Year, ddueDate.Month, Date.DaysInMonth(ddueDate.Year, ddueDate.Month))
                    Else
                        tDay = New Date(ddueDate.Year, ddueDate.Month, Math.Max(DaysLateForFeeCharge, 1))
                    End If
                    ' AddMonths keeps the day when the next month has it and otherwise clamps to
                    ' that month's last day. Example: due on the 31st with a value of 31 gives the
                    ' 30th when the next month has 30 days.
                    FeeDate = tDay.AddMonths(1)
                End If
            Else
                If DaysLateForFeeCharge > 0 Then
                    ' A value of 31 means the last day of the due month. Larger values are split
                    ' into whole 30-day months plus a remainder day. Example: 45 gives tMonth 1
                    ' and tDay 15, the 15th of the month after the due month. Example: 60 gives
                    ' tMonth 2 and tDay 0, and Math.Max lifts day 0 to the 1st.
                    If DaysLateForFeeCharge > 30 Then
                        If DaysLateForFeeCharge = 31 Then
                            FeeDate = New Date(ddueDate.Year, ddueDate.Month, Date.DaysInMonth(ddueDate.Year, ddueDate.Month))
                        Else
                            Dim tDay, tMonth As Integer
                            tDay = DaysLateForFeeCharge Mod 30
                            tMonth = Math.Floor(DaysLateForFeeCharge / 30)
                            ' A remainder day past the target month's length is clamped to that
                            ' month's last day. Example: a remainder of 30 landing in a 28-day
                            ' month gives the 28th.
                            If Date.DaysInMonth(ddueDate.AddMonths(tMonth).Year, ddueDate.AddMonths(tMonth).Month) < tDay Then
                                FeeDate = New Date(ddueDate.AddMonths(tMonth).Year, ddueDate.AddMonths(tMonth).Month, Date.DaysInMonth(ddueDate.AddMonths(tMonth).Year, ddueDate.AddMonths(tMonth).Month))
                            Else
                                FeeDate = New Date(ddueDate.AddMonths(tMonth).Year, ddueDate.AddMonths(tMonth).Month, Math.Max(tDay, 1))
                            End If
                        End If

                    Else
                        ' A value from 1 to 30 that the due day has not reached yet becomes that
                        ' day of the due month, clamped to the month's length. Example: due on the
                        ' 5th with 30 in a 28-day month gives the 28th.
                        If Date.DaysInMonth(ddueDate.Year, ddueDate.Month) < DaysLateForFeeCharge Then
                            FeeDate = New Date(ddueDate.Year, ddueDate.Month, Date.DaysInMonth(ddueDate.Year, ddueDate.Month))
                        Else
                            FeeDate = New Date(ddueDate.Year, ddueDate.Month, Math.Max(DaysLateForFeeCharge, 1))
                        End If

                    End If

                End If
            End If
            ' sBarCode is filled only while a coupon is being built and is then handed into the
            ' coupon image.
            Dim sBarCode As String = ""

            ' The PDF is written into the maInv memory stream. The document must be opened before
            ' anything is drawn on the writer's direct content.
            Dim myDoc As iTextSharp.text.Document = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
            Dim MyWriter As PdfWriter = PdfWriter.GetInstance(myDoc, maInv)
            myDoc.Open()

            ' All layout is absolute. Every table is written with WriteSelectedRows onto this
            ' direct content at coordinates measured from the page's bottom-left corner, and the y
            ' value given is the table's top edge. Nothing flows through the document's own
            ' layout.
            Dim cb As PdfContentByte = MyWriter.DirectContent
            ' Pagination state for the transaction table. SubRow counts rows added since the last
            ' write, and RowCount counts the extra slots charged for tall rows. PrintedRows counts
            ' table rows already written, bIsSubPage marks continuation pages, and bBottomLine
            ' holds the top edge for the next write.
            Dim RowCount As Integer = 0
            Dim firstPage As Boolean = True
            Dim TotalRows As Integer
            Dim SubTotalRows As Integer
            Dim SubRow As Integer
            Dim PrintedRows As Integer
            Dim bIsSubPage As Boolean
            Dim bBottomLine As Single

            ' With no matching account row, the account loop is skipped entirely and the document
            ' is closed with no pages.
            If Not acctDR Is Nothing Then
                For Each iid As Integer In HoldingAcctIDs

                    Dim sDiv As String = ""

                    ' sDiv takes the LockboxCode of the last TAPC row matching this account and
                    ' the account row's GroupID, and stays empty when none matches. It feeds both
                    ' the scan line and the coupon.
                    For Each gR As DataRow In dsTAcctLockboxCode.Tables("TAPC").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(iid) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(acctDR("GroupID")))

                        sDiv = AlmeVo.xNullFunctions.sNull(gR("LockboxCode"))

                    Next

                    ' Every account after the first starts on a new page, with letter size set
                    ' again and the page count reset.
                    If Not firstPage Then
                        myDoc.NewPage()
                        myDoc.SetPageSize(iTextSharp.text.PageSize.LETTER)
                        myDoc.ResetPageCount()
                    End If
                    firstPage = False
                    cb.BeginText()
                    Dim PageHeight As Integer = myDoc.PageSize.Height - myDoc.TopMargin
                    ' PageWidth is the printable width between the margins, and the table widths
                    ' below are fractions of it. BeginPage is the x of the mailing block, 32
                    ' points inside the left margin, and it is also subtracted from the widths of
                    ' table2 and table3.
                    Dim PageWidth As Integer = myDoc.PageSize.Width - myDoc.LeftMargin - myDoc.RightMargin
                    Dim baseFont As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
                    Dim BeginPage As Integer = myDoc.LeftMargin + 32
                    cb.SetFontAndSize(baseFont, 11)
                    Dim sFromStreet As String = ""
                    Dim sFromStreet2 As String = ""
                    Dim sFromCSZ As String = ""
                    Dim sFromPhone As String = ""


                    ' The return address uses the billing address when BillingAddress1 is filled
                    ' and the management company's address otherwise. The city line always
                    ' contains the ', ' separator, so it is never empty and is always printed,
                    ' even when every part is blank.
                    If Not AlmeVo.xNullFunctions.sNull(acctDR("BillingAddress1")) = "" Then
                        'Utilize billing address
                        sFromStreet = AlmeVo.xNullFunctions.sNull(acctDR("BillingAddress1"))
                        sFromStreet2 = AlmeVo.xNullFunctions.sNull(acctDR("BillingAddress2"))
                        sFromCSZ = AlmeVo.xNullFunctions.sNull(acctDR("BillingCity")) & ", " & _
                        AlmeVo.xNullFunctions.sNull(acctDR("BillingState")) & " " & _
                        AlmeVo.xNullFunctions.sNull(acctDR("BillingZip"))

                    ElseIf Not AlmeVo.xNullFunctions.sNull(acctDR("BillingAddress1")) = "" Then
                        'utilize billing address 1
                        sFromStreet = AlmeVo.xNullFunctions.sNull(acctDR("BillingAddress1"))
                        sFromStreet2 = AlmeVo.xNullFunctions.sNull(acctDR("BillingAddress2"))
                        sFromCSZ = AlmeVo.xNullFunctions.sNull(acctDR("BillingCity")) & ", " & _
                        AlmeVo.xNullFunctions.sNull(acctDR("BillingState")) & " " & _
                        AlmeVo.xNullFunctions.sNull(acctDR("BillingZip"))


                    Else
                        sFromStreet = Globals.gMgmtCO.Address.Address1
                        sFromStreet2 = Globals.gMgmtCO.Address.Address2
                        sFromCSZ = Globals.gMgmtCO.Address.City & ", " & _
                        Globals.gMgmtCO.Address.State & " " & _
                        Globals.gMgmtCO.Address.Zip
                    End If
                    ' The phone line always comes from the account row's BillingPhone, whichever
                    ' address was chosen above.
                    sFromPhone = AlmeVo.xNullFunctions.sNull(acctDR("BillingPhone"))

                    Dim fSmall As Font = FontFactory.GetFont(FontFactory.HELVETICA, 10, Font.NORMAL)
                    Dim fReturn As Font = FontFactory.GetFont(FontFactory.HELVETICA, retAddrFontSize, Font.NORMAL)
                    Dim fRetBold As Font = FontFactory.GetFont(FontFactory.HELVETICA, retAddrFontSize, Font.BOLD)

                    ' tblTo is half the printable width minus 2. Its first line is
                    ' ClientLegalName, falling back to ClientName when that is empty, in bold at
                    ' the return-address size. Empty address parts add no cell, so the block
                    ' closes up.
                    Dim tblTo As New PdfPTable(1)
                    tblTo.TotalWidth = (PageWidth * 0.5) - 2
                    Dim c As New PdfPCell(New Phrase(IIf(AlmeVo.xNullFunctions.sNull(acctDR("ClientLegalName")) = "", AlmeVo.xNullFunctions.sNull(acctDR("ClientName")), AlmeVo.xNullFunctions.sNull(acctDR("ClientLegalName"))).ToString(), fRetBold))
                    c.Border = 0
                    c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    tblTo.AddCell(c)

                    If sFromStreet <> "" Then
                        c = New PdfPCell(New Phrase(sFromStreet, fReturn))

                        c.Border = 0
                        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        tblTo.AddCell(c)
                    End If
                    If sFromStreet2 <> "" Then
                        c = New PdfPCell(New Phrase(sFromStreet2, fReturn))

                        c.Border = 0
                        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        tblTo.AddCell(c)
                    End If

                    If sFromCSZ <> "" Then
                        c = New PdfPCell(New Phrase(sFromCSZ, fReturn))

                        c.Border = 0
                        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        tblTo.AddCell(c)
                    End If
                    If sFromPhone <> "" Then
                        c = New PdfPCell(New Phrase(sFromPhone, fReturn))

                        c.Border = 0
                        c.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        tblTo.AddCell(c)
                    End If

                    ' Because the y value is the table's top, a positive returnAddressYModifier
                    ' moves the block down and a positive X modifier moves it right. Example: with
                    ' zero modifiers the block starts 6 points inside the left margin, with its
                    ' top 10 points under the top margin.
                    tblTo.WriteSelectedRows(0, -1, myDoc.LeftMargin + 6 + returnAddressXModifier, myDoc.PageSize.Height - myDoc.TopMargin - 10 - returnAddressYModifier, cb)

                    Dim T3Font As Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, Font.NORMAL)
                    Dim T4Font As Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, Font.BOLD)
                    ' table4 is a 2×2 bordered box, 30% of the printable width, aligned to the
                    ' right margin: the Due Date and Account Number headings sit over their
                    ' values. The same table is written again at the top of every continuation
                    ' page, and its height positions the ACH note and the QR code.
                    Dim w4(1) As Single
                    w4(0) = (PageWidth * 0.15)
                    w4(1) = (PageWidth * 0.15)
                    Dim table4 As New PdfPTable(w4)
                    table4.TotalWidth = (PageWidth * 0.3)


                    Dim pdfCell4 As PdfPCell = New PdfPCell(New Phrase("Due Date", T4Font))
                    pdfCell4.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                    pdfCell4.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    table4.AddCell(pdfCell4)
                    pdfCell4 = New PdfPCell(New Phrase("Account Number", T4Font))
                    pdfCell4.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                    pdfCell4.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    table4.AddCell(pdfCell4)
                    ' A due date earlier than the literal cutoff tested here prints as Upon
                    ' Receipt. The coupon applies the same test to its due text.
                    If ddueDate < #1/1/2001# Then
                        pdfCell4 = New PdfPCell(New Phrase("Upon Receipt", T3Font))
                    Else
                        pdfCell4 = New PdfPCell(New Phrase(ddueDate.ToShortDateString(), T3Font))
                    End If
                    pdfCell4.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                    pdfCell4.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    table4.AddCell(pdfCell4)
                    ' The number is built per transaction account from the client, bank, row
                    ' account number and iid. The QR code receives this value, and the coupon
                    ' repeats the same call.
                    Dim sAccountNumber As String = GetAccountNumber(iClientID, CurBank, sAcctNum, iid, False)

                    pdfCell4 = New PdfPCell(New Phrase(sAccountNumber, T3Font))
                    pdfCell4.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                    pdfCell4.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    table4.AddCell(pdfCell4)
                    table4.WriteSelectedRows(0, -1, myDoc.PageSize.Width - myDoc.RightMargin - table4.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 16, cb)

                    Dim AchStatementNoteHeight As Single = 0

                    ' For ACH accounts with a management company ACH note, a single bordered box
                    ' of table4's width is written below the due-date box. Its height is kept so
                    ' it can be added to the offset given to the QR code.
                    If bACHAccount = True And Not Globals.gMgmtCO.AchStatementNote = "" Then

                        Dim w5(0) As Single
                        w5(0) = (PageWidth * 0.3)
                        Dim table5 As New PdfPTable(w5)
                        table5.TotalWidth = (PageWidth * 0.3)

                        Dim pdfCell5 As PdfPCell = New PdfPCell(New Phrase(Globals.gMgmtCO.AchStatementNote, T4Font))
                        pdfCell5.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                        pdfCell5.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table5.AddCell(pdfCell5)
                        table5.WriteSelectedRows(0, 1, myDoc.PageSize.Width - myDoc.RightMargin - table5.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 28 - table5.TotalHeight, cb)
                        AchStatementNoteHeight = table5.TotalHeight
                    End If


                    'Add QR Code
                    If Not bACHAccount Then
                        ' Only non-ACH accounts get a QR code, and in that case the ACH note was
                        ' not drawn, so the offset passed is table4's height plus 10. The x passed
                        ' is table4's left edge plus 5.
                        AchStatementNoteHeight = AchStatementNoteHeight + 10

                        GenerateQRCode(myDoc, MyWriter, ds, pQRRequest, sAccountNumber, myDoc.PageSize.Width - myDoc.RightMargin - table4.TotalWidth + 5, table4.TotalHeight + AchStatementNoteHeight, iClientID)
                    End If
                    'Invoice Label
                    Dim f As Font = FontFactory.GetFont(FontFactory.HELVETICA, 14, Font.BOLD)
                    ' The title is centered across the printable width. Its top is set at 72% of
                    ' the page height plus 4 plus the label's own height, which on a 792-point
                    ' letter page is 574.24 plus that height.
                    Dim InvLabel As New PdfPTable(1)
                    InvLabel.TotalWidth = PageWidth

                    Dim PdfCell3 As New PdfPCell(New Phrase("Invoice", f))
                    PdfCell3.Border = Rectangle.NO_BORDER
                    PdfCell3.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    InvLabel.AddCell(PdfCell3)
                    InvLabel.WriteSelectedRows(0, -1, myDoc.LeftMargin, myDoc.PageSize.Height - (myDoc.PageSize.Height * 0.28) + 4 + InvLabel.TotalHeight, cb)

                    ' Both tables have two columns with relative widths 50:30, stretched to
                    ' PageWidth minus BeginPage. table2 is the first page's mailing block, with
                    ' the recipient in the left column and the property RE lines in the right.
                    ' table3 repeats only the recipient, with blank right cells, for continuation
                    ' pages. Cells fill left to right, so each optional line must add a pair of
                    ' cells to keep the columns aligned.
                    Dim w2(1) As Single
                    w2(0) = PageWidth * 0.5
                    w2(1) = PageWidth * 0.3

                    Dim table2 As New PdfPTable(w2)
                    Dim table3 As New PdfPTable(w2)

                    table2.DefaultCell.Border = Rectangle.NO_BORDER
                    table2.TotalWidth = PageWidth - BeginPage
                    cb.SetFontAndSize(baseFont, 9)

                    table3.DefaultCell.Border = Rectangle.NO_BORDER
                    table3.TotalWidth = PageWidth - BeginPage
                    cb.SetFontAndSize(baseFont, 9)


                    Dim PdfCell As PdfPCell = New PdfPCell(New Phrase(AlmeVo.xNullFunctions.sNull(acctDR("r_DisplayName")), fSmall))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table2.AddCell(PdfCell)
                    PdfCell = New PdfPCell(New Phrase(AlmeVo.xNullFunctions.sNull(acctDR("r_DisplayName")), fSmall))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table3.AddCell(PdfCell)
                    ' With a care-of name, a blank cell completes the display-name row and the C/O
                    ' line starts the next row on the left, so the RE line added after it sits
                    ' beside C/O. Without a care-of name, RE shares the display name's row.
                    If AlmeVo.xNullFunctions.sNull(acctDR("r_InCareOf")) <> "" Then

                        PdfCell = New PdfPCell(New Phrase("", fSmall))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table2.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("C/O " & AlmeVo.xNullFunctions.sNull(acctDR("r_InCareOf")), fSmall))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table2.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("", fSmall))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table3.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("C/O " & AlmeVo.xNullFunctions.sNull(acctDR("r_InCareOf")), fSmall))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table3.AddCell(PdfCell)

                    End If

                    ' Builds the property's city line, adding a separator only after a non-empty
                    ' part. Example: city, state and zip give 'City, State Zip', and without a
                    ' city the line becomes 'State Zip'.
                    Dim UnitAddress2 As String = ""
                    If Not AlmeVo.xNullFunctions.sNull(acctDR("u_City")) = "" Then
                        UnitAddress2 = AlmeVo.xNullFunctions.sNull(acctDR("u_city"))
                    End If

                    If Not AlmeVo.xNullFunctions.sNull(acctDR("u_state")) = "" Then
                        UnitAddress2 = UnitAddress2 & IIf(UnitAddress2 = "", "", ", ") & AlmeVo.xNullFunctions.sNull(acctDR("u_State"))

                    End If

                    UnitAddress2 = UnitAddress2 & IIf(UnitAddress2 = "", "", " ") & AlmeVo.xNullFunctions.sNull(acctDR("u_ZipCode"))

                    Dim RE As String = ""
                    ' The RE line is the property's first address line, followed by ' # ' and the
                    ' unit number when one exists.
                    RE = "RE: " & AlmeVo.xNullFunctions.sNull(acctDR("u_Address1")) & IIf(AlmeVo.xNullFunctions.sNull(acctDR("u_UnitNumber")) = "", "", " # " & AlmeVo.xNullFunctions.sNull(acctDR("u_UnitNumber")))
                    PdfCell = New PdfPCell(New Phrase(RE, fReturn))

                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table2.AddCell(PdfCell)

                    PdfCell = New PdfPCell(New Phrase("", fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table3.AddCell(PdfCell)

                    PdfCell = New PdfPCell(New Phrase(AlmeVo.xNullFunctions.sNull(acctDR("r_Address1")) & IIf(AlmeVo.xNullFunctions.sNull(acctDR("r_UnitNumber")) <> "", " " & xNullFunctions.sNull(acctDR("r_UnitNumber")), ""), fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table2.AddCell(PdfCell)
                    PdfCell = New PdfPCell(New Phrase(AlmeVo.xNullFunctions.sNull(acctDR("r_Address1")) & IIf(AlmeVo.xNullFunctions.sNull(acctDR("r_UnitNumber")) <> "", " " & xNullFunctions.sNull(acctDR("r_UnitNumber")), ""), fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table3.AddCell(PdfCell)

                    ' The property's city line goes in table2's right column, indented by the
                    ' leading spaces so it lines up under the RE text. table3 gets a blank cell in
                    ' the same position.
                    PdfCell = New PdfPCell(New Phrase("       " & UnitAddress2, fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table2.AddCell(PdfCell)

                    PdfCell = New PdfPCell(New Phrase("", fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    table3.AddCell(PdfCell)

                    ' The recipient's city line is built with the same separator rule as the
                    ' property's.
                    Dim r_CountryCityStateZip As String = ""
                    If Not xNullFunctions.sNull(acctDR("r_City")) = "" Then
                        r_CountryCityStateZip = xNullFunctions.sNull(acctDR("r_city"))
                    End If

                    If Not xNullFunctions.sNull(acctDR("r_state")) = "" Then
                        r_CountryCityStateZip = r_CountryCityStateZip & IIf(r_CountryCityStateZip = "", "", ", ") & xNullFunctions.sNull(acctDR("r_State"))

                    End If

                    r_CountryCityStateZip = r_CountryCityStateZip & IIf(r_CountryCityStateZip = "", "", " ") & xNullFunctions.sNull(acctDR("r_ZipCode"))

                    ' An optional second recipient line is added as a pair with a blank right cell
                    ' in both tables. It falls between the first address line and the city line.
                    If Not xNullFunctions.sNull(acctDR("r_Address2")) = "" Then
                        PdfCell = New PdfPCell(New Phrase(xNullFunctions.sNull(acctDR("r_Address2")), fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table2.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("", fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        table2.AddCell(PdfCell)
                        PdfCell = New PdfPCell(New Phrase(xNullFunctions.sNull(acctDR("r_Address2")), fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table3.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("", fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        table3.AddCell(PdfCell)

                    End If

                    PdfCell = New PdfPCell(New Phrase(r_CountryCityStateZip, fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table2.AddCell(PdfCell)
                    PdfCell = New PdfPCell(New Phrase(r_CountryCityStateZip, fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    table3.AddCell(PdfCell)


                    ' These blank cells complete the city-line row in each table, so the optional
                    ' country row starts in the left column.
                    PdfCell = New PdfPCell(New Phrase("", fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    table2.AddCell(PdfCell)

                    PdfCell = New PdfPCell(New Phrase("", fReturn))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    table3.AddCell(PdfCell)

                    ' An optional country row is added below the city line in both tables, again
                    ' paired with a blank right cell.
                    If Not xNullFunctions.sNull(acctDR("r_Country")) = "" Then
                        PdfCell = New PdfPCell(New Phrase(xNullFunctions.sNull(acctDR("r_Country")), fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table2.AddCell(PdfCell)
                        PdfCell = New PdfPCell(New Phrase(xNullFunctions.sNull(acctDR("r_Country")), fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        table3.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("", fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        table2.AddCell(PdfCell)

                        PdfCell = New PdfPCell(New Phrase("", fReturn))
                        PdfCell.Border = Rectangle.NO_BORDER
                        PdfCell.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        table3.AddCell(PdfCell)
                    End If
                    ' The y value adds table2.TotalHeight, so the block's bottom edge stays fixed
                    ' 168 points plus mailingAddressYModifier under the top margin. Extra lines
                    ' therefore grow the block upward. A positive Y modifier moves the block down,
                    ' and a positive X modifier moves it right from BeginPage.
                    table2.WriteSelectedRows(0, -1, BeginPage + mailingAddressXModifier, myDoc.PageSize.Height - myDoc.TopMargin - 168 + table2.TotalHeight - mailingAddressYModifier, cb)
                    '------------------------------ Write Client Notes ------------------------
                    Dim tblClientNotes As New PdfPTable(1)
                    ' The notes block holds the client note, a 2-point spacer and the management
                    ' company's statement note, across the full printable width.
                    tblClientNotes.TotalWidth = PageWidth

                    PdfCell = New PdfPCell(New Phrase(sClientNoteString, T3Font))
                    PdfCell.Border = Rectangle.NO_BORDER
                    tblClientNotes.AddCell(PdfCell)

                    PdfCell = New PdfPCell(New Phrase(""))
                    PdfCell.Border = Rectangle.NO_BORDER
                    PdfCell.MinimumHeight = 2
                    tblClientNotes.AddCell(PdfCell)

                    PdfCell = New PdfPCell(New Phrase(Globals.gMgmtCO.StatementNote, T3Font))
                    PdfCell.Border = Rectangle.NO_BORDER
                    tblClientNotes.AddCell(PdfCell)

                    ' The notes' top edge is fixed 305 points above the bottom of the page,
                    ' whatever the length of the mailing block or of the notes.
                    tblClientNotes.WriteSelectedRows(0, -1, myDoc.LeftMargin + 2, 305, cb)


                    Dim SubT2Font As Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, Font.BOLD)
                    ' The column widths are relative, 60:60:220:60:60:60, so Description takes 220
                    ' of 520 parts once the table is stretched to the full printable width.
                    Dim SubW2(5) As Single
                    SubW2(0) = 60
                    SubW2(1) = 60
                    SubW2(2) = 220
                    SubW2(3) = 60
                    SubW2(4) = 60
                    SubW2(5) = 60
                    Dim SuTable2 As New PdfPTable(SubW2)

                    Dim te As New MyTableEvent
                    SuTable2.TableEvent = te
                    SuTable2.DefaultCell.Border = Rectangle.NO_BORDER
                    SuTable2.TotalWidth = PageWidth

                    Dim pdfCell2 As PdfPCell = New PdfPCell(New Phrase("Date", SubT2Font))
                    pdfCell2.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                    pdfCell2.BackgroundColor = BaseColor.LightGray
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    SuTable2.AddCell(pdfCell2)
                    pdfCell2 = New PdfPCell(New Phrase("Invoice #", SubT2Font))
                    pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                    pdfCell2.BackgroundColor = BaseColor.LightGray
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    SuTable2.AddCell(pdfCell2)
                    pdfCell2 = New PdfPCell(New Phrase("Description", SubT2Font))
                    pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                    pdfCell2.BackgroundColor = BaseColor.LightGray
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    SuTable2.AddCell(pdfCell2)
                    pdfCell2 = New PdfPCell(New Phrase("Ref#", SubT2Font))
                    pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                    pdfCell2.BackgroundColor = BaseColor.LightGray
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase("Amount", SubT2Font))
                    pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                    pdfCell2.BackgroundColor = BaseColor.LightGray
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase("Open Amount", SubT2Font))
                    pdfCell2.Border = PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                    pdfCell2.BackgroundColor = BaseColor.LightGray
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    SuTable2.AddCell(pdfCell2)
                    ' Continuation pages do not rely on this header setting. A fresh set of header
                    ' cells is added to the same table at each page break.
                    SuTable2.HeaderRows = 1
                    SubT2Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, Font.NORMAL)
                    ' All counters restart for each account. SubRow starts at 0 with the header
                    ' row already added, and the limits are 19 rows on an account's first page and
                    ' 32 on continuation pages.
                    Dim iPrevious As Integer = -1
                    dBal = 0
                    SubRow = 0
                    TotalRows = 19
                    SubTotalRows = 32
                    PrintedRows = 0
                    bIsSubPage = False
                    bBottomLine = 0

                    Dim tDate As String
                    Dim tRefNumbers As String
                    Dim tTransAmt As String
                    Dim tDesc As String
                    Dim tOpenAmount As String
                    Dim tTransID As String
                    Dim bInclude As Boolean = False

                    Dim TransDRs() As DataRow
                    ' The account's rows are taken ordered by SortOrder. When the account has no
                    ' rows, the unit's rows with a null TAcctID are used instead, which is where
                    ' placeholder rows appear.
                    If ds.Tables("TransactionData").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(iid) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID), "SortOrder").Length > 0 Then
                        TransDRs = ds.Tables("TransactionData").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(iid) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID), "SortOrder")
                    Else
                        TransDRs = ds.Tables("TransactionData").Select("TAcctID IS NULL AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID), "SortOrder")
                    End If

                    For Each TransDR As DataRow In TransDRs
                        ' A heading row spanning all six columns names the account. Because
                        ' iPrevious is then set to iid, rows selected by TAcctID = iid produce it
                        ' once, above the first row. When the row has no TAcctName, the name comes
                        ' from the TAccts table if present, with the last match winning.
                        If AlmeVo.xNullFunctions.iNull(TransDR("TAcctID")) <> iPrevious Then
                            Dim sAcctName As String = AlmeVo.xNullFunctions.sNull(TransDR("TAcctName"))
                            If sAcctName = "" Then
                                'Lookup the Account Name
                                If ds.Tables.Contains("TAccts") Then
                                    Dim TAcctDRs() As DataRow = ds.Tables("TAccts").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(iid))
                                    Dim x As Integer = 0
                                    For x = 0 To TAcctDRs.Length - 1
                                        sAcctName = AlmeVo.xNullFunctions.sNull(TAcctDRs(x)("TacctName"))
                                    Next
                                End If
                            End If
                            pdfCell2 = New PdfPCell(New Phrase(sAcctName, SubT2Font))
                            pdfCell2.Colspan = 6
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            SuTable2.AddCell(pdfCell2)
                            SubRow += 1
                            iPrevious = iid
                        End If

                        tDate = ""
                        tRefNumbers = ""
                        tTransAmt = ""
                        tDesc = ""
                        tOpenAmount = ""
                        tTransID = ""
                        bInclude = False

                        ' SortOrder 1 rows, placeholders included, add no line, and neither do
                        ' SortOrder 3 or any other value. Only SortOrder 2 rows can become line
                        ' items.
                        Select Case xNullFunctions.iNull(TransDR("SortOrder"))
                            Case 1
                                bInclude = False
                            Case 2
                                tDate = CDate(AlmeVo.xNullFunctions.dNull(TransDR("Date"))).ToShortDateString()

                                tRefNumbers = AlmeVo.xNullFunctions.sNull(TransDR("RefNumber"))
                                tDesc = AlmeVo.xNullFunctions.sNull(TransDR("Description"))
                                tTransID = AlmeVo.xNullFunctions.sNull(TransDR("ARTransactionID"))

                                Dim dAmt As Decimal = AlmeVo.xNullFunctions.decNull(TransDR("Amount"))
                                ' A charge is listed only when both Amount and OpenAmount are
                                ' positive, and the balance grows by OpenAmount, not by Amount.
                                ' Example: Amount 100.00 with OpenAmount 40.00 prints both values
                                ' and adds 40.00 to dBal. A −50.00 payment row is left out and
                                ' leaves dBal unchanged.
                                If dAmt > 0 And AlmeVo.xNullFunctions.decNull(TransDR("OpenAmount")) > 0 Then
                                    tTransAmt = Functions.FormatCurrency(dAmt, , , , , "$")
                                    dBal = dBal + AlmeVo.xNullFunctions.decNull(TransDR("OpenAmount"))
                                    bInclude = True
                                    tOpenAmount = Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(TransDR("OpenAmount")), , , , , "$")

                                ElseIf dAmt < 0 Then
                                    bInclude = False
                                Else
                                    bInclude = False

                                End If
                                Functions.FormatCurrency(dBal, 2, , , , "$")

                            Case 3

                        End Select

                        ' Each listed charge becomes one six-cell row, and the Invoice # column
                        ' shows the ARTransactionID.
                        If bInclude Then
                            SubRow += 1
                            pdfCell2 = New PdfPCell(New Phrase(tDate, SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                            SuTable2.AddCell(pdfCell2)
                            pdfCell2 = New PdfPCell(New Phrase(tTransID, SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase(tDesc, SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase(tRefNumbers, SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase(tTransAmt, SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase(tOpenAmount, SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                            pdfCell2.Border = PdfPCell.RIGHT_BORDER + PdfPCell.LEFT_BORDER
                            SuTable2.AddCell(pdfCell2)

                            ' A wrapped row counts as extra rows toward the page limit. Above 24
                            ' points its height becomes 36 and it counts as three rows, and above
                            ' 12 points it becomes 24 and counts as two. RowCount records the
                            ' extra slots so PrintedRows can be corrected after a break.
                            If SuTable2.Rows(SuTable2.Rows.Count - 1).MaxHeights > 24 Then
                                SuTable2.Rows(SuTable2.Rows.Count - 1).MaxHeights = 36
                                SubRow += 2
                                RowCount += 2
                            ElseIf SuTable2.Rows(SuTable2.Rows.Count - 1).MaxHeights > 12 Then
                                SuTable2.Rows(SuTable2.Rows.Count - 1).MaxHeights = 24
                                SubRow += 1
                                RowCount += 1
                            End If
                        End If
                        ' A page breaks when one more row would pass the limit: once SubRow
                        ' reaches 19 on an account's first page, or 32 on a continuation page. A
                        ' Continued row with bottom borders closes the part written on this page.
                        If (SubRow + 1 > TotalRows And Not bIsSubPage) Or (SubRow + 1 > SubTotalRows And bIsSubPage) Then
                            pdfCell2 = New PdfPCell(New Phrase("Continued", SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            pdfCell2.VerticalAlignment = PdfPCell.ALIGN_TOP
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.MinimumHeight = 4
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            pdfCell2.VerticalAlignment = PdfPCell.ALIGN_TOP
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                            pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                            SuTable2.AddCell(pdfCell2)
                            SubRow += 1

                            ' The top edge for this write is 120 points below the top of a
                            ' continuation page. On the first page it is 71% of the page height
                            ' minus 4, which is 558.32 on letter.
                            If bIsSubPage Then
                                bBottomLine = myDoc.PageSize.Height - 120
                            Else
                                bBottomLine = myDoc.PageSize.Height - (myDoc.PageSize.Height * 0.29) - 4
                            End If


                            ' Writes the rows added since the last write: from row 0 on the first
                            ' write, otherwise from PrintedRows + 1, up to PrintedRows + SubRow +
                            ' 1. PrintedRows then advances by SubRow minus RowCount, because the
                            ' extra slots of tall rows are counted in SubRow but are not separate
                            ' table rows.
                            SuTable2.WriteSelectedRows(IIf(PrintedRows = 0, 0, PrintedRows + 1), PrintedRows + SubRow + 1, myDoc.LeftMargin, bBottomLine, cb)
                            PrintedRows = PrintedRows + (SubRow - RowCount)
                            SubRow = 0
                            RowCount = 0

                            ' The text block is ended before NewPage and begun again after it, so
                            ' each page gets its own BeginText/EndText pair.
                            cb.EndText()

                            myDoc.NewPage()

                            cb.BeginText()
                            bIsSubPage = True

                            ' The continuation page repeats the recipient block and the due-date
                            ' box at the top, then adds a new header row to the same table. SubRow
                            ' becomes 1, counting that header.
                            table3.WriteSelectedRows(0, -1, BeginPage, myDoc.PageSize.Height - myDoc.TopMargin - 16, cb)
                            table4.WriteSelectedRows(0, -1, myDoc.PageSize.Width - myDoc.RightMargin - table4.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 16, cb)

                            SubT2Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, Font.BOLD)
                            pdfCell2 = New PdfPCell(New Phrase("Date", SubT2Font))
                            pdfCell2.Border = PdfPCell.BOTTOM_BORDER + PdfPCell.TOP_BORDER + PdfPCell.LEFT_BORDER
                            pdfCell2.BackgroundColor = BaseColor.LightGray
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            SuTable2.AddCell(pdfCell2)
                            pdfCell2 = New PdfPCell(New Phrase("Invoice #", SubT2Font))
                            pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.BackgroundColor = BaseColor.LightGray
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                            SuTable2.AddCell(pdfCell2)
                            pdfCell2 = New PdfPCell(New Phrase("Description", SubT2Font))
                            pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.BackgroundColor = BaseColor.LightGray
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                            SuTable2.AddCell(pdfCell2)


                            pdfCell2 = New PdfPCell(New Phrase("Ref#", SubT2Font))
                            pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.BackgroundColor = BaseColor.LightGray
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("Amount", SubT2Font))
                            pdfCell2.Border = PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.BackgroundColor = BaseColor.LightGray
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                            SuTable2.AddCell(pdfCell2)

                            pdfCell2 = New PdfPCell(New Phrase("Open Amount", SubT2Font))
                            pdfCell2.Border = PdfPCell.RIGHT_BORDER + PdfPCell.TOP_BORDER + PdfPCell.BOTTOM_BORDER
                            pdfCell2.BackgroundColor = BaseColor.LightGray
                            pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                            SuTable2.AddCell(pdfCell2)
                            SubRow += 1
                            SubT2Font = FontFactory.GetFont(FontFactory.HELVETICA, 8, Font.NORMAL)


                        End If


                    Next
                    ' Blank rows pad the table until SubRow reaches the current page's limit, 19
                    ' or 32, so the Amount Due row lands at the same height however many charges
                    ' were listed. The first blank cell's 12-point minimum sets each filler row's
                    ' height.
                    Dim currentRow As Integer = IIf(bIsSubPage, SubTotalRows, TotalRows)
                    Dim currentRowCounter As Integer = 1
                    Do While SubRow < currentRow

                        pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                        pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                        pdfCell2.Border = PdfPCell.RIGHT_BORDER + PdfPCell.LEFT_BORDER
                        pdfCell2.MinimumHeight = 12
                        SuTable2.AddCell(pdfCell2)
                        currentRowCounter += 1
                        pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                        pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                        pdfCell2.Border = PdfPCell.RIGHT_BORDER + PdfPCell.LEFT_BORDER
                        SuTable2.AddCell(pdfCell2)

                        pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                        pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                        pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                        SuTable2.AddCell(pdfCell2)

                        pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                        pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                        SuTable2.AddCell(pdfCell2)

                        pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                        pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                        SuTable2.AddCell(pdfCell2)

                        pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                        pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                        pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER
                        SuTable2.AddCell(pdfCell2)
                        SubRow += 1
                    Loop

                    ' The closing row shows dBal, the sum of the open amounts of this account's
                    ' listed charges, in the last column.
                    pdfCell2 = New PdfPCell(New Phrase("Amount Due", SubT2Font))
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                    pdfCell2.VerticalAlignment = PdfPCell.ALIGN_TOP
                    pdfCell2.MinimumHeight = 14
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_LEFT
                    pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_CENTER
                    pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase("", SubT2Font))
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                    SuTable2.AddCell(pdfCell2)

                    pdfCell2 = New PdfPCell(New Phrase(Functions.FormatCurrency(dBal, 2, , , , "$"), SubT2Font))
                    pdfCell2.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
                    pdfCell2.VerticalAlignment = PdfPCell.ALIGN_TOP
                    pdfCell2.Border = PdfPCell.LEFT_BORDER + PdfPCell.RIGHT_BORDER + PdfPCell.BOTTOM_BORDER
                    SuTable2.AddCell(pdfCell2)

                    SubRow += 1


                    ' The final write of the remaining rows uses 71% of the page height on the
                    ' first page, which is 562.32 on letter and 4 points higher than at a
                    ' mid-table break. On a continuation page it uses 120 points below the top.
                    If bIsSubPage Then
                        bBottomLine = myDoc.PageSize.Height - 120
                    Else
                        bBottomLine = myDoc.PageSize.Height - (myDoc.PageSize.Height * 0.29)
                    End If
                    SuTable2.WriteSelectedRows(IIf(PrintedRows = 0, 0, PrintedRows + 1), PrintedRows + SubRow + 1, myDoc.LeftMargin, bBottomLine, cb)

                    ' A coupon is drawn only when a coupon row is supplied and bIncludeCoupon is
                    ' set. The margins and page size are swapped for the coupon and restored after
                    ' the image is added.
                    If Not CoupDR Is Nothing And bIncludeCoupon Then

                        Dim OldTopMargin As Single = myDoc.TopMargin
                        Dim OldBottomMargin As Single = myDoc.BottomMargin
                        Dim OldLeftMargin As Single = myDoc.LeftMargin
                        Dim OldRightMargin As Single = myDoc.RightMargin

                        ' With zero margins and the 816×1056 size in place, the coupon position
                        ' below is computed from myDoc.PageSize, whose width is now 816.
                        myDoc.SetMargins(0, 0, 0, 0)
                        '1056 * 816
                        myDoc.SetPageSize(New Rectangle(0, 0, 816, 1056))
                        Dim sAcct As String = GetAccountNumber(iClientID, CurBank, sAcctNum, iid, False)

                        'Create Coupon portion
                        Dim dLateFee As Decimal = LateFeeFixedAmount
                        ' The fixed late fee applies unless it is 0 and a percentage is set. In
                        ' that case the fee is that percentage of dBal, rounded to cents. Example:
                        ' dBal 250.00 at 5% gives 12.50, and the coupon's amount-with-fee shows
                        ' 262.50.
                        If LateFeeFixedAmount = 0 And LateFeePercentage > 0 Then
                            dLateFee = Math.Round(dBal * (LateFeePercentage / 100), 2)
                        End If

                        Dim tName As String = ""
                        Try

                            ' The name passed to the scan line is r_Entity, or r_DisplayName when
                            ' that is empty. An exception while reading these columns is
                            ' swallowed, and tName keeps the value it had at that point.
                            tName = AlmeVo.xNullFunctions.sNull(acctDR("r_Entity"))
                            If tName = "" Then
                                tName = AlmeVo.xNullFunctions.sNull(acctDR("r_DisplayName"))
                            End If
                        Catch ex As Exception

                        End Try

                        ' The scan line is built from the bank's MgmtCoID and ScanLineType, the
                        ' client code, the lockbox code, the account number, the names, the
                        ' balance, the late fee, the due date and the fee date. It is then handed
                        ' into the coupon image.
                        sBarCode = SharedObjects.Functions.BuildOCRLine(CurBank.MgmtCoID, ClientCode, sDiv, sAcct, AlmeVo.xNullFunctions.sNull(acctDR("r_LastName")), AlmeVo.xNullFunctions.sNull(acctDR("r_FirstName")), tName, dBal, dLateFee, ddueDate, FeeDate, CurBank.ScanLineType)
                        'Create Coupons
                        Dim c1 As New Common_Objects.CouponSetting(CoupDR, True)
                        Dim sFeeDate As String = ""
                        ' A FeeDate whose year equals the literal year tested here prints as a
                        ' blank fee date on the coupon.
                        If FeeDate.Year = 2000 Then
                            sFeeDate = ""
                        Else
                            sFeeDate = FeeDate.ToShortDateString
                        End If

                        Dim RRname As String = ""
                        Dim u_CityStateZip As String = ""
                        ' The recipient address for the coupon, with lines joined by CRLF: an
                        ' optional C/O line, the first address with ' # unit', an optional second
                        ' line, then city, state and zip.
                        RRname = IIf(xNullFunctions.sNull(acctDR("r_InCareOf")) = "", "", "C/O " & xNullFunctions.sNull(acctDR("r_InCareOf")) & vbCrLf) & _
                                  xNullFunctions.sNull(acctDR("r_Address1")) & _
                        IIf(xNullFunctions.sNull(acctDR("r_UnitNumber")) = "", "", " # " & xNullFunctions.sNull(acctDR("r_UnitNumber"))) & _
                        vbCrLf & IIf(xNullFunctions.sNull(acctDR("r_Address2")) = "", "", xNullFunctions.sNull(acctDR("r_Address2")) & vbCrLf) & _
                         xNullFunctions.sNull(acctDR("r_City")) & IIf(xNullFunctions.sNull(acctDR("r_City")) = "", "", ", ") & _
                        xNullFunctions.sNull(acctDR("r_State")) & " " & _
                        xNullFunctions.sNull(acctDR("r_ZipCode"))

                        ' The property address, built the same way as the recipient's. It is
                        ' passed to the coupon image in two argument positions.
                        u_CityStateZip = xNullFunctions.sNull(acctDR("u_Address1")) & _
                                     IIf(xNullFunctions.sNull(acctDR("u_UnitNumber")) = "", "", " # " & xNullFunctions.sNull(acctDR("u_UnitNumber"))) & _
                                                    vbCrLf & IIf(xNullFunctions.sNull(acctDR("u_Address2")) = "", "", xNullFunctions.sNull(acctDR("u_Address2")) & vbCrLf) & _
                                     xNullFunctions.sNull(acctDR("u_City")) & IIf(xNullFunctions.sNull(acctDR("u_City")) = "", "", ", ") & _
                                     xNullFunctions.sNull(acctDR("u_State")) & " " & _
                                     xNullFunctions.sNull(acctDR("u_ZipCode"))


                        ' The coupon image receives the balance, the due text, the balance plus
                        ' late fee, the fee date, and the next statement number iCount + 1 passed
                        ' through PadValueLeft with 4. It also receives the LeftRightAdj and
                        ' UpDownCouponAdj class members, which shift the placement below as well.
                        Dim CouponImg As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(c1.GetCouponImageBytes(sAcct, _
                                Functions.FormatCurrency(dBal, 2, , , , "$").ToString, _
                                IIf(ddueDate < #1/1/2001#, "Upon Receipt", ddueDate.ToShortDateString), _
                                 Functions.FormatCurrency(dLateFee + dBal, 2, , , , "$"), _
                                  sFeeDate, RemitTo, _
                                RRname, u_CityStateZip, sDiv, PayableTo, sBarCode, xNullFunctions.sNull(acctDR("r_DisplayName")), SharedObjects.Functions.PadValueLeft((iCount + 1).ToString, 4), u_CityStateZip, HideFeeSelection, LeftRightAdj, UpDownCouponAdj, PayableTo, CouponNote, CurBank.ScanLineType))

                        ' The image is scaled to 24% and placed by its bottom-left corner. x is
                        ' measured back from the right edge by the image width divided by 3.125,
                        ' plus LeftRightAdj × 1.25, and y from the bottom plus UpDownCouponAdj ×
                        ' 1.25. FourSeven sits a further 61 points left, and FourSeven and
                        ' FiveSeven sit 3 points up.
                        CouponImg.ScalePercent(24)
                        Select Case c1.CouponDimensions
                            Case AlmeVo.Enums.CouponSizes.ThreeSeven
                                CouponImg.SetAbsolutePosition(myDoc.PageSize.Width - (CouponImg.Width / 3.125) + (Convert.ToSingle(LeftRightAdj)) * 1.25F, (0) + ((Convert.ToSingle(UpDownCouponAdj) * 1.25F)))

                            Case AlmeVo.Enums.CouponSizes.FourSeven
                                CouponImg.SetAbsolutePosition(myDoc.PageSize.Width - 61 - (CouponImg.Width / 3.125) + (Convert.ToSingle(LeftRightAdj)) * 1.25F, (3) + (Convert.ToSingle(UpDownCouponAdj) * 1.25F))

                            Case AlmeVo.Enums.CouponSizes.FiveSeven
                                CouponImg.SetAbsolutePosition(myDoc.PageSize.Width - (CouponImg.Width / 3.125) + (Convert.ToSingle(LeftRightAdj)) * 1.25F, (3) + (Convert.ToSingle(UpDownCouponAdj) * 1.25F))
                        End Select

                        cb.AddImage(CouponImg)
                        ' Letter size and the saved margins are restored once the image is placed.
                        myDoc.SetPageSize(PageSize.LETTER)
                        myDoc.SetMargins(OldLeftMargin, OldRightMargin, OldTopMargin, OldBottomMargin)
                    End If
                    cb.EndText()

                    ' Any account that ends with a non-zero balance marks the statement as
                    ' billable. The flag is checked after the document is closed.
                    If Not dBal = 0 Then
                        bHasTrans = True
                    End If
                Next
            End If
            ' Closing the document makes iText finish writing the file into maInv, which is why
            ' the bytes are read only after Close.
            Try
                myDoc.Close()
                pdfBin = maInv.ToArray
                MyWriter.Close()
                maInv.Close()
                maInv.Dispose()
                myDoc = Nothing
                MyWriter = Nothing
                maInv = Nothing

            Catch ex As IOException
                ' iText raises this when a document is closed with no page content, for example
                ' when acctDR was Nothing or no account was queued. That case yields no PDF
                ' instead of an error. Any other IO failure is rethrown to the outer handler,
                ' which returns False.
                If ex.Message.ToLower.IndexOf("document has no pages") > -1 Then
                    'Close this one without saving to keep the error from happening
                    pdfBin = Nothing
                Else
                    Throw ex
                End If
            End Try

            ' These filters run after the PDF exists and discard the bytes while still returning
            ' True. One applies when no account had a balance and zero-balance statements are off.
            ' The other applies, with bLimit set, when the last account's dBal falls outside
            ' dMin..dMax. Example: dMin 10, dMax 500 and dBal 5 give no PDF.
            If bHasTrans = False And Not ZeroBalanceStatements Then pdfBin = Nothing
            If bLimit Then
                If dBal < dMin Or dBal > dMax Then
                    pdfBin = Nothing
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the call with False and its message in eMsg, and iCount is not
            ' advanced.
            eMsg = ex.Message
            Return False
        End Try
        ' iCount advances on every call that reaches this point, including calls whose PDF was
        ' discarded by the filters above.
        iCount = iCount + 1
        Return True

    End Function

#End Region

End Class
