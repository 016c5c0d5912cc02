' Builds one PDF statement for a single unit account and contact, with one statement section for
' each transaction account, from the "TransactionData" table of a caller-supplied DataSet, and
' returns the bytes through the ByRef pdfBin. The work runs in stages. It settles which
' transaction accounts to print, adding a zero-amount placeholder row when zero-balance statements
' are wanted. It then reads the contact's mail and email preferences and drops accounts outside
' the dollar limits. Finally, for each account it draws the address blocks, a ledger table that
' continues across pages, and an optional payment coupon. Class-level state is shared: gMgmtCO
' supplies the fallback address and notes, DT runs the SQL, and mCouponSetting caches the coupon
' layout between calls.
Imports Caliber.Base
Imports Common_Objects
Imports CaliberData
Imports System.IO
Imports SharedObjects
Imports System.Data.OleDb
Imports DataCore
Imports AlmeVo

Partial Public Class Statements

#Region "Printing Functions"



	''' <summary>
	''' Returns True when the statement was built or deliberately skipped, and False with eMsg set
	''' when a query fails or an exception is raised. Several results travel by reference. pdfBin
	''' gets the PDF, or Nothing when there is nothing to send. The delivery flags and address get
	''' the contact's preferences. dsTAccts caches the lockbox-code lookup for later calls. iCount
	''' is advanced after a full run, so the next coupon gets the next sequence number. ds must hold
	''' a "TransactionData" table unless btestMode is True.
	''' </summary>
	Public Function PrintStatementByPeriod1(ByVal CurBank As Common_Objects.Bank, ByVal ClientCode As String, ByVal UnitAccountID As Integer, ByVal iClientID As Integer, ByVal prevDate As Date, ByVal curDate As Date, ByVal ddueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateFeeFixedAmount As Decimal,
								  ByVal LateFeePercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByRef pdfBin() As Byte, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal RemitTo As String,
								  ByVal PayableTo As String, ByVal CoupDR As DataRow, ByVal bIncludeCoupon As Boolean, ByVal HideFeeSelection As Boolean, ByVal tAcctIDS As ArrayList, ds As DataSet, ByVal bACHAccount As Boolean, ByRef bEmailStatement As Boolean,
								  ByRef EmailAddrSTR As String, ByRef bMailStatement As Boolean, ByVal ContactID As Integer, ByRef eMsg As String, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByVal CouponNote As String,
								  ByVal OverrideMMSetting As Boolean, ByVal bForceMMSettings As Boolean, ByRef dsTAccts As DataSet, ByVal returnAddressXModifier As Integer, ByVal returnAddressYModifier As Integer,
								  ByVal mailingAddressXModifier As Integer, ByVal mailingAddressYModifier As Integer, ByVal retAddrFontSize As Decimal, ByVal recAddrFontSize As Decimal, ByVal pQRRequest As List(Of QRRequest), Optional ByVal btestMode As Boolean = False, Optional supportQRCodeURL As Boolean = False) As Boolean
		Try
			' dGrandTotal is the running balance. It is set to zero again for every account before
			' that account's ledger is built, so balances and late fees never carry from one
			' account to the next.
			Dim dGrandTotal As Decimal = 0
			Dim sSQL As String = ""

			' With no account list supplied, the client's default transaction account becomes the
			' only one. The stored procedure's scalar result arrives as a Long and is narrowed to
			' Integer.
			If tAcctIDS Is Nothing Then
				sSQL = "EXEC GetDefaultTransAccountIDForClient " & xNullFunctions.iNull(iClientID)
				Dim result As Long = 0
				Dim error_text As String = ""
				Dim TAcctID As Integer = 0
				DT.SelectScalarInteger(sSQL, result, error_text)
				tAcctIDS = New ArrayList
				TAcctID = result
				tAcctIDS.Add(TAcctID)
			End If

			Dim dr As DataRow = Nothing
			' EmailFlag becomes True only when some account finishes with a nonzero balance; at
			' the end it decides whether the PDF is kept.
			Dim EmailFlag As Boolean = False
			Dim ssAcctNum As String = ""
			' dr is declared outside the loop, so after Exit For it keeps the first matching
			' transaction row, and that row then supplies the names and addresses for every page.
			' When no row matches, dr stays Nothing, no pages are drawn, and the close step turns
			' the empty document into pdfBin Nothing.
			If btestMode = False Then
				If Not ds.Tables("TransactionData") Is Nothing Then
					For Each dr In ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID))
						ssAcctNum = xNullFunctions.sNull(dr("AccountNumber"))
						Exit For
					Next
				End If
			End If

			'EXECUTIVE SUMMARY
			Dim tAcctsWithAmounts As New ArrayList
			' Builds tAcctsWithAmounts, the list of transaction accounts that each get a statement
			' section. Rows carrying a TAcctID contribute that account. With
			' ZeroBalanceStatements, once any row carries a TAcctID, every requested account is
			' listed, even one with no rows of its own.
			If btestMode = False Then
				'Create a copy of the table
				Dim trans2 As DataTable = ds.Tables("TransactionData").Clone

				For Each drTrans In ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID))

					'Checks for (TAcctID is NULL) or ('Double Owner - add sum to both transaction accounts)
					If IsDBNull(drTrans("TAcctID")) = True Then		'TAcctID not in data, amount could be added to ANY chosen transaction account
						' A row with no TAcctID is taken to belong to whichever accounts were
						' requested, but only when it is the contact's only row for this unit.
						' When there are more rows it adds nothing here.
						If ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID)).Length = 1 Then
							For Each i As Integer In tAcctIDS
								tAcctsWithAmounts.Add(i)
							Next
						End If
					Else	'TAcctID is not Null
						' In zero-balance mode the requested list drives the result. Accounts with
						' rows are simply listed, and accounts without rows are listed and may
						' also trigger the shared placeholder below.
						If ZeroBalanceStatements = True Then
							For Each iTAcct As Integer In tAcctIDS
								'	Check the TAcctID and if it is not in the transaction data then add it with zero amount
								If ds.Tables("TransactionData").Select("TAcctID = " & xNullFunctions.iNull(iTAcct) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID)).Length = 0 Then
									'By placing the clean TAcctID's in tAcctsWithAmounts
									' we will insure that those we clean TAcctID's with Zero Amounts
									' will make it into the 'tAcctsWithAmounts2' to build the PDF Statement
									If Not tAcctsWithAmounts.Contains(iTAcct) Then tAcctsWithAmounts.Add(iTAcct)

									' Only one placeholder is made per unit and contact, because
									' trans2 is checked for any existing row first. The
									' placeholder copies the current row's values, then blanks the
									' account fields and sets SortOrder 1 and Amount 0. A
									' requested account with no activity therefore later prints a
									' "Previous Balance" line of $0.00 through the TAcctID IS NULL
									' lookup.
									If trans2.Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID)).Length = 0 Then
										trans2.Rows.Add(drTrans.ItemArray)
										With trans2.Rows(trans2.Rows.Count - 1)
											.Item("TAcctID") = DBNull.Value
											.Item("TAcctName") = DBNull.Value
											.Item("SortOrder") = 1
											.Item("Amount") = 0
											.Item("Description") = ""
										End With
									End If
								Else
									If Not tAcctsWithAmounts.Contains(iTAcct) Then tAcctsWithAmounts.Add(iTAcct)
								End If
							Next
						Else
							' Without zero-balance statements, only accounts that actually appear
							' in the rows are listed. A TAcctID of 0 is skipped, as is any account
							' already listed, and only accounts in the requested list are kept.
							If Not tAcctsWithAmounts.Contains(xNullFunctions.iNull(drTrans("TAcctID"))) And Not xNullFunctions.iNull(drTrans("TAcctID")) = 0 Then	'	Add TAcctID only and not duplicate it
								'	Check if the TAcctID passed in is one of the TAcctID's being used to print statements
								If tAcctIDS Is Nothing Then
									tAcctsWithAmounts.Add(xNullFunctions.iNull(drTrans("TAcctID")))
								Else
									If tAcctIDS.Contains(xNullFunctions.iNull(drTrans("TAcctID"))) Then
										tAcctsWithAmounts.Add(xNullFunctions.iNull(drTrans("TAcctID")))
									End If
								End If
							End If
						End If
					End If
				Next
				'Loop through the rows of copy (append to TransactionData).
				For Each drCopy As DataRow In trans2.Rows
					' Placeholders are appended only after the scan, and from then on the amount
					' sum and the per-account row selection both see them.
					ds.Tables("TransactionData").Rows.Add(drCopy.ItemArray)
				Next
			End If

			'Get TAcct AMounts - removed 2 people '09.03.2018
			Dim distAmount As Decimal = 0
			' When bForceMMSettings is True, the caller's ByRef delivery values are kept as
			' passed. Otherwise they are read once, from the first matching row.
			Dim bGotClientOptions As Boolean = bForceMMSettings
			If btestMode = False Then
				' distAmount sums every matching row across all accounts, including SortOrder 3
				' rows and placeholders. It only decides whether the whole statement is skipped.
				For Each drTrans In ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID))
					distAmount += xNullFunctions.decNull(drTrans("Amount"))
					If bGotClientOptions = False Then
						bEmailStatement = xNullFunctions.bNull(drTrans("Email"))
						bMailStatement = xNullFunctions.bNull(drTrans("MailStatement"))
						EmailAddrSTR = xNullFunctions.sNull(drTrans("EmailAddress"))
						' OverrideMMSetting forces postal delivery and clears the email choice and
						' address, whatever the row says.
						If OverrideMMSetting = True Then
							bMailStatement = True
							bEmailStatement = False
							EmailAddrSTR = ""
						End If
						bGotClientOptions = True
					End If
				Next

				'	****************************************************************************************
				'	Don't print zero amount coupons if indicated by ZeroBalanceStatements - 2015.05.05
				'	****************************************************************************************
				If distAmount = 0 And ZeroBalanceStatements = False Then
					' Skipping returns True with pdfBin Nothing and leaves iCount unchanged,
					' because the increment at the end of the function is never reached. Example:
					' rows of 40.00 and -40.00 sum to 0, so no statement is produced.
					pdfBin = Nothing
					PrintStatementByPeriod1 = True
					Exit Function
				End If
			End If
			'	****************************************************************************************
			'	Add check to Print only the Statements/Clients within the $ limits given - 2016.01.06
			'	****************************************************************************************
			If bLimit = True Then
				' Keeps only accounts whose own total lies within dMin to dMax inclusive. The
				' total leaves out SortOrder 3 rows, the same rows the ledger leaves out of its
				' running balance. Example: with dMin 10 and dMax 500, a total of 250.00 stays. A
				' total of 0 is dropped unless ZeroBalanceStatements is True, even when dMin is 0
				' or below.
				Dim tAcctsWithAmounts2 As New ArrayList
				For Each iTAcct As Integer In tAcctsWithAmounts
					Dim decTTAmount As Decimal = 0

					For Each drAmount As DataRow In ds.Tables("TransactionData").Select("SortOrder <> 3 AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID) & " AND TAcctID = " & xNullFunctions.iNull(iTAcct))
						decTTAmount += xNullFunctions.decNull(drAmount("Amount"))
					Next

					If (decTTAmount >= dMin And decTTAmount <= dMax) AndAlso ((ZeroBalanceStatements = False And decTTAmount <> 0) Or ZeroBalanceStatements = True) Then
						tAcctsWithAmounts2.Add(iTAcct)
					End If
				Next
				tAcctsWithAmounts = tAcctsWithAmounts2
			End If
			'	****************************************************************************************

			Dim ms As New MemoryStream
			' dLateDate feeds both the coupon's late-fee date and the OCR scan line.
			Dim dLateDate As Date = GetLateDate(ddueDate, DaysLateForFeeCharge)
			Dim sOCRLine As String = ""

			' The PDF is written into the memory stream, and its bytes are read only after the
			' document is closed near the end.
			Dim myDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
			Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(myDoc, ms)
			myDoc.Open()
			Dim iCt As Integer = tAcctsWithAmounts.Count
			' dsTAccts is ByRef, so the lockbox-code lookup is loaded once and reused by later
			' calls that pass the same DataSet back. A failed load returns False before any page
			' is written.
			If dsTAccts Is Nothing Then
				sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
				dsTAccts = New DataSet
				If DT.SelectFill(sSQL, "TAPC", dsTAccts, eMsg) = False Then Return False
			End If

			If btestMode = True Then
				' In test mode the account list is empty at this point, so this single entry of 0
				' makes exactly one sample page.
				tAcctsWithAmounts.Add(0)
			End If

			Dim objContentByte As iTextSharp.text.pdf.PdfContentByte = writer.DirectContent
			Dim endPageCount As Integer = 0
			Dim firstpage As Boolean = True

			' Pages are drawn only when a transaction row was found or in test mode. Otherwise the
			' document stays empty.
			If Not (dr Is Nothing) Or btestMode = True Then
				'Write specific information at this deline for this particular client. Statement by Period
				'Write name and info from dataset at this point in the document
				For Each iTAcct As Integer In tAcctsWithAmounts
					Dim iGroupAcctID As String = ""
					If btestMode = False Then
						' The lockbox code is looked up by the first transaction row's GroupID
						' together with the current account. The first match wins, and the code
						' stays empty when there is none.
						For Each drTAPC As DataRow In dsTAccts.Tables("TAPC").Select("GroupID = " & xNullFunctions.iNull(dr("GroupID")) & " AND TAcctID = " & xNullFunctions.iNull(iTAcct))
							iGroupAcctID = xNullFunctions.sNull(drTAPC("LockboxCode"))
							Exit For
						Next
					End If

					' Every account after the first starts on a new Letter page with its page
					' count reset. Skipping this on the first pass avoids a blank leading page.
					If firstpage = False Then
						myDoc.NewPage()
						myDoc.SetPageSize(iTextSharp.text.PageSize.LETTER)
						myDoc.ResetPageCount()
					End If
					'Reset first page to false, otherwise the first page will show a blank page before printing
					firstpage = False
					' The text block opened here is closed at the end of each account's pass, and
					' also around each continuation page break.
					objContentByte.BeginText()

					Dim topLine As Integer = CInt(myDoc.PageSize.Height - myDoc.TopMargin)
					' lmargin is the usable width between the side margins, not a margin. On
					' Letter (612 by 792 points) with the iTextSharp default 36-point margins it
					' is 540. dpi is then 36 + 32 = 68, the left inset used for the address
					' tables.
					Dim lmargin As Integer = CInt(myDoc.PageSize.Width - myDoc.LeftMargin - myDoc.RightMargin)
					Dim bf As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
					Dim dpi As Integer = CInt(myDoc.LeftMargin + 32)
					objContentByte.SetFontAndSize(bf, 11)

					Dim iClientPhone As String
					Dim paymentAddress1 As String
					Dim paymentAddress2 As String
					Dim paymentAddress3 As String
					If btestMode = True Then
						' Test mode replaces dr with a one-row table holding sample client and
						' recipient values. The columns it leaves unset stay DBNull, and the table
						' has no r_Entity column.
						Dim dtForTest As New DataTable
						With dtForTest
							.Columns.Add("BillingAddress1", GetType(String))
							.Columns.Add("BillingAddress2", GetType(String))
							.Columns.Add("BillingCity", GetType(String))
							.Columns.Add("BillingState", GetType(String))
							.Columns.Add("BillingZip", GetType(String))
							.Columns.Add("BillingPhone", GetType(String))

							.Columns.Add("ClientLegalName", GetType(String))
							.Columns.Add("ClientName", GetType(String))

							.Columns.Add("r_DisplayName", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_LastName", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_FirstName", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_InCareOf", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_Address1", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_Address2", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_UnitNumber", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_City", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_State", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_ZipCode", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("r_Country", GetType(String))	'Add the new column to the DataTable.

							.Columns.Add("u_Address1", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("u_Address2", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("u_UnitNumber", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("u_LotNumber", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("u_City", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("u_State", GetType(String))	'Add the new column to the DataTable.
							.Columns.Add("u_ZipCode", GetType(String))	'Add the new column to the DataTable.
						End With

						Dim row As DataRow = dtForTest.NewRow	'Create new row and add values to each column.
						row("ClientName") = "ClientName"
						row("r_DisplayName") = "Recipient Name"
						row("r_Address1") = "Recipient Address 1"
						row("r_Address2") = "Recipient Address 2"
						row("r_City") = "City"
						row("r_State") = "State"
						row("r_ZipCode") = "Zip"
						dtForTest.Rows.Add(row)	'Add row into the DataTable.

						dr = dtForTest.Rows(0)
					End If
					''''''''''''''''''''''
					' Billing Address
					''''''''''''''''''''''
					paymentAddress1 = ""
					paymentAddress2 = ""
					paymentAddress3 = ""
					iClientPhone = ""
					' Get client billing address
					If xNullFunctions.sNull(dr("BillingAddress1")) <> "" Then
						paymentAddress1 = xNullFunctions.sNull(dr("BillingAddress1"))
						paymentAddress2 = xNullFunctions.sNull(dr("BillingAddress2"))
						paymentAddress3 = xNullFunctions.sNull(dr("BillingCity")) & ", " & xNullFunctions.sNull(dr("BillingState")) & " " & xNullFunctions.sNull(dr("BillingZip"))
					ElseIf xNullFunctions.sNull(dr("BillingAddress1")) <> "" Then
						paymentAddress1 = xNullFunctions.sNull(dr("BillingAddress1"))
						paymentAddress2 = xNullFunctions.sNull(dr("BillingAddress2"))
						paymentAddress3 = (xNullFunctions.sNull(dr("BillingCity"))) & ", " & (xNullFunctions.sNull(dr("BillingState"))) & " " & (xNullFunctions.sNull(dr("BillingZip")))
					Else
						paymentAddress1 = gMgmtCO.Address.Address1
						paymentAddress2 = gMgmtCO.Address.Address2
						paymentAddress3 = gMgmtCO.Address.City & ", " & gMgmtCO.Address.State & " " & gMgmtCO.Address.Zip
					End If
					' Catches the case where city, state and zip are all empty. "" & ", " & "" & "
					' " & "" gives ",  ", which trims to ",", so the line is dropped instead of
					' printing a lone comma.
					If paymentAddress3.Trim = "," Then
						paymentAddress3 = ""
					End If

					iClientPhone = xNullFunctions.sNull(dr("BillingPhone"))

					' The owner font is fixed at 10 points. The return-address fonts follow
					' retAddrFontSize, and the recipient mailing block follows recAddrFontSize.
					Dim fontDeliveryAddressOwner As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", 10, iTextSharp.text.Font.NORMAL)				'  fontDeliveryAddressOwner
					'
					Dim fontDeliveryAddress As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", retAddrFontSize, iTextSharp.text.Font.NORMAL)
					Dim fontDeliveryAddressBold As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", retAddrFontSize, iTextSharp.text.Font.BOLD)
					Dim fontDeliveryAddressAND As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", recAddrFontSize, iTextSharp.text.Font.NORMAL)


					Dim deliveryAddress As New iTextSharp.text.pdf.PdfPTable(1)
					' Half the usable width less 2, which is 268 points on Letter.
					deliveryAddress.TotalWidth = lmargin * 0.5 - 2

					' The bold heading shows the legal name, falling back to ClientName when the
					' legal name is empty.
					Dim cell As New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(CType(IIf(xNullFunctions.sNull(dr("ClientLegalName")) = "", xNullFunctions.sNull(dr("ClientName")), xNullFunctions.sNull(dr("ClientLegalName"))), String).ToString(), fontDeliveryAddressBold))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					deliveryAddress.AddCell(cell)

					' Empty address lines and an empty phone get no cell at all, so the block
					' closes up instead of leaving gaps.
					If paymentAddress1 <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(paymentAddress1, fontDeliveryAddress))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						deliveryAddress.AddCell(cell)
					End If

					If paymentAddress2 <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(paymentAddress2, fontDeliveryAddress))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						deliveryAddress.AddCell(cell)
					End If

					If paymentAddress3 <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(paymentAddress3, fontDeliveryAddress))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						deliveryAddress.AddCell(cell)
					End If

					If iClientPhone <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(iClientPhone, fontDeliveryAddress))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						deliveryAddress.AddCell(cell)
					End If


					' The return-address block is placed by its top-left corner. A positive
					' returnAddressXModifier moves it right, and a positive returnAddressYModifier
					' moves it down.
					deliveryAddress.WriteSelectedRows(0, -1, myDoc.LeftMargin + 6 + returnAddressXModifier, myDoc.PageSize.Height - myDoc.TopMargin - 10 - returnAddressYModifier, objContentByte)
					Dim fontHeaderText As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL)
					Dim fontHeaderTextBold As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.BOLD)

					Dim widths1(1) As Single
					' Two equal columns, each 15% of the usable width. With 540 points that is 81
					' each, and 162 for the whole box.
					widths1(0) = CType(lmargin * 0.15, Single)
					widths1(1) = CType(lmargin * 0.15, Single)

					Dim ProcessDateAndMemberNumber As New iTextSharp.text.pdf.PdfPTable(widths1)
					ProcessDateAndMemberNumber.TotalWidth = CType(lmargin * 0.3, Single)


					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Due Date", fontHeaderTextBold))
					cell.Border = iTextSharp.text.Rectangle.BOX
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					ProcessDateAndMemberNumber.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Account Number", fontHeaderTextBold))
					cell.Border = iTextSharp.text.Rectangle.BOX
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					ProcessDateAndMemberNumber.AddCell(cell)

					' Any due date before 2001 is treated as no due date and printed as "Upon
					' Receipt". The coupon applies the same test.
					If ddueDate < #1/1/2001# Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Upon Receipt", fontHeaderText))
					Else
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(ddueDate.ToShortDateString(), fontHeaderText))
					End If
					cell.Border = iTextSharp.text.Rectangle.BOX
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					ProcessDateAndMemberNumber.AddCell(cell)

					Dim sAcctNumber As String = GetAccountNumber(iClientID, CurBank, ssAcctNum, iTAcct, btestMode)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(sAcctNumber, fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOX
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					ProcessDateAndMemberNumber.AddCell(cell)
					' The due-date and account box sits flush with the right margin, 16 points
					' below the top margin. Its left edge is where the ACH note and the QR code
					' line up.
					ProcessDateAndMemberNumber.WriteSelectedRows(0, -1, myDoc.PageSize.Width - myDoc.RightMargin - ProcessDateAndMemberNumber.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 16, objContentByte)

					Dim ACHMessage As Single = 0.0
					' The ACH note is drawn only for ACH accounts when the management company has
					' note text. It sits under the due-date box in a box of the same width, only
					' its single row is written, and ACHMessage keeps its height.
					If bACHAccount = True And gMgmtCO.AchStatementNote <> "" Then
						Dim widths5(0) As Single
						widths5(0) = CType(lmargin * 0.3, Single)
						Dim tAch As New iTextSharp.text.pdf.PdfPTable(widths5)
						tAch.TotalWidth = CType(lmargin * 0.3, Single)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(gMgmtCO.AchStatementNote, fontHeaderTextBold))
						cell.Border = iTextSharp.text.Rectangle.BOX
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						tAch.AddCell(cell)
						tAch.WriteSelectedRows(0, 1, myDoc.PageSize.Width - myDoc.RightMargin - tAch.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 28 - tAch.TotalHeight, objContentByte)
						ACHMessage = tAch.TotalHeight
					End If

					' The QR code is drawn only for non-ACH accounts, and not on a test page (it has no
					' transaction data). ACHMessage is always 0 at this point, so the code sits 10pt
					' below the due-date box and 5pt in from its left edge.
					If bACHAccount = False And btestMode = False Then

						ACHMessage += 10
						' GenerateQRCode is passed the transaction DataSet, the QR requests and
						' the same account number printed in the box, along with the client ID.
						GenerateQRCode(myDoc, writer, ds, pQRRequest, sAcctNumber, myDoc.PageSize.Width - myDoc.RightMargin - ProcessDateAndMemberNumber.TotalWidth + 5,
											 ProcessDateAndMemberNumber.TotalHeight + ACHMessage, iClientID)

					End If


					'*******************************************************************************************************************************************************************
					Dim fontDocTypeHeader As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Helvetica", 14, iTextSharp.text.Font.BOLD)
					Dim DocTypeHeaderTable As New iTextSharp.text.pdf.PdfPTable(1)	'New Table for months column
					DocTypeHeaderTable.TotalWidth = lmargin

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Statement", fontDocTypeHeader))	'	Create Cell & Add Content
					cell.Border = 0																				'	Zero out border setting
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER												'	Center the content
					DocTypeHeaderTable.AddCell(cell)															'	Add New Cell
					DocTypeHeaderTable.WriteSelectedRows(0, -1, myDoc.LeftMargin, myDoc.PageSize.Height - myDoc.PageSize.Height * 0.28 + 4 + DocTypeHeaderTable.TotalHeight, objContentByte)
					'*******************************************************************************************************************************************************************
					'*******************************************************************************************************************************************************************
					Dim widthOwner(1) As Single
					Dim widthsROne(0) As Single
					Dim widthsRFive(0) As Single

					widthOwner(0) = CType(lmargin * 0.5, Single)
					widthOwner(1) = CType(lmargin * 0.4, Single)

					widthsROne(0) = CType(lmargin * 0.5, Single)
					widthsRFive(0) = CType(lmargin * 0.4, Single)

					Dim table2ColOwner As New iTextSharp.text.pdf.PdfPTable(widthsROne)
					Dim table2ColAddress As New iTextSharp.text.pdf.PdfPTable(widthsRFive)
					Dim tableBody As New iTextSharp.text.pdf.PdfPTable(widthOwner)

					' These calls only set the content byte's text font. The tables use the fonts
					' of their own phrases.
					objContentByte.SetFontAndSize(bf, 9)
					table2ColOwner.DefaultCell.Border = 0
					' With a 540-point usable width and a dpi of 68, the mailing block is 202
					' points wide, the property block 148, and tableBody 472.
					table2ColOwner.TotalWidth = CType(lmargin * 0.5 - dpi, Single)

					objContentByte.SetFontAndSize(bf, 9)
					table2ColAddress.DefaultCell.Border = 0
					table2ColAddress.TotalWidth = CType(lmargin * 0.4 - dpi, Single)

					objContentByte.SetFontAndSize(bf, 9)
					tableBody.DefaultCell.Border = 0
					tableBody.TotalWidth = CType(lmargin - dpi, Single)

					objContentByte.SetFontAndSize(bf, 9)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_DisplayName")), fontDeliveryAddressAND))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					table2ColOwner.AddCell(cell)

					' Every recipient line goes to both the mailing block and tableBody. tableBody
					' has two columns, so each text cell there is paired with an empty one to
					' complete its row. iTextSharp does not draw an incomplete row, so a text cell
					' added without its partner would not appear.
					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_DisplayName")), fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					tableBody.AddCell(cell)


					' When there is a C/O line, a blank cell goes to the property block first.
					' This moves its "RE:" line down one row, so it sits beside the C/O line
					' instead of the name.
					If xNullFunctions.sNull(dr("r_InCareOf")) <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						table2ColAddress.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("C/O " & xNullFunctions.sNull(dr("r_InCareOf")), fontDeliveryAddressAND))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						table2ColOwner.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						tableBody.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("C/O " & xNullFunctions.sNull(dr("r_InCareOf")), fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						tableBody.AddCell(cell)

					End If

					' Separators are added only when an earlier part exists. City Springfield,
					' state IL and zip 62701 give "Springfield, IL 62701". With no city the result
					' is "IL 62701", and with nothing at all it is empty.
					Dim PropAddress As String = ""
					If xNullFunctions.sNull(dr("u_City")) <> "" Then
						PropAddress = xNullFunctions.sNull(dr("u_city"))
					End If
					If xNullFunctions.sNull(dr("u_state")) <> "" Then
						PropAddress = PropAddress & CType(IIf(PropAddress = "", "", ", "), String) & xNullFunctions.sNull(dr("u_State"))
					End If
					PropAddress = PropAddress & CType(IIf(PropAddress = "", "", " "), String) & xNullFunctions.sNull(dr("u_ZipCode"))

					Dim RE As String = ""
					' The unit is appended as " # " plus the unit number only when u_UnitNumber is
					' filled.
					RE = "RE: " & xNullFunctions.sNull(dr("u_Address1")) &
						IIf(xNullFunctions.sNull(dr("u_UnitNumber")) = "", "", " # " & xNullFunctions.sNull(dr("u_UnitNumber")))

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(RE, fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					table2ColAddress.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					tableBody.AddCell(cell)

					' The mailing line joins r_Address1 with " # " and the unit number, but only
					' when a unit number exists.
					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_Address1")) &
										 CType(IIf(xNullFunctions.sNull(dr("r_UnitNumber")) <> "", " # " & xNullFunctions.sNull(dr("r_UnitNumber")), ""), String), fontDeliveryAddressAND))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					table2ColOwner.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_Address1")) &
										 CType(IIf(xNullFunctions.sNull(dr("r_UnitNumber")) <> "", " # " & xNullFunctions.sNull(dr("r_UnitNumber")), ""), String), fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					tableBody.AddCell(cell)

					' The leading spaces indent the city line under the text that follows "RE: ".
					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("       " & PropAddress, fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					table2ColAddress.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
					tableBody.AddCell(cell)

					' Uses the same separator rules as the property line, applied to the
					' recipient's r_ columns.
					Dim paymentAdrs As String = ""
					If xNullFunctions.sNull(dr("r_City")) <> "" Then
						paymentAdrs = xNullFunctions.sNull(dr("r_city"))
					End If
					If xNullFunctions.sNull(dr("r_state")) <> "" Then
						paymentAdrs = paymentAdrs & CType(IIf(paymentAdrs = "", "", ", "), String) & xNullFunctions.sNull(dr("r_State"))
					End If
					paymentAdrs = paymentAdrs & CType(IIf(paymentAdrs = "", "", " "), String) & xNullFunctions.sNull(dr("r_ZipCode"))

					' r_Address2 gets its own line only when present. The blank cells keep the
					' property block level with the mailing block and keep tableBody's rows
					' complete.
					If xNullFunctions.sNull(dr("r_Address2")) <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_Address2")), fontDeliveryAddressAND))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						table2ColOwner.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						table2ColAddress.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_Address2")), fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						tableBody.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						tableBody.AddCell(cell)
					End If

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(paymentAdrs, fontDeliveryAddressAND))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					table2ColOwner.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(paymentAdrs, fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					tableBody.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
					table2ColAddress.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
					cell.Border = 0
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
					tableBody.AddCell(cell)

					' The country line follows the same pattern: it is added only when present,
					' with blank cells keeping the other tables in step.
					If xNullFunctions.sNull(dr("r_Country")) <> "" Then
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_Country")), fontDeliveryAddressAND))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						table2ColOwner.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(xNullFunctions.sNull(dr("r_Country")), fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						tableBody.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						table2ColAddress.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontDeliveryAddressOwner))
						cell.Border = 0
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						tableBody.AddCell(cell)
					End If


					' The block is placed by its bottom edge, 168 points below the top margin.
					' Adding the table's height to y lifts the top, so extra lines grow upward.
					' Only this block takes the mailing-address modifiers, and a positive Y
					' modifier moves it down.
					table2ColOwner.WriteSelectedRows(0, -1, CInt(dpi + mailingAddressXModifier), myDoc.PageSize.Height - myDoc.TopMargin - 168 + table2ColOwner.TotalHeight - mailingAddressYModifier, objContentByte)

					' The blank cells keep the property block's row count equal to the mailing
					' block's. Both are written with their bottoms on the same line, so their rows
					' stay level.
					table2ColAddress.WriteSelectedRows(0, -1, myDoc.PageSize.Width - dpi - table2ColAddress.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 168 + table2ColAddress.TotalHeight, objContentByte)

					Dim SNtable As New iTextSharp.text.pdf.PdfPTable(1)
					SNtable.TotalWidth = lmargin


					' The client note, a 2-point spacer and the management company's statement
					' note stack in one full-width table. Its top is at a fixed 310 points above
					' the page bottom.
					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(sClientNoteString, fontHeaderText))
					cell.Border = 0
					SNtable.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(""))
					cell.Border = 0
					cell.MinimumHeight = 2
					SNtable.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(gMgmtCO.StatementNote, fontHeaderText))
					cell.Border = 0
					SNtable.AddCell(cell)


					SNtable.WriteSelectedRows(0, -1, myDoc.LeftMargin + 2, 310, objContentByte)
					'********************************************************************************
					' Print the Special Note for the Client <end block>
					'********************************************************************************

					fontHeaderText = iTextSharp.text.FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.BOLD)
					' The widths are relative. They sum to 520 and are scaled to the 540-point
					' total, so Description gets 220/520 × 540 ≈ 228.5 points and each other
					' column about 62.3.
					Dim widths(5) As Single
					widths(0) = 60
					widths(1) = 220
					widths(2) = 60
					widths(3) = 60
					widths(4) = 60
					widths(5) = 60

					Dim table As New iTextSharp.text.pdf.PdfPTable(widths)
					table.TableEvent = New MyTableEvent()
					table.DefaultCell.Border = 0
					table.TotalWidth = CType(lmargin, Single)
					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Date", fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
					cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Description", fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
					cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Ref#", fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
					cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Charges", fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
					cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Payment", fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
					cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Balance", fontHeaderText))
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					table.AddCell(cell)

					' Row 0 is the column header. On continuation pages a copy of it is added as
					' an ordinary row instead (see the page-break block).
					table.HeaderRows = 1
					fontHeaderText = iTextSharp.text.FontFactory.GetFont("Helvetica", 8, iTextSharp.text.Font.NORMAL)
					' manyRowsStart counts the line slots used on the current page, counting a
					' wrapped row as two or three. endPageCount counts only those extra slots, so
					' they can be taken out when slot counts are turned back into table row
					' indexes. runningRowNumberTotal is the index of the last table row already
					' written.
					Dim TAcctLast As Integer = -1
					dGrandTotal = 0
					Dim manyRowsStart As Integer = 0
					' The ledger box holds 19 slots of 12 points on the first page. Starting near
					' y 562, it ends near 334, just above the notes written from 310. Continuation
					' pages hold 32 slots.
					Dim rowsPerPageOne As Integer = 19
					Dim rowsPerPageMany As Integer = 32
					Dim runningRowNumberTotal As Integer = 0
					Dim manyRowsFlag As Boolean = False
					Dim heightOnLastPage As Single = 0
					'Only one row needed if not a TAcct with many DC's
					Dim congregatedRows(0) As DataRow
					If btestMode = False Then
						' Rows are sorted by SortOrder, so the previous-balance row (1) comes
						' before activity rows (2). An account with no rows of its own uses the
						' unassigned rows instead, which include the zero placeholder added
						' earlier. In test mode the array is emptied, so only the header, the
						' blank lines and the total row print.
						If ds.Tables("TransactionData").Select("TAcctID = " & xNullFunctions.iNull(iTAcct) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID), "SortOrder").Length > 0 Then
							congregatedRows = ds.Tables("TransactionData").Select("TAcctID = " & xNullFunctions.iNull(iTAcct) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID), "SortOrder")
						Else
							congregatedRows = ds.Tables("TransactionData").Select("TAcctID IS NULL AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID) & " AND ContactID = " & xNullFunctions.iNull(ContactID), "SortOrder")
						End If
					Else
						ReDim congregatedRows(-1)
					End If


					For Each datarow0 As DataRow In congregatedRows
						' An account heading row spanning all six columns is added once, before
						' the account's first line, and TAcctLast is then set to the account being
						' printed. The heading name falls back to the TAccts table, where the last
						' matching row wins.
						If xNullFunctions.iNull(datarow0("TAcctID")) <> TAcctLast Then
							Dim fieldData As String = xNullFunctions.sNull(datarow0("TAcctName"))

							'Get fielddata from the TAccts table if empty
							If fieldData = "" Then
								If ds.Tables.Contains("TAccts") Then
									For Each dr4 As DataRow In ds.Tables("TAccts").Select("TAcctID = " & xNullFunctions.iNull(iTAcct))
										fieldData = xNullFunctions.sNull(dr4("TacctName"))
									Next
								End If
							End If
							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(fieldData, fontHeaderText))
							cell.Colspan = 6
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
							table.AddCell(cell)
							manyRowsStart += 1
							TAcctLast = iTAcct
						End If
						Dim dateString As String = ""
						Dim refNumber As String = ""
						Dim description As String = ""
						Dim chargesString As String = ""
						Dim paymentsString As String = ""
						Dim balanceString As String = ""
						Dim talbeTini As Boolean = False

						' SortOrder 1 sets the running balance to the previous balance. SortOrder
						' 2 adds its amount, showing positive amounts under Charges and negative
						' ones under Payment. SortOrder 3 is neither shown nor totalled. Example:
						' a previous balance of 100.00, a 50.00 charge and a -30.00 payment end at
						' 120.00.
						Select Case xNullFunctions.iNull(datarow0("SortOrder"))
							Case 1
								Dim datepost As DateTime = xNullFunctions.dNull(datarow0("Date"))

								dateString = datepost.ToShortDateString
								refNumber = ""
								description = "Previous Balance"
								chargesString = ""
								paymentsString = ""

								' This is an assignment, not an addition, so any SortOrder 1 row
								' starts the running balance again from its own amount.
								dGrandTotal = xNullFunctions.decNull(datarow0("Amount"))
								balanceString = FormatCurrency(dGrandTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
								talbeTini = True

							Case 2

								Dim datepost As DateTime = xNullFunctions.dNull(datarow0("Date"))
								dateString = datepost.ToShortDateString
								refNumber = xNullFunctions.sNull(datarow0("RefNumber"))
								description = xNullFunctions.sNull(datarow0("Description"))
								Dim wokingAmount As Decimal = xNullFunctions.decNull(datarow0("Amount"))
								If (wokingAmount > 0) Then
									' Passing -1 digits uses the default number of decimal places,
									' while the balance column always shows 2.
									chargesString = FormatCurrency(wokingAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
									paymentsString = ""
									dGrandTotal += wokingAmount
									talbeTini = True
								ElseIf (wokingAmount < 0) Then
									chargesString = ""
									paymentsString = FormatCurrency(wokingAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
									dGrandTotal += wokingAmount
									talbeTini = True
								Else
									chargesString = FormatCurrency(wokingAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
									paymentsString = ""
									dGrandTotal += wokingAmount
								End If

								balanceString = FormatCurrency(dGrandTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

							Case 3
								' PAYMENTS
								'do nothing for this sort order
						End Select
						' Each printed line fills all six cells, so it makes exactly one table
						' row.
						If talbeTini Then
							manyRowsStart += 1

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(dateString, fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(description, fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
							cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(refNumber, fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(chargesString, fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
							cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(paymentsString, fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
							cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(balanceString, fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
							cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)
							'   ******************************************************************
							If table.Rows(table.Rows.Count - 1).MaxHeights > 24 Then
								table.Rows(table.Rows.Count - 1).MaxHeights = 36
								manyRowsStart += 2
								endPageCount += 2
							ElseIf table.Rows(table.Rows.Count - 1).MaxHeights > 12 Then
								table.Rows(table.Rows.Count - 1).MaxHeights = 24
								manyRowsStart += 1
								endPageCount += 1
							End If
						End If

						'ADD CONTINUED ON NEXT PAGE SECTION (this is important because it loops to the next TAcct)
						If (manyRowsStart + 1 > rowsPerPageOne And manyRowsFlag = False) Or (manyRowsStart + 1 > rowsPerPageMany And manyRowsFlag = True) Then
							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							cell.MinimumHeight = 12
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Continued on Next Page", fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							table.AddCell(cell)

							manyRowsStart += 1


							If manyRowsFlag = True Then
								' Continuation pages start the box 120 points below the page top,
								' which is 672 on Letter. The first page starts at 71% of the
								' height, about 562.
								heightOnLastPage = myDoc.PageSize.Height - 120
							Else
								heightOnLastPage = CType(myDoc.PageSize.Height - myDoc.PageSize.Height * 0.29, Single)
							End If
							' The row range excludes its end index. The first slice starts at 0 so
							' that it includes the header. Later slices start at
							' runningRowNumberTotal + 1, which is the header copy added at the top
							' of that page. The end adds manyRowsStart to the start, so
							' wrapped-row slots are counted there too.
							table.WriteSelectedRows(CInt(IIf(runningRowNumberTotal = 0, 0, runningRowNumberTotal + 1)), runningRowNumberTotal + manyRowsStart + 1, myDoc.LeftMargin, heightOnLastPage, objContentByte)
							' Only real table rows advance the index, because the wrapped-row
							' slots held in endPageCount are subtracted.
							runningRowNumberTotal += (manyRowsStart - endPageCount)

							manyRowsStart = 0
							endPageCount = 0
							' The text block is closed before the page change and opened again on
							' the new page.
							objContentByte.EndText()
							myDoc.NewPage()
							objContentByte.BeginText()

							manyRowsFlag = True
							' Continuation pages repeat the recipient block (tableBody) and the
							' due-date and account box. They do not repeat the return address, the
							' title, the notes or the coupon.
							tableBody.WriteSelectedRows(0, -1, CType(dpi, Single), myDoc.PageSize.Height - myDoc.TopMargin - 16, objContentByte)
							ProcessDateAndMemberNumber.WriteSelectedRows(0, -1, myDoc.PageSize.Width - myDoc.RightMargin - ProcessDateAndMemberNumber.TotalWidth, myDoc.PageSize.Height - myDoc.TopMargin - 16, objContentByte)


							' The header copy is an ordinary row and counts as one slot on the new
							' page.
							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Date", fontHeaderTextBold))
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
							cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Description", fontHeaderTextBold))
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
							cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Ref#", fontHeaderTextBold))
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
							cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Charges", fontHeaderTextBold))
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
							cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Payment", fontHeaderTextBold))
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER
							cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							table.AddCell(cell)

							cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Balance", fontHeaderTextBold))
							cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.TOP_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
							cell.BackgroundColor = iTextSharp.text.BaseColor.LightGray
							cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
							table.AddCell(cell)

							manyRowsStart += 1
						End If
					Next

					'Loop through and add missing rows to make box taller
					Dim addBlankLines As Integer = CType(IIf(manyRowsFlag = True, rowsPerPageMany, rowsPerPageOne), Integer)
					Dim blankLineCountStart As Integer = 1
					Do While manyRowsStart < addBlankLines
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
						cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
						cell.MinimumHeight = 12
						table.AddCell(cell)
						blankLineCountStart += 1
						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
						cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
						table.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
						cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
						table.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
						table.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
						table.AddCell(cell)

						cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))
						cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
						cell.Border = iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
						table.AddCell(cell)
						manyRowsStart += 1
					Loop

					'LAST ROW WITH TOTAL
					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(curDate.ToShortDateString, fontHeaderText))	 ' New cell
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					cell.MinimumHeight = 12
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("Current Account Balance", fontHeaderText))
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_LEFT
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))     ' New cell
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))     ' New cell
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase("", fontHeaderText))     ' New cell
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					table.AddCell(cell)

					cell = New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(FormatCurrency(dGrandTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), fontHeaderText)) ' New cell
					cell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_RIGHT
					cell.Border = iTextSharp.text.Rectangle.BOTTOM_BORDER Or iTextSharp.text.Rectangle.LEFT_BORDER Or iTextSharp.text.Rectangle.RIGHT_BORDER
					table.AddCell(cell)
					manyRowsStart += 1
					' Uses the same starting heights as the page-break block. This call writes the
					' last slice, including the total row.
					If manyRowsFlag = True Then
						heightOnLastPage = myDoc.PageSize.Height - 120
					Else
						heightOnLastPage = CType(myDoc.PageSize.Height - myDoc.PageSize.Height * 0.29, Single)
					End If

					table.WriteSelectedRows(CInt(IIf(runningRowNumberTotal = 0, 0, runningRowNumberTotal + 1)), runningRowNumberTotal + manyRowsStart + 1, myDoc.LeftMargin, heightOnLastPage, objContentByte)

					' The coupon is drawn only when a coupon settings row is given and
					' bIncludeCoupon is True. The margins and page size are changed while it is
					' placed and restored afterward. PageSize.Width reads 816 during the
					' positioning below.
					If IsNothing(CoupDR) = False And bIncludeCoupon = True Then
						'Change orientation and put the coupon on the top!

						Dim tmpTop As Single = myDoc.TopMargin
						Dim tmpBot As Single = myDoc.BottomMargin
						Dim tmpLeft As Single = myDoc.LeftMargin
						Dim tmpRight As Single = myDoc.RightMargin
						myDoc.SetMargins(0, 0, 0, 0)
						myDoc.SetPageSize(New iTextSharp.text.Rectangle(0, 0, 816, 1056))

						' The same account number that is printed in the due-date box.
						Dim xAccountNumber As String = GetAccountNumber(iClientID, CurBank, ssAcctNum, iTAcct, btestMode)

						' A percentage late fee is used only when no fixed amount is given. For
						' example, 2.5% of a 240.00 balance is 6.00. A zero or credit balance
						' carries no late fee. The fee is kept per account, so each account's
						' balance sets its own fee.
						Dim dLateFee As Decimal = LateFeeFixedAmount
						If LateFeeFixedAmount = 0 And LateFeePercentage > 0 Then
							dLateFee = Math.Round(dGrandTotal * (LateFeePercentage / 100), 2)
						End If
						If dGrandTotal <= 0 Then dLateFee = 0

						' In test mode the table has no r_Entity column, so reading it throws. The
						' error is swallowed and the entity stays empty.
						Dim b2xEntity As String = ""
						Try
							b2xEntity = xNullFunctions.sNull(dr("r_Entity"))
							If b2xEntity = "" Then b2xEntity = xNullFunctions.sNull(dr("r_DisplayName"))
						Catch ex As Exception
						End Try

						' The name passed to the OCR line is r_DisplayName when both r_LastName
						' and r_FirstName are empty and a display name exists, and r_LastName
						' otherwise. The amounts passed are this account's final balance and its
						' late fee.
						sOCRLine = BuildOCRLine(CurBank.MgmtCoID,
											   ClientCode, iGroupAcctID, xAccountNumber, CStr(CType(IIf(xNullFunctions.sNull(dr("r_LastName")) = "" And xNullFunctions.sNull(dr("r_FirstName")) = "" _
														   And xNullFunctions.sNull(dr("r_DisplayName")) <> "", xNullFunctions.sNull(dr("r_DisplayName")), xNullFunctions.sNull(dr("r_LastName"))), String)),
											   xNullFunctions.sNull(dr("r_FirstName")), b2xEntity, dGrandTotal, dLateFee,
											   ddueDate, dLateDate, CurBank.ScanLineType)

						' The coupon layout is built from CoupDR once and rebuilt only when a
						' different CouponSettingID arrives, so calls that use the same setting
						' share it.
						If IsNothing(mCouponSetting) Then
							mCouponSetting = New CouponSetting(CoupDR, True)
						ElseIf mCouponSetting.ID <> xNullFunctions.iNull(CoupDR("CouponSettingID")) Then
							mCouponSetting = New CouponSetting(CoupDR, True)
						End If

						Dim dDueDateString = ""
						' A late date in the year 2000 prints as blank on the coupon.
						If dLateDate.Year = 2000 Then
							dDueDateString = ""
						Else
							dDueDateString = dLateDate.ToShortDateString
						End If
						Dim m_ClientAddress As String = ""
						Dim m_OwnerAddress As String = ""

						' Example: with a C/O name, address "12 Main St", unit "4" and no second
						' line, the result is the C/O line, "12 Main St # 4", then "City, ST zip",
						' each on its own line. With an empty city no comma is added, but the
						' space before the zip always is.
						m_ClientAddress = CType(IIf(xNullFunctions.sNull(dr("r_InCareOf")) = "", "", "C/O " & xNullFunctions.sNull(dr("r_InCareOf")) & vbCrLf) & xNullFunctions.sNull(dr("r_Address1")) &
						CType(IIf(xNullFunctions.sNull(dr("r_UnitNumber")) = "", "", " # " & xNullFunctions.sNull(dr("r_UnitNumber"))), String) & vbCrLf &
						CType(IIf(xNullFunctions.sNull(dr("r_Address2")) = "", "", xNullFunctions.sNull(dr("r_Address2")) & vbCrLf), String) &
						xNullFunctions.sNull(dr("r_City")) & CType(IIf(xNullFunctions.sNull(dr("r_City")) = "", "", ", "), String) & xNullFunctions.sNull(dr("r_State")) & " " & xNullFunctions.sNull(dr("r_ZipCode")), String)

						' ******************************************************************************************************
						m_OwnerAddress = xNullFunctions.sNull(dr("u_Address1")) &
						CType(IIf(xNullFunctions.sNull(dr("u_UnitNumber")) = "", "", " # " & xNullFunctions.sNull(dr("u_UnitNumber"))), String) & vbCrLf &
						CType(IIf(xNullFunctions.sNull(dr("u_Address2")) = "", "", xNullFunctions.sNull(dr("u_Address2")) & vbCrLf), String) &
						xNullFunctions.sNull(dr("u_City")) & CType(IIf(xNullFunctions.sNull(dr("u_City")) = "", "", ", "), String) & xNullFunctions.sNull(dr("u_State")) & " " & xNullFunctions.sNull(dr("u_ZipCode"))

						' ******************************************************************************************************
						Dim PropAddress1 As String = xNullFunctions.sNull(dr("u_Address1"))
						' The coupon's property line appends the unit after a plain space, without
						' "#".
						PropAddress1 = xNullFunctions.sNull(dr("u_Address1")) & CType(IIf(xNullFunctions.sNull(dr("u_UnitNumber")) <> "", " " & xNullFunctions.sNull(dr("u_UnitNumber")), ""), String)

						Dim couponImg As iTextSharp.text.Image
						' The coupon image is drawn from the setting using several values: the
						' printed balance, the due date or "Upon Receipt", the balance plus late
						' fee, the late-date string, the OCR line, and a sequence number based on
						' iCount + 1. iCount must therefore count the statements already produced.
						couponImg = iTextSharp.text.Image.GetInstance(mCouponSetting.GetCouponImageBytes(xAccountNumber, FormatCurrency(dGrandTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$").ToString,
						CStr(IIf(ddueDate < #1/1/2001#, "Upon Receipt", ddueDate.ToShortDateString)),
						 FormatCurrency(dLateFee + dGrandTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
						dDueDateString,
						 RemitTo, m_ClientAddress, m_OwnerAddress, iGroupAcctID, PayableTo, sOCRLine, xNullFunctions.sNull(dr("r_DisplayName")),
						  PadValueLeft((iCount + 1).ToString, 4), PropAddress1, HideFeeSelection, LeftRightAdj, UpDownCouponAdj, PayableTo, CouponNote, CurBank.ScanLineType))

						' Scaling happens before positioning, and couponImg.Width still reports
						' the unscaled width used in the offsets below.
						couponImg.ScalePercent(24.0)

						' Each coupon size gets its own offsets from the right edge and from the
						' bottom. The class-level LeftRightAdj and UpDownCouponAdj shift the
						' coupon in every case.
						Select Case mCouponSetting.CouponDimensions
							Case AlmeVo.Enums.CouponSizes.FourByTwelve
								couponImg.SetAbsolutePosition(myDoc.PageSize.Width - (couponImg.Width / 3.125) + (CSng(LeftRightAdj) * 1.25F), 0 + (CSng(UpDownCouponAdj) * 1.25F)) '1.25 is to make the 100 unit into 125
							Case AlmeVo.Enums.CouponSizes.ThreeByNine
								couponImg.SetAbsolutePosition(myDoc.PageSize.Width - 61 - (couponImg.Width / 3.125) + (CSng(LeftRightAdj) * 1.25F), 3 + (CSng(UpDownCouponAdj) * 1.25F)) '1.25 is to make the 80 unit into 100, make everying 80*1.25 
							Case AlmeVo.Enums.CouponSizes.ThreeByTwelve
								couponImg.SetAbsolutePosition(myDoc.PageSize.Width - (couponImg.Width / 3.125) + (CSng(LeftRightAdj) * 1.25F), 3 + (CSng(UpDownCouponAdj) * 1.25F))
						End Select
						' The coupon is added to the current page's direct content, on top of the
						' ledger.
						objContentByte.AddImage(couponImg)

						' Restoring Letter size and the saved margins keeps the next account's
						' page and all of its positions on the normal layout.
						myDoc.SetPageSize(iTextSharp.text.PageSize.LETTER)
						myDoc.SetMargins(tmpLeft, tmpRight, tmpTop, tmpBot)
					End If
					objContentByte.EndText()

					' Records that at least one account ended with a nonzero balance.
					If dGrandTotal <> 0 Then EmailFlag = True
				Next
			End If
			Try
				' The stream's bytes are complete only once the document is closed, so pdfBin is
				' read after Close.
				myDoc.Close()
				pdfBin = ms.ToArray()
				writer.Close()
				ms.Close()
				ms.Dispose()
				myDoc = Nothing
				writer = Nothing
				ms = Nothing
			Catch ioEx As IOException
				' Closing a document with no pages raises an IOException with this message. That
				' happens when no transaction row was found, and it yields pdfBin Nothing while
				' the call still returns True. Other IO errors are rethrown to the outer handler.
				If ioEx.Message.ToLower.IndexOf("document has no pages") > -1 Then
					pdfBin = Nothing
				Else
					Throw ioEx
				End If
			End Try

			' Without zero-balance statements, a PDF in which every account ended at 0 is
			' discarded, although the call still counts it.
			If EmailFlag = False And ZeroBalanceStatements = False Then pdfBin = Nothing
		Catch ex As Exception
			' Any failure, including a rethrown IO error, ends the call with False and the
			' message, and iCount is not advanced.
			eMsg = ex.Message
			Return False
		End Try

		' Reached after every normal finish, including the no-pages case and a discarded PDF.
		iCount += 1
		Return True
	End Function




#End Region

End Class
