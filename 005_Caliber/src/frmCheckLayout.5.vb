' Builds the check-stub preview and manages check-layout settings for the form. DrawStub paints a
' header line and a five-row sample table onto a bitmap, using the checked entries of the two
' checked lists and fixed sample text from GetSampleHeaderData and GetSampleRowData.
' LoadThisSetting copies a stored CheckSetting into the controls, fonts and offset fields, then
' refills the lists through LoadHeaders and LoadRows. GetHeaders and GetRows turn the lists back
' into the same "name:flag|name:flag" text that the loaders parse. ResetForm restores default
' values and redraws the check and then the stub.
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports AlmeVo

Partial Class frmCheckLayout
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Renders the stub preview at a fixed 2550 x 1050 pixel size and then refreshes the stub
	''' panels. When bPrinting is True and chkQBStock is checked, the Client Name and Check Number
	''' headers are left out.
	''' </summary>
	Private Sub DrawStub(bPrinting As Boolean)
		Dim iLeft As Integer
		Dim iTop As Integer
		Dim iRowTop As Integer
		Dim iNumRows As Integer

		bmpStub = New Bitmap(2550, 1050)

		bmpStub.SetResolution(res, res)

		If bmpStub IsNot Nothing Then
			Dim gStub As Graphics = Graphics.FromImage(bmpStub)
			iLeft = 75
			iTop = 75
			' Row pitch is the height of "O" in the row font plus 11 pixels; every table line is
			' placed at a multiple of it.
			iRowTop = gStub.MeasureString("O", fntRows, bmpStub.Height).Height + 11
			iNumRows = 0

			rectHeader = New Rectangle(75, 75, 2400, gStub.MeasureString("O", fntHeader, bmpStub.Height).Height)
			' The rows area holds six row pitches: one underlined title line and five sample rows.
			rectRows = New Rectangle(100, 150, 2350, iRowTop * 6)

			gStub.FillRectangle(Brushes.White, New Rectangle(0, 0, bmpStub.Width, bmpStub.Height))

			For source As Integer = 0 To clstTop.Items.Count - 1
				' bTopItemChecked names one index whose check state is read as inverted, and -1
				' means none. So an item is drawn if it is checked and not that index, or
				' unchecked and that index: in effect a XOR.
				If (CType(clstTop, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(source) And bTopItemChecked <> source) Or (CType(clstTop, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(source) = 0 And bTopItemChecked = source) Then
					Dim checkedItemCount = 0
					If bTopItemChecked = -1 Then
						checkedItemCount = clstTop.CheckedItems.Count
					Else
						' The count is adjusted the same way: -1 if the inverted item is checked
						' now, +1 if it is not.
						checkedItemCount = clstTop.CheckedItems.Count + IIf(CType(clstTop, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(bTopItemChecked), -1, +1)
					End If

					' Headers spread across x 75..2475, and the last one is right-aligned to 2475.
					' With 3 headers, the first is at 75 and the second at 75 + 1200 = 1275. The
					' third starts at 2475 minus its measured width. A single header sits at 75.
					If iNumRows = checkedItemCount - 1 And checkedItemCount > 1 Then
						iLeft = 2475 - gStub.MeasureString(GetSampleHeaderData(clstTop.Items(source).ToString), fntHeader, 2550).Width
					ElseIf checkedItemCount > 1 Then
						iLeft = 75 + (2400 / (checkedItemCount - 1)) * iNumRows
					Else
						iLeft = 75
					End If
					If Not (bPrinting And chkQBStock.Checked And (clstTop.Items(source).ToString = "Client Name" Or clstTop.Items(source).ToString = "Check Number")) Then
						gStub.DrawString(GetSampleHeaderData(clstTop.Items(source).ToString), fntHeader, Brushes.Black, iLeft, iTop)
					End If
					iNumRows += 1
				End If
			Next

			iLeft = 100
			iTop = 150
			Dim deltaX As Integer = 0

			For source As Integer = 0 To clstColumns.Items.Count - 1
				' Same inverted-state test as the header loop, using bColumnItemChecked.
				If (CType(clstColumns, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(source) And bColumnItemChecked <> source) Or (CType(clstColumns, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(source) = 0 And bColumnItemChecked = source) Then

					Dim iMaxWidth As Integer = 0
					' Each column starts at the previous column's left edge plus that column's
					' widest text plus 10 pixels. deltaX is 0 for the first drawn column.
					iLeft += deltaX

					Using fntUnderline As New Font(fntRows, FontStyle.Underline)
						iMaxWidth = Math.Max(iMaxWidth, (gStub.MeasureString(clstColumns.Items(source).ToString, fntUnderline, 2550)).Width)
						gStub.DrawString(clstColumns.Items(source).ToString, fntUnderline, Brushes.Black, iLeft, iTop)
					End Using

					' Columns whose name contains "Amt" are right-aligned. All five values are
					' measured first, and each is shifted right by its shortfall from the widest
					' one. With widths 100 and 60, the narrower one is drawn 40 pixels further
					' right.
					If clstColumns.Items(source).ToString.Contains("Amt") Then
						Dim iAmountMaxLeft As Integer = 0
						Dim sAmt As String = ""

						For amount As Integer = 0 To 4
							sAmt = GetSampleRowData(clstColumns.Items(source).ToString, amount)
							iAmountMaxLeft = Math.Max(iAmountMaxLeft, (gStub.MeasureString(sAmt, fntRows, 2550)).Width)
						Next

						For row As Integer = 0 To 4
							sAmt = GetSampleRowData(clstColumns.Items(source).ToString, row)
							iMaxWidth = Math.Max(iMaxWidth, (gStub.MeasureString(sAmt, fntRows, 2550)).Width)
							gStub.DrawString(sAmt, fntRows, Brushes.Black, iLeft + iAmountMaxLeft - gStub.MeasureString(sAmt, fntRows, 2550).Width, iTop + ((row + 1) * iRowTop))
						Next

					Else
						For row As Integer = 0 To 4
							Dim str = GetSampleRowData(clstColumns.Items(source).ToString, row)
							iMaxWidth = Math.Max(iMaxWidth, (gStub.MeasureString(str, fntRows, 2550)).Width)
							gStub.DrawString(str, fntRows, Brushes.Black, iLeft, iTop + ((row + 1) * iRowTop))
						Next
					End If
					deltaX = iMaxWidth + 10
				End If
			Next


			' Outlines the current selection rectangle in blue, 4 pixels wide, when one is set.
			If curRect <> Nothing Then
				Dim myPen As Pen
				myPen = New System.Drawing.Pen(System.Drawing.Color.Blue, 4)

				gStub.DrawRectangle(myPen, curRect.Left, curRect.Top, curRect.Width, curRect.Height)

			End If

			gStub.Dispose()
			pbStub.Image = bmpStub

			pnlTopStub1.Refresh()
			pnlTopStub2.Refresh()

			pnlMiddleStub1.Refresh()
			pnlMiddleStub2.Refresh()

			pnlBottomStub1.Refresh()
			pnlBottomStub2.Refresh()
		End If

	End Sub
	''' <summary>
	''' Returns fixed sample text for a column name at row idx. idx must be 0..4 because every array
	''' has five entries. Unknown names return "". The plain and "GL "-prefixed names share the same
	''' data.
	''' </summary>
	Private Function GetSampleRowData(str As String, idx As Integer) As String
		Dim BCKInvoice As String() = {"2009-01248", "2009-01248", "2009-01248", "2009-01256", "2009-01256"}
		Dim InvoiceDate As String() = {"7/31/09", "7/31/09", "7/31/09", "8/11/09", "8/11/09"}
		Dim Code As String() = {"1002", "1008", "1197", "1008", "1015"}
		Dim Description As String() = {"Replaced fixture", "Labor", "Additional parts", "Labor", "Replumbed Pool Restrooms"}
		Dim AccountNumber As String() = {"6110", "6120", "6110", "7120", "7110"}
		Dim AccountName As String() = {"Plumbing Parts and Supplies", "Plumbing Labor", "Plumbing Parts and Supplies", "Reserves - Plumbing Labor", "Reserves - Plumbing Parts & Supplies"}
		Dim Costcenter As String() = {"Operations", "Operations", "Operations", "Reserves", "Reserves"}
		Dim InvoiceAmount As String() = {"$150.00", "$75.00", "15.98", "1,488.00", "2,395.00"}
		Dim AmountPaid As String() = {"$150.00", "$75.00", "15.98", "1,488.00", "2,395.00"}

		Select Case str
			Case "Invoice #"
				Return BCKInvoice(idx)
			Case "Invoice Date"
				Return InvoiceDate(idx)
			Case "Code"
				Return Code(idx)
			Case "Description", "GL Description"
				Return Description(idx)
			Case "Account #", "GL Account #"
				Return AccountNumber(idx)
			Case "Account Name", "GL Account Name"
				Return AccountName(idx)
			Case "Cost Center"
				Return Costcenter(idx)
			Case "Invoice Amt"
				Return InvoiceAmount(idx)
			Case "Amt Paid"
				Return AmountPaid(idx)
		End Select

		Return ""
	End Function
	''' <summary>
	''' Sample header text. "Date" gives today's short date in the current culture, and any other
	''' unknown name gives "".
	''' </summary>
	Private Function GetSampleHeaderData(str As String) As String
		Select Case str
			Case "Client Name"
				Return "Maple Grove Community Association"
			Case "Vendor Name"
				Return "Acme Plumbing, L.L.C."
			Case "Date"
				Return Today.ToShortDateString
			Case "Check Number"
				Return "001234"
			Case Else
				Return ""
		End Select
	End Function
	''' <summary>
	''' Maps one character to an index: "0".."9" become 0..9 through VB's implicit string-to-Integer
	''' conversion, "A".."D" become 10..13, and a space becomes 14. Any other input reaches the end
	''' without a Return and so yields 0, the Integer default.
	''' </summary>
	Private Function GetImageIndex(str As String) As Integer
		Select Case str
			Case "0"
				Return str
			Case "1"
				Return str
			Case "2"
				Return str
			Case "3"
				Return str
			Case "4"
				Return str
			Case "5"
				Return str
			Case "6"
				Return str
			Case "7"
				Return str
			Case "8"
				Return str
			Case "9"
				Return str
			Case "A"
				Return 10
			Case "B"
				Return 11
			Case "C"
				Return 12
			Case "D"
				Return 13
			Case " "
				Return 14
		End Select

	End Function
	''' <summary>
	''' Does nothing unless the combo's selected item is a CheckSetting. Position 0 selects top, 1
	''' selects middle, and any other value selects bottom.
	''' </summary>
	Private Sub LoadThisSetting()
		If cboCheckSettings.SelectedItem IsNot Nothing AndAlso TypeOf cboCheckSettings.SelectedItem Is CheckSetting Then
			Dim cs As CheckSetting = cboCheckSettings.SelectedItem

			If cs.Position = 0 Then
				rTop.Checked = True
			ElseIf cs.Position = 1 Then
				rMiddle.Checked = True
			Else
				rBottom.Checked = True
			End If

			' Set before the return-address defaults below, because they depend on the dimensions
			' index.
			cboDimensions.SelectedIndex = cs.Dimensions

			' A stored zero means unset. The default is 75 when dimensions index > 0 and 130
			' otherwise, and left defaults to 150. These defaults are written back into the
			' CheckSetting object itself.
			If cs.ReturnAddressTop = 0 Then
				If cboDimensions.SelectedIndex > 0 Then
					'Quickbook stock
					cs.ReturnAddressTop = 75
				Else
					cs.ReturnAddressTop = 130
				End If
			End If
			If cs.ReturnAddressLeft = 0 Then cs.ReturnAddressLeft = 150

			nudRATop.Value = cs.ReturnAddressTop
			nudRALeft.Value = cs.ReturnAddressLeft

			txtDY.Text = cs.DY

			chkDefault.Checked = cs.IsDefault

			chkLogo.Checked = cs.Logo
			chkName.Checked = cs.ClientName
			chkPhone.Checked = cs.Phone
			chkUpperSigLine.Checked = cs.UpperSigLine
			chkLowerSigLine.Checked = cs.LowerSigLine
			chkUpperSig.Checked = cs.UpperSig
			chkLowerSig.Checked = cs.LowerSig
			chkJustifyCenter.Checked = cs.Center
			chkShowAmount.Checked = cs.MICRAmount
			chkMemo.Checked = cs.Memo
			chkAddress.Checked = cs.Address
			chkPayeeUpperCase.Checked = cs.PayeeUpperCase
			chkQBStock.Checked = cs.UsePrePrintedCheckStock

			' Fonts are rebuilt from stored name, size and style. The style integer is cast
			' straight to FontStyle flags, so combined bits such as bold plus italic are kept.
			fntClientName = New Font(cs.ClientNameFontName, Convert.ToSingle(cs.ClientNameFontSize), CType(cs.ClientNameFontStyle, FontStyle))
			fntClientPhone = New Font(cs.ClientPhoneFontName, Convert.ToSingle(cs.ClientPhoneFontSize), CType(cs.ClientPhoneFontStyle, FontStyle))
			fntClientAddress = New Font(cs.ClientAddressFontName, Convert.ToSingle(cs.ClientAddressFontSize), CType(cs.ClientAddressFontStyle, FontStyle))
			fntCheckNumber = New Font(cs.CheckNumberFontName, Convert.ToSingle(cs.CheckNumberFontSize), CType(cs.CheckNumberFontStyle, FontStyle))
			fntDate = New Font(cs.DateFontName, Convert.ToSingle(cs.DateFontSize), CType(cs.DateFontStyle, FontStyle))
			fntAddressee = New Font(cs.AddresseeFontName, Convert.ToSingle(cs.AddresseeFontSize), CType(cs.AddresseeFontStyle, FontStyle))
			fntAmount = New Font(cs.AmountFontName, Convert.ToSingle(cs.AmountFontSize), CType(cs.AmountFontStyle, FontStyle))
			fntAmountText = New Font(cs.AmountTextFontName, Convert.ToSingle(cs.AmountTextFontSize), CType(cs.AmountTextFontStyle, FontStyle))
			fntMailingAddress = New Font(cs.MailingAddressFontName, Convert.ToSingle(cs.MailingAddressFontSize), CType(cs.MailingAddressFontStyle, FontStyle))
			fntMemo = New Font(cs.MemoFontName, Convert.ToSingle(cs.MemoFontSize), CType(cs.MemoFontStyle, FontStyle))

			fntHeader = New Font(cs.HeaderFontName, Convert.ToSingle(cs.HeaderFontSize), CType(cs.HeaderFontStyle, FontStyle))
			fntRows = New Font(cs.RowsFontName, Convert.ToSingle(cs.RowsFontSize), CType(cs.RowsFontStyle, FontStyle))

			mAddresseeUpDown = cs.AddresseeUpDown
			mAddresseeLeftRight = cs.AddresseeLeftRight

			mWrittenAmountUpDown = cs.WrittenAmountUpDown
			mWrittenAmountLeftRight = cs.WrittenAmountLeftRight

			mVoidAfterText = cs.VoidCheckAfterText

			chkVoidAfter.Checked = cs.VoidCheckAfter

			' Headers and rows are loaded last. If the stored text is empty, the existing list
			' contents are kept.
			LoadHeaders(cs.Headers)
			LoadRows(cs.Rows)
			cs = Nothing
		End If
	End Sub

	''' <summary>
	''' Parses "name:flag" pairs separated by "|". The list is cleared only when the text is not
	''' empty. Any pair that does not split into exactly two parts is skipped, including a name that
	''' itself contains ":".
	''' </summary>
	Private Sub LoadHeaders(str As String)
		If str <> "" Then
			Dim s = str.Split("|"c)
			Dim k() As String


			clstTop.Items().Clear()
			For i As Integer = 0 To s.Length - 1
				k = s(i).Split(":"c)
				If k.Length = 2 Then
					clstTop.Items().Add(k(0), CBool(xNullFunctions.bNull(k(1), 0, True)))
				End If
			Next
		End If
	End Sub
	Private Sub LoadRows(str As String)
		If str <> "" Then
			Dim s = str.Split("|"c)
			Dim k() As String

			clstColumns.Items().Clear()
			For i As Integer = 0 To s.Length - 1
				k = s(i).Split(":"c)
				If k.Length = 2 Then
					' Older plain names are renamed to their "GL " forms, so saving through
					' GetRows afterwards stores the prefixed names.
					If k(0) = "Account #" Or k(0) = "Account Name" Or k(0) = "Description" Then
						k(0) = "GL " & k(0)
					End If

					clstColumns.Items().Add(k(0), CBool(xNullFunctions.bNull(k(1), 0, True)))
				End If
			Next
		End If

	End Sub
	''' <summary>
	''' bIsLoading is True only while the check boxes, combo and fonts are reset. It is cleared
	''' before the offset fields are zeroed and before the redraw.
	''' </summary>
	Private Sub ResetForm()
		bIsLoading = True


		rTop.Checked = True

		cboDimensions.SelectedIndex = 0

		chkDefault.Checked = False

		chkLogo.Checked = False
		chkName.Checked = True
		chkPhone.Checked = True
		chkUpperSig.Checked = False
		chkLowerSigLine.Checked = False
		chkUpperSigLine.Checked = False

		chkJustifyCenter.Checked = True
		chkShowAmount.Checked = False
		chkMemo.Checked = True
		chkAddress.Checked = True
		chkPayeeUpperCase.Checked = False

		fntClientName = New Font("Arial", 12, FontStyle.Bold)
		fntClientPhone = New Font("Arial", 10, FontStyle.Regular)
		fntClientAddress = New Font("Arial", 10, FontStyle.Regular)
		fntCheckNumber = New Font("OCRb", 18, FontStyle.Regular)
		fntDate = New Font("Tahoma", 12, FontStyle.Regular)
		fntAddressee = New Font("Tahoma", 16, FontStyle.Regular)
		fntAmount = New Font("OCRb", 12, FontStyle.Bold)
		fntAmountText = New Font("OCRb", 12, FontStyle.Bold)
		fntMailingAddress = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
		fntMemo = New Font("Arial", 10, FontStyle.Regular)

		fntHeader = New Font("Arial", 10, FontStyle.Regular)
		fntRows = New Font("Arial", 8, FontStyle.Regular)

		bIsLoading = False

		mAddresseeUpDown = 0
		mAddresseeLeftRight = 0

		mWrittenAmountUpDown = 0
		mWrittenAmountLeftRight = 0


		' The check is redrawn first and then the stub, each in preview mode.
		DrawCheck(False)
		DrawStub(False)

	End Sub
	''' <summary>
	''' Serializes clstTop in display order as "name:flag" joined by "|", which is the format
	''' LoadHeaders reads. An empty list gives "".
	''' </summary>
	Private Function GetHeaders() As String
		Dim s As String = ""

		For idx As Integer = 0 To clstTop.Items.Count - 1
			If s = "" Then
				s = clstTop.Items(idx).ToString + ":" & xNullFunctions.iNull(CType(clstTop, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(idx), 0, True)
			Else
				s = s & ("|" + clstTop.Items(idx).ToString + ":" & xNullFunctions.iNull(CType(clstTop, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(idx), 0, True))
			End If
		Next

		Return s
	End Function
	''' <summary>
	''' Same serialization for clstColumns, and LoadRows reads it back; names that already carry the
	''' "GL " prefix are stored unchanged.
	''' </summary>
	Private Function GetRows() As String
		Dim s As String = ""
		For idx As Integer = 0 To clstColumns.Items.Count - 1
			If s = "" Then
				s = clstColumns.Items(idx).ToString + ":" & xNullFunctions.iNull(CType(clstColumns, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(idx), 0, True)
			Else
				s = s & ("|" + clstColumns.Items(idx).ToString + ":" & xNullFunctions.iNull(CType(clstColumns, DevExpress.XtraEditors.BaseCheckedListBoxControl).GetItemChecked(idx), 0, True))
			End If
		Next

		Return s

	End Function

End Class
