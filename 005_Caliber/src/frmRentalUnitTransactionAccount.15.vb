' Prints or queues a payment coupon book for the current unit account's transaction account when
' the toolbar button is clicked. It first works out the client's current fiscal year and gathers
' coupon objects for that range. It then lets the user adjust them in an options dialog. Queuing
' groups the coupons into queued coupon records and saves them. Printing loads bank, coupon,
' client, printer and lockbox settings, renders each coupon to a bitmap and sends pages of three
' or four to the printer. The printing path shares mArPrintOut with the doc_PrintPage and
' doc_QueryPageSettings handlers that each PrintDocument raises during Print.
Imports BelteLin.CaliberObjects
Imports BelteLin
Imports CaliberPrinting
Imports CommonClasses
Imports CommonObjects
Imports Common_Objects
Imports DataCore.Core
Imports EO.Pdf
Imports EO.Pdf.Graphics
Imports ControlsLib
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit.Fields.Expression
Imports EO.Internal
Imports SharedObjects
Imports DDCClientIntegration
Imports Integrations
Imports DevExpress.CodeParser
Imports Serilog
Imports LoggingService

Partial Public Class frmRentalUnitTransactionAccount
	Inherits DevExpress.XtraEditors.XtraForm

	Private Sub tsbPrintCouponBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintCouponBook.ItemClick
		' Print a coupon book
		Using MethodTimeLogger.Track(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger")
			Try

				Dim iClientID As Integer = mCurUnitAccount.ClientID
				Dim sSQL As String = ""
				Dim iFYStartMonth As Integer
				Dim sErr As String = ""
				' A failed lookup of the client's fiscal start month stops the handler before any
				' dates are built.
				sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(iClientID, 1, True)
				If Globals.DT.SelectScalarInteger(sSQL, iFYStartMonth, sErr) = False Then
					MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					Exit Sub
				End If

				' The fiscal year starts in the previous calendar year when its start month is
				' still ahead. With start month 7 and current month 3, the year begins on day 1 of
				' month 7 last year. A month outside 1 to 12 makes the DateTime constructor throw,
				' which the Catch reports.
				Dim iFYStartYear As Integer = Date.Today.Year
				If iFYStartMonth > Date.Today.Month Then
					iFYStartYear = Date.Today.Year - 1
				End If

				Dim dFYStart As DateTime = New DateTime(iFYStartYear, iFYStartMonth, 1, 0, 0, 0)

				' The end is one day before the next fiscal start, so a start on day 1 of month 7
				' ends on day 30 of month 6 of the following year.
				Dim dFYEnd As DateTime = dFYStart.AddYears(1).AddDays(-1)

				Dim cp As New BelteLin.CouponPrinting
				Dim alCoupons As New ArrayList
				Dim dFirstCouponDate As DateTime
				Dim dLastCouponDate As DateTime
				If cp.GetCouponsObjectsOrig(mCurUnitAccount.ID, mCurUnitTransactionAccount.TAcctID, dFYStart, dFYEnd, dFirstCouponDate, dLastCouponDate, alCoupons, False, sErr) = False Then
					MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					Exit Sub
				End If


				' With no billing records, one zero-amount coupon dated the first of next month is
				' seeded so the options dialog still has a row to edit.
				If alCoupons.Count = 0 Then

					MsgBox("There are no applicable billing records from which to build a set of coupons, the coupons can be generated manually.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
					Dim cc As New BelteLin.CouponObject
					cc.CouponDate = New DateTime(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)
					cc.Amount = 0
					alCoupons = New ArrayList
					alCoupons.Add(cc)
					dFirstCouponDate = New DateTime(Date.Today.Year, Date.Today.Month, 1)
					dLastCouponDate = dFirstCouponDate.AddMonths(1)

				End If

				' Whatever the lookup or the fallback produced, the first coupon date given to the
				' dialog is the first of next month. AddMonths rolls the year, so any day in month
				' 12 gives day 1 of month 1 next year.
				dFirstCouponDate = New DateTime(Date.Today.AddMonths(1).Year, Date.Today.AddMonths(1).Month, 1)

				Dim fco As New frmCouponOptions(dFirstCouponDate, dLastCouponDate, alCoupons, mCurUnitAccount.ID, mCurUnitTransactionAccount.TAcctID, dFYEnd, dFYStart, dFirstCouponDate, dLastCouponDate)
				' Only OK continues; cancelling the dialog neither queues nor prints anything.
				If fco.ShowDialog = DialogResult.OK Then
					alCoupons = fco.GetCouponObjects
					Dim note As String = fco.CouponNote
					If fco.QueueCoupons = True Then
						' Queue the coupons instead of outputing them.

						Dim alQueuedCoupons As New ArrayList
						For Each cao As BelteLin.CouponObject In alCoupons
							Dim co As New BelteLin.QueuedCoupon

							co.Amount = cao.Amount
							co.TAcctID = mCurUnitTransactionAccount.TAcctID
							co.CouponDate = cao.CouponDate
							co.Frequency = cao.Frequency
							co.UnitAccountID = mCurUnitAccount.ID
							co.ClientID = mCurUnitAccount.ClientID
							alQueuedCoupons.Add(co)
						Next

						' Coupons with the same amount and frequency are merged into one queued
						' record. Its StartDate is the earliest coupon date, and its EndDate is
						' the latest coupon date plus one period. The first coupon of a group
						' becomes the group record itself.
						Dim alQCoupons As New ArrayList
						If alQueuedCoupons.Count > 0 Then
							Dim iAmount As Decimal = DirectCast(alQueuedCoupons.Item(0), BelteLin.QueuedCoupon).Amount
							Dim cqCoup As BelteLin.QueuedCoupon
							For Each cq As BelteLin.QueuedCoupon In alQueuedCoupons
								cqCoup = cq
								' At most one group can match, because a coupon only starts a new
								' group when none matches it.
								For Each q As BelteLin.QueuedCoupon In alQCoupons
									If q.Amount = cq.Amount And q.Frequency = cq.Frequency Then
										cqCoup = q
									End If
								Next
								' The period used to push the end date out comes from each queued
								' coupon's own frequency. Values outside 0 to 3 leave the end
								' date untouched.
								Select Case cq.Frequency
									Case AlmeVo.Enums.StatementFrequencies.Annual
										If cqCoup.EndDate < cq.CouponDate.AddMonths(12) Then
											cqCoup.EndDate = cq.CouponDate.AddMonths(12)
										End If

									Case AlmeVo.Enums.StatementFrequencies.Monthly
										If cqCoup.EndDate < cq.CouponDate.AddMonths(1) Then
											cqCoup.EndDate = cq.CouponDate.AddMonths(1)
										End If

									Case AlmeVo.Enums.StatementFrequencies.Quarterly
										If cqCoup.EndDate < cq.CouponDate.AddMonths(3) Then
											cqCoup.EndDate = cq.CouponDate.AddMonths(3)
										End If

									Case AlmeVo.Enums.StatementFrequencies.SemiAnnual
										If cqCoup.EndDate < cq.CouponDate.AddMonths(6) Then
											cqCoup.EndDate = cq.CouponDate.AddMonths(6)
										End If


								End Select
								' Any start before 2001 counts as not yet set, so a new group
								' takes its own coupon date.
								If cqCoup.StartDate > cq.CouponDate Or cqCoup.StartDate < New DateTime(2001, 1, 1) Then
									cqCoup.StartDate = cq.CouponDate
								End If

								' Only a coupon that started a new group is added; later matches
								' update the existing group in place.
								If alQCoupons.Contains(cqCoup) = False Then
									alQCoupons.Add(cqCoup)
								End If

							Next
						End If

						For Each q As BelteLin.QueuedCoupon In alQCoupons
							' The end is pulled back one period-month before saving. Three monthly
							' 500.00 coupons dated in months 1, 2 and 3 end at month 4, then month
							' 3. The first failed Save stops the loop, and groups already saved
							' stay saved.
							q.EndDate = q.EndDate.AddMonths(-1)
							If q.Save(sErr) = False Then
								MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
								Exit Sub
							End If

						Next

						' The note is created only after every group has saved.
						CreateNote(sErr)

						MsgBox("Coupon items have been successfully created in the Coupon Queue.", MsgBoxStyle.Information, "Success")
					Else

						' Only the first row of the default automation bank is used. The remit
						' block omits the second address line when it is blank.
						Dim ds As New DataSet
						sSQL = "EXEC [LoadDefaultAutomationBankAccount] " & xNullFunctions.iNull(mCurUnitAccount.ClientID, 1, True)
						If Globals.DT.SelectFill(sSQL, "Bank", ds, sErr) = False Then
							MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If

						Dim oBank As Common_Objects.Bank = Nothing
						Dim iCouponSettingsID As Integer = 0
						Dim sBankName As String = ""
						Dim sRemitBlock As String = ""
						For Each dr As DataRow In ds.Tables("Bank").Rows

							oBank = New Common_Objects.Bank(dr)
							iCouponSettingsID = xNullFunctions.iNull(dr("CouponSettingID"), 0, True)
							sBankName = xNullFunctions.sNull(dr("LegalName"), 0, True)
							sRemitBlock &= xNullFunctions.sNull(dr("LegalName"), 0, True) & vbCrLf & xNullFunctions.sNull(dr("RemitAddress1"), 0, True) & vbCrLf & IIf(xNullFunctions.sNull(dr("RemitAddress2"), 0, True) = "", "", xNullFunctions.sNull(dr("RemitAddress2"), 0, True) & vbCrLf) & xNullFunctions.sNull(dr("RemitCity"), 0, True) & ", " & xNullFunctions.sNull(dr("RemitState"), 0, True) & "  " & xNullFunctions.sNull(dr("RemitZip"), 0, True)
							Exit For
						Next

						' No bank row means no remit details or scan-line type, so printing cannot
						' go on.
						If oBank Is Nothing Then
							MsgBox("There is no Primary Bank Link configured for this Client.  Coupons cannot be created.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If

						sSQL = "EXEC LoadCouponSettings"

						If Globals.DT.SelectFill(sSQL, "CS", ds, sErr) = False Then
							MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If

						Dim drCS As DataRow = Nothing
						' The coupon setting linked to the bank is preferred; when it is absent,
						' the first setting flagged as default is used instead.
						Dim aryCS() As DataRow = ds.Tables("CS").Select("CouponSettingID = " & xNullFunctions.iNull(iCouponSettingsID, 1, True))
						For Each dr As DataRow In aryCS
							drCS = dr
							Exit For
						Next
						If drCS Is Nothing Then
							aryCS = ds.Tables("CS").Select("IsDefault = " & xNullFunctions.bNull(True, 1, True))
							For Each dr As DataRow In aryCS
								drCS = dr
								Exit For
							Next

						End If

						If Globals.DT.SelectFill("EXEC [LoadClientCouponSettings] " & xNullFunctions.iNull(mCurUnitAccount.ClientID, 1, True), "CCS", ds, sErr) = False Then
							MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If

						sSQL = "EXEC [GetAllPrinterSettings]"
						If Globals.DT.SelectFill(sSQL, "PrinterSettings", ds, sErr) = False Then
							MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If

						Dim sClientCode As String = ""
						Dim sLockBoxCode As String = ""
						Dim iLateDays As Integer = 0
						Dim dLateFee As Decimal = 0
						Dim dLateFeePercentage As Decimal = 0
						' Only the first client coupon-settings row supplies the client code,
						' lockbox code, late day and late fees.
						For Each dr As DataRow In ds.Tables("CCS").Rows
							sLockBoxCode = xNullFunctions.sNull(dr("LockboxCode"), 0, True)
							sClientCode = xNullFunctions.sNull(dr("ClientCode"), 0, True)
							iLateDays = xNullFunctions.iNull(dr("StatementLateDays"), 0, True)
							dLateFee = xNullFunctions.decNull(dr("StatementLateFee"), 0, True)
							dLateFeePercentage = xNullFunctions.decNull(dr("StatementLateFeePercentage"), 0, True)
							Exit For
						Next
						sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcctByGroup] " & xNullFunctions.iNull(mCurUnitAccount.GroupID, 1, True)
						Dim dsvpc As New DataSet

						If Globals.DT.SelectFill(sSQL, "VPC", dsvpc, sErr) = False Then
							MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
							Exit Sub
						End If
						' A lockbox code from the posting-code rows for this transaction account
						' replaces the client's code. With several rows the last one wins, and
						' with none the client's code stays.
						Dim aryRows() As DataRow = dsvpc.Tables("VPC").Select("TAcctID = " & xNullFunctions.iNull(mCurUnitTransactionAccount.TAcctID, 1, True))
						For iz As Integer = 0 To aryRows.Length - 1

							sLockBoxCode = xNullFunctions.sNull(aryRows(iz)("LockboxCode"), 0, True)

						Next


						' A late day of 0 means the client has no late settings, so the management
						' company defaults apply, with a late day of at least 1. Only one fee kind
						' is kept and the other is zeroed.
						If iLateDays = 0 Then
							iLateDays = Math.Max(1, gMgmtCO.DefaultStatementLateDay)
							If gMgmtCO.LateFeeType = Common_Objects.Client.LateFeeTypes.FixedAmount Then
								dLateFee = gMgmtCO.DefaultStatementFixedLateFee
								dLateFeePercentage = 0
							Else
								dLateFeePercentage = gMgmtCO.DefaultStatementPercentageLateFee
								dLateFee = 0
							End If
						End If

						Dim newCouponSetting As New CouponSetting(drCS, True)
						Dim iCounter As Integer = 0

						' Need a print document
						Dim bmp As Bitmap = Nothing
						Dim iMoveUp As Integer = 0
						Dim iMoveOver As Integer = 0
						' Zero margins let coupon positions be measured from the paper edge. Both
						' handlers are attached before the printer dialog, and cancelling detaches
						' PrintPage and disposes the document.
						Dim doc1 As New Printing.PrintDocument

						doc1.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
						doc1.PrinterSettings.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
						AddHandler doc1.PrintPage, AddressOf doc_PrintPage
						AddHandler doc1.QueryPageSettings, AddressOf doc_QueryPageSettings
						If pd1.ShowDialog = DialogResult.OK Then
							doc1.PrinterSettings = pd1.PrinterSettings
							' Printer offsets come from rows matching the selected printer name
							' exactly; the last match wins, and with none both offsets stay 0.
							Dim aryPrinters() As DataRow = ds.Tables("PrinterSettings").Select("DocType = 1 AND Name = " & xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True))
							For Each dr As DataRow In aryPrinters
								iMoveUp = xNullFunctions.iNull(dr("AdjUpDown"), 0, True)
								iMoveOver = xNullFunctions.iNull(dr("AdjRightLeft"), 0, True)
							Next
						Else
							RemoveHandler doc1.PrintPage, AddressOf doc_PrintPage
							doc1.Dispose()
							Exit Sub
						End If

						Dim iYPosition As Integer = 0

						' mArPrintOut holds the positioned bitmaps for the page being built, and
						' its count sets each new coupon's slot.
						mArPrintOut = New ArrayList
						Dim dPrintLateFeeDate As Date
						' A rental account comes from the group's account list without its unit, whose
						' address each coupon prints.
						If mCurUnitAccount.Unit Is Nothing Then mCurUnitAccount.LoadUnit(sErr)

						For Each co As BelteLin.CouponObject In alCoupons
							' Start building the coupons

							If iLateDays > co.CouponDate.Day Then
								' The late date falls in the coupon's own month when the late day
								' comes after the coupon's day, otherwise in the next month. It is
								' clamped to that month's length, so late day 31 with a coupon on
								' day 1 of a 30-day month gives day 30.
								dPrintLateFeeDate = New Date(co.CouponDate.Year,
																   co.CouponDate.Month,
																   Math.Min(iLateDays, DateTime.DaysInMonth(co.CouponDate.Year, co.CouponDate.Month)))
							Else

								dPrintLateFeeDate = New Date(co.CouponDate.AddMonths(1).Year,
																   co.CouponDate.AddMonths(1).Month,
																   Math.Min(iLateDays, DateTime.DaysInMonth(co.CouponDate.AddMonths(1).Year, co.CouponDate.AddMonths(1).Month)))
							End If


							Dim bRunClientLockbox As Boolean = True

							Dim sRunTAcctNumber As String = mCurUnitAccount.AccountNumber
							If oBank.RemoveTAcctExtensionFromCoupons = True Then
								bRunClientLockbox = False
							End If

							Dim bRunOriginalAccountNumber As Boolean = False

							' By default the coupon account number is the account number, a hyphen
							' and the transaction account number. The bank can drop that
							' extension. A client with AccountNumbersRun overrides both and
							' appends the number form returned for True with no hyphen.
							If DirectCast(Globals.gCore.GetObjectFromIDFull(MainObjectTypes.Client, mCurUnitAccount.ClientID), Common_Objects.Client).AccountNumbersRun = True Then
								' If the Client has the AccountNumbersRun flag checked, check if they assign integers to accounts numbers as a whole, or for each TAcct
								bRunClientLockbox = True
								bRunOriginalAccountNumber = True

							End If
							Dim sAccountNumberForCoupon As String = ""

							If bRunOriginalAccountNumber Then
								sAccountNumberForCoupon = sRunTAcctNumber & Me.GetTAcctNumber(mCurUnitTransactionAccount.TAcctID, True)
							Else
								sAccountNumberForCoupon = sRunTAcctNumber & IIf(bRunClientLockbox, "-" & Me.GetTAcctNumber(mCurUnitTransactionAccount.TAcctID, False), "")
							End If


							Dim dCouponLateFee As Decimal = dLateFee
							' With no fixed fee, the percentage applies to each coupon's own
							' amount; 5 percent of 1250.00 gives 62.50.
							If dLateFeePercentage > 0 And dLateFee = 0 Then
								' With no fixed fee, the percentage applies to each coupon's own
								' amount; 5 percent of 1250.00 gives 62.50.
								dCouponLateFee = Math.Round(co.Amount * (dLateFeePercentage / 100), 2)

							End If

							' The first block is the primary contact's mailing address and the
							' second is the unit's address. Blank in-care-of, unit number and
							' second address lines are left out.
							Dim sClientpBillingName As String = ""
							Dim sClientBillingAddress As String = ""
							With mCurUnitAccount.PrimaryContact
								sClientpBillingName =
								IIf(.InCareOf = "", "", .InCareOf & ControlChars.CrLf) &
								 .Address1 &
								IIf(.UnitNumber = "", "", " # " & .UnitNumber) & ControlChars.CrLf &
								IIf(.Address2 = "", "", .Address2 & ControlChars.CrLf) &
								 .City & IIf(.City = "", "", ", ") & .State & " " & .ZipCode
							End With

							With mCurUnitAccount.Unit
								sClientBillingAddress = .Address1 & IIf(mCurUnitAccount.Unit.UnitNumber = "", "", " # " & mCurUnitAccount.Unit.UnitNumber) & ControlChars.CrLf &
								   IIf(.Address2 = "", "", .Address2 & ControlChars.CrLf) & .City & IIf(.City = "", "", ", ") & .State & " " & mCurUnitAccount.Unit.Zip

							End With

							'create a coupon
							'add it to mArPrintout Array
							'when array has 4 objects, print it
							'Reset the array and move on
							'At end of all the points print any balance of objects

							Dim cl1 As Common_Objects.Client = DirectCast(Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, mCurUnitAccount.ClientID), Common_Objects.Client)

							' The coupon index and the note go to the renderer with the bank's
							' scan-line type. A False return ends the handler, and pages already
							' sent to the printer stay printed.
							If cp.PrintCoupon(bmp, oBank.MgmtCoID, sClientCode, sLockBoxCode, sAccountNumberForCoupon, mCurUnitAccount.PrimaryContact.DisplayName, mCurUnitAccount.PrimaryContact.LastName1, mCurUnitAccount.PrimaryContact.FirstName1, sClientpBillingName, sClientBillingAddress, co.Amount, drCS, co.CouponDate, dCouponLateFee, dPrintLateFeeDate, sRemitBlock, sBankName, iCounter, oBank.ScanLineType, sBankName, note, sErr, False, "") = False Then
								MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
								Exit Sub
							End If
							Dim iXPosition As Integer = 14 - 17
							Dim rect As RectangleF
							' Letter places three coupons per page, 366 units apart, each a third
							' of the page high. Normal places four per page, 231 units in and 619
							' wide. CouponBookHalf places four full-width coupons per page. For
							' the quarter-page sizes on a page 1100 high, the third coupon, with
							' count 2, lands at 550.
							Select Case newCouponSetting.CouponDimensions
								Case AlmeVo.Enums.CouponSizes.Letter
									iXPosition = 0
									iYPosition = mArPrintOut.Count * 366 + 1
									rect = New Rectangle(0, 0, doc1.DefaultPageSettings.Bounds.Width, doc1.DefaultPageSettings.Bounds.Height * (1 / 3))
								Case AlmeVo.Enums.CouponSizes.Normal
									iXPosition = 231
									iYPosition = mArPrintOut.Count * (doc1.DefaultPageSettings.Bounds.Height * 0.25)
									rect = New Rectangle(0, 0, 619, doc1.DefaultPageSettings.Bounds.Height * 0.25)
								Case AlmeVo.Enums.CouponSizes.CouponBookHalf
									iXPosition = 0
									iYPosition = mArPrintOut.Count * (doc1.DefaultPageSettings.Bounds.Height * 0.25)
									rect = New Rectangle(0, 0, doc1.DefaultPageSettings.Bounds.Width, doc1.DefaultPageSettings.Bounds.Height * 0.25)

							End Select
							' Stored printer offsets are scaled by 1.25 and the result is rounded
							' into an integer. An AdjRightLeft of 8 shifts the coupon right by 10,
							' and an AdjUpDown of 8 shifts it up by 10.
							iXPosition = iXPosition + iMoveOver * 1.25
							iYPosition = iYPosition - (iMoveUp * 1.25)

							rect.X = iXPosition
							rect.Y = iYPosition
							Dim po1 As New PrintOutObject(bmp, iXPosition, iYPosition, rect)
							mArPrintOut.Add(po1)
							' A full page is printed at once. Its document is then replaced with a
							' fresh one carrying the chosen printer, zero margins and both
							' handlers, so the next coupons start a new print job.
							If (newCouponSetting.CouponDimensions = AlmeVo.Enums.CouponSizes.Normal Or newCouponSetting.CouponDimensions = AlmeVo.Enums.CouponSizes.CouponBookHalf) And mArPrintOut.Count = 4 Then
								doc1.Print()
								RemoveHandler doc1.PrintPage, AddressOf doc_PrintPage
								RemoveHandler doc1.QueryPageSettings, AddressOf doc_QueryPageSettings
								doc1.Dispose()
								doc1 = Nothing
								doc1 = New Printing.PrintDocument
								doc1.PrinterSettings = pd1.PrinterSettings
								doc1.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
								AddHandler doc1.PrintPage, AddressOf doc_PrintPage
								AddHandler doc1.QueryPageSettings, AddressOf doc_QueryPageSettings
							Else
								If newCouponSetting.CouponDimensions = AlmeVo.Enums.CouponSizes.Letter And mArPrintOut.Count = 3 Then
									doc1.Print()
									RemoveHandler doc1.PrintPage, AddressOf doc_PrintPage
									RemoveHandler doc1.QueryPageSettings, AddressOf doc_QueryPageSettings
									doc1.Dispose()
									doc1 = Nothing
									doc1 = New Printing.PrintDocument
									doc1.PrinterSettings = pd1.PrinterSettings
									doc1.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
									AddHandler doc1.PrintPage, AddressOf doc_PrintPage
									AddHandler doc1.QueryPageSettings, AddressOf doc_QueryPageSettings
								End If
							End If

							iCounter += 1

						Next

						' A partly filled last page is printed before the final document's
						' handlers are detached and it is disposed.
						If mArPrintOut.Count > 0 Then
							doc1.Print()
						End If
						RemoveHandler doc1.PrintPage, AddressOf doc_PrintPage
						RemoveHandler doc1.QueryPageSettings, AddressOf doc_QueryPageSettings
						doc1.Dispose()
						doc1 = Nothing

					End If
				End If

			Catch ex As Exception
				' Any exception, from the database, the dialogs or printing, ends the handler with
				' its message.
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			End Try

		End Using

	End Sub


End Class
