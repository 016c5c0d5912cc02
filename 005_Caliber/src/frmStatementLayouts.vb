' A Windows form for designing payment-coupon layouts. It loads the saved layouts and installed
' printers, then builds a 300-dpi preview bitmap from layout items that checkboxes switch on and
' off. Items can be hovered, dragged or edited in a properties dialog. Layouts and per-printer
' nudge adjustments are saved through the database helper, and a test coupon is printed either
' through a PrintDocument or through a statement call that returns a file. DrawCoupon is the
' single renderer that almost every handler calls after changing state. Mouse coordinates are
' mapped with f and screenFactor, and bIsLoading stops checkbox handlers from acting while a
' layout is being loaded.
Imports DevExpress.XtraEditors
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports Common_Objects

''' <summary>
''' State is shared through fields: curCoupon is the layout being edited, the li fields point at its
''' items by type, and curLI is the item under the pointer. Handlers change these fields and then
''' call DrawCoupon, which reads them all to rebuild the preview.
''' </summary>
Public Class frmStatementLayouts
	''' <summary>
	''' The last bitmap DrawCoupon rendered. It is shown in pbCoupon, copied for drag previews,
	''' saved as bytes for the PDF test and drawn by doc_PrintPage. DrawCoupon disposes the previous
	''' bitmap each time it replaces this one.
	''' </summary>
	Dim bmpCoupon As Bitmap = Nothing
	''' <summary>
	''' Dots per inch of the coupon bitmap; the fixed pixel sizes below assume 300, for example
	''' 6.0625 in × 300 ≈ 1819 px.
	''' </summary>
	Dim res As Integer = 300
	''' <summary>
	''' Ratio of bitmap dots to 100, here 300 / 100 = 3. The mouse handlers multiply preview pixels
	''' by f and screenFactor to reach bitmap pixels, and divide to go back.
	''' </summary>
	Dim f As Decimal = res / 100
	Dim doc As New System.Drawing.Printing.PrintDocument
	Dim OCRFont As Font = Nothing
	Dim bMouseIsDown As Boolean = False
	Dim startMousePoint As Point
	Dim arLayoutItems As New ArrayList
	''' <summary>
	''' The layout item currently under the pointer, or Nothing. DrawCoupon outlines it, the context
	''' menu opens only when it is set, and the drag code moves it.
	''' </summary>
	Dim curLI As LayoutItem
	''' <summary>
	''' Temporary child panel of pbCoupon that shows a snapshot of the dragged item. Its Tag holds
	''' the item, and MouseUp removes it and sets this field back to Nothing.
	''' </summary>
	Private WithEvents movPanel As Panel
	''' <summary>
	''' The layout being edited. It is a CouponSetting taken from cboCouponSettings or created for a
	''' new name, and its LayoutItems list is what the mouse hit tests walk.
	''' </summary>
	Dim curCoupon As CouponSetting
	Dim bIn As Boolean = False
	''' <summary>
	''' Each li field holds the item of curCoupon for one item type, assigned in LoadThisSetting. A
	''' field left at Nothing makes DrawCoupon skip that item, even when its checkbox is ticked.
	''' </summary>
	Dim liSequenceNumber As LayoutItem
	Dim liAccountNumber As LayoutItem
	Dim liLockboxAccountNumber As LayoutItem
	Dim liDueDate As LayoutItem
	Dim liAmountDue As LayoutItem
	Dim liLateDate As LayoutItem
	Dim liLateAmount As LayoutItem
	Dim liMakeCheckPayableTo As LayoutItem
	Dim liARCCheck21 As LayoutItem
	Dim liLockboxAddr As LayoutItem
	Dim liUnitAddress As LayoutItem
	Dim liMailingAddress As LayoutItem
	Dim liOCRLine As LayoutItem
	Dim liStubAccountNum As LayoutItem
	Dim liStubAmount As LayoutItem
	Dim liStubAmountPaidLn As LayoutItem
	Dim liStubCheckNumLin As LayoutItem
	Dim liStubClientName As LayoutItem
	Dim liStubDueDate As LayoutItem
	Dim liStubSequenceNumber As LayoutItem
	Dim liNote As LayoutItem
	''' <summary>
	''' True while a layout or reset is being applied. The checkbox and dimension handlers check it
	''' so that programmatic changes do not change Show flags, shift items or redraw. It starts True
	''' and is cleared by the layout combo's handler or by ResetForm.
	''' </summary>
	Dim bIsLoading As Boolean = True
	Dim resolution As Integer = 300
	''' <summary>
	''' Bitmap pixel sizes at 300 dpi. 2.75 in × 300 = 825 px high, and 8.5 in × 300 = 2550 px wide.
	''' </summary>
	Dim mSmallSize As New Size(1819, 825)  '6.0625 x 2.75
	Dim mLargeSize As New Size(2550, 1100)  '8.5 x 3.67
	''' <summary>
	''' The stub version keeps the small height but uses the full 2550 width. The difference, 2550 −
	''' 1819 = 731 px, is the stub band on the left that non-stub items are shifted by.
	''' </summary>
	Dim mSmallWithStubSize As New Size(2550, 825)
	''' <summary>
	''' Bitmap-width to preview-width ratio divided by f, set by the Resize handler. Until that
	''' handler runs it stays 1, so the mouse mapping then uses f alone.
	''' </summary>
	Dim screenFactor As Decimal = 1
	Dim resolutionFactor As Decimal = res / 100
	''' <summary>
	''' The size the items' stored positions currently match. The dimension handler compares it with
	''' the newly chosen size to decide which way to shift non-stub items.
	''' </summary>
	Dim mCurCouponSize As CouponSizes = CouponSizes.Small
	''' <summary>
	''' A hidden panel and its Graphics, created in the constructor and passed to
	''' CalculateRectangleLowRes as a measuring surface. They are disposed when the form is
	''' disposed.
	''' </summary>
	Dim mPnl As Panel = Nothing
	Dim mGraphics As Graphics = Nothing

	''' <summary>
	''' Releases the measuring panel and its Graphics. Any exception during cleanup is swallowed, so
	''' disposal never fails.
	''' </summary>
	Private Sub frmCouponLayout_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
		Try
			Me.mGraphics.Dispose()
			Me.mPnl.Dispose()
			GCwrap.Collect()
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Load order matters here. The dimension choices must exist before printers load, because a
	''' printer selection triggers a redraw. Coupon settings load last, and selecting the default
	''' one runs the layout handler that finally clears bIsLoading.
	''' </summary>
	Private Sub frmCouponLayout_Load(sender As Object, e As System.EventArgs) Handles Me.Load
		' Loads the OCR typeface from a font file into the shared private font collection and
		' builds an 11.5 pt font from its first family.
		Common_Objects.Globals.pfc = Functions.GetFont(New String() {"OCRA____.TTF"})
		OCRFont = New Font(Common_Objects.Globals.pfc.Families(0), 11.5, FontStyle.Regular)

		cboCoupDimensions.Items.Clear()

		' ComboObj pairs an ID with the text shown in the list. The ID is what layouts store as
		' CouponDimensions.
		cboCoupDimensions.Items.Add(New ComboObj(CouponSizes.Small, "6.0625 x 2.75"))
		cboCoupDimensions.Items.Add(New ComboObj(CouponSizes.Large, "8.5 x 3.67"))
		' ID 2 marks the small coupon with a stub. Most code in this form tests for the stub case
		' with the literal 2.
		cboCoupDimensions.Items.Add(New ComboObj(2, "8.5 x 2.75 (with stub)"))

		Me.Cursor = Cursors.WaitCursor
		Cursor.Show()
		Application.DoEvents()

		' At this point no dimension is selected yet, so the redraw caused by the printer
		' selection returns early from DrawCoupon.
		LoadPrinters()
		LoadCouponSettings()

		' doc is reused for every print, so the handler is attached once here rather than on each
		' print.
		AddHandler doc.PrintPage, AddressOf doc_PrintPage

		Me.Cursor = Cursors.Default
		Cursor.Show()
		Application.DoEvents()

		Me.Focus()
		Me.BringToFront()
		Application.DoEvents()
	End Sub

	''' <summary>
	''' Fills cboCouponSettings from the LoadCouponSettings procedure. Setting the selection at the
	''' end raises cboCouponSettings_SelectedIndexChanged, which loads the chosen layout into the
	''' form.
	''' </summary>
	Private Sub LoadCouponSettings()
		Dim oDs As New DataSet
		Dim sMessage As String = ""
		Dim DefaultSetting As CouponSetting = Nothing
		Dim sSQL As String = ""

		cboCouponSettings.Items.Clear()
		sSQL = "EXEC LoadCouponSettings"
		Globals.DT.SelectFill(sSQL, "CS", oDs, sMessage)

		' The "<new>" string is always at index 0. Later loops start at index 1 to skip it, and
		' the selection handler treats a selected String as a request to create a new layout.
		cboCouponSettings.Items.Add("<new>")

		For Each dr As DataRow In oDs.Tables("CS").Rows
			Dim c As New CouponSetting(dr, True)
			cboCouponSettings.Items.Add(c)
			If c.IsDefault Then
				DefaultSetting = c
			End If
		Next

		' If no row is flagged as default, nothing is selected, and no layout is loaded until the
		' user picks one.
		If DefaultSetting Is Nothing Then
			cboCouponSettings.SelectedIndex = -1
		Else
			cboCouponSettings.SelectedItem = DefaultSetting
		End If

	End Sub

	''' <summary>
	''' Lists the installed printers plus a "PDF System Output" entry and preselects the system
	''' default printer. A printer that is not found leaves the index at −1.
	''' </summary>
	Private Sub LoadPrinters()
		cboPrinters.Items.Clear()

		Dim oPrinterSettings As System.Drawing.Printing.PrinterSettings = New System.Drawing.Printing.PrinterSettings
		' Index of the default printer in the list; it stays −1 when no installed name matches.
		Dim i2 As Integer = -1

		For i As Integer = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
			Dim printer As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)

			If printer = oPrinterSettings.PrinterName Then
				i2 = i
			End If

			cboPrinters.Items.Add(printer)
		Next

		' This entry is always appended last. btnTest_Click recognises it by name and takes the
		' file-output path instead of the print dialog.
		cboPrinters.Items.Add("PDF System Output")

		If oPrinterSettings.PrinterName = "PDF System Output" Then
			i2 = cboPrinters.Items.Count - 1
		End If

		' A selected index other than −1 raises cboPrinters_SelectedIndexChanged, which loads that
		' printer's saved nudges and redraws.
		cboPrinters.SelectedIndex = i2
	End Sub

	''' <summary>
	''' Places bmpCoupon on the page at a base offset chosen by coupon size, then moves it by the
	''' user's nudges. The bitmap must already be rendered, which btnTest_Click does just before
	''' calling doc.Print.
	''' </summary>
	Private Sub doc_PrintPage(ByVal sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
		Dim iLeft As Integer = -3
		Dim iTop As Integer
		Dim iSmallWithStubOffset As Integer = 0
		Dim iOriginalTopCorrection As Integer = 0

		' The base left and top offsets come in page units and depend only on the selected coupon
		' size.
		Select Case CType(DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID, CouponSizes)
			Case CouponSizes.Small
				iLeft = 241
				iTop = 822
			Case CouponSizes.Large
				iLeft = 0
				iTop = 733
			Case 2
				iLeft = 0
				iTop = 822
		End Select

		' Each nudge step moves the image by 1.25 units. For example, a right/left value of 4 adds
		' 5 to the left offset. A positive up/down value moves the image up because it is
		' subtracted from the top.
		iLeft += nudRightLeft.Value * 1.25
		iTop -= nudUpDown.Value * 1.25
		iSmallWithStubOffset -= nudUpDown.Value * 1.25
		iOriginalTopCorrection -= nudUpDown.Value * 1.25

		' This prints whatever bitmap DrawCoupon last built. The paper path redraws it just before
		' printing.
		e.Graphics.DrawImage(bmpCoupon, iLeft, iTop, bmpCoupon.Width * 100.0F / bmpCoupon.HorizontalResolution, bmpCoupon.Height * 100.0F / bmpCoupon.VerticalResolution)
	End Sub

	''' <summary>
	''' Rebuilds bmpCoupon from the current li fields and checkboxes, then shows it in pbCoupon.
	''' When bTestPDF is True the background is painted white and the hover outline is left out, so
	''' the output is fit for printing or for the PDF test.
	''' </summary>
	Private Sub DrawCoupon(Optional bTestPDF As Boolean = False)
		' No dimension means no bitmap size is known, so nothing is drawn and the old preview
		' stays.
		If cboCoupDimensions.SelectedItem Is Nothing Then Return

		Dim iSmallWithStubOffset As Integer = 0
		Dim W As Integer
		Dim H As Integer

		Select Case CType(DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID, CouponSizes)
			Case CouponSizes.Small
				W = Me.mSmallSize.Width
				H = Me.mSmallSize.Height
			Case CouponSizes.Large
				W = Me.mLargeSize.Width
				H = Me.mLargeSize.Height
			Case CouponSizes.SmallWithStub
				W = Me.mSmallWithStubSize.Width
				H = Me.mSmallWithStubSize.Height
		End Select

		' The previous bitmap is held until pbCoupon has been given the new one, and is disposed
		' only after that swap.
		Dim oldBmp As Bitmap = bmpCoupon
		bmpCoupon = New Bitmap(W, H)
		' Stamping 300 dpi on the bitmap lets doc_PrintPage compute its physical size: 1819 × 100
		' / 300 ≈ 606 hundredths of an inch, about 6.06 in.
		bmpCoupon.SetResolution(res, res)
		Dim g As Graphics = Graphics.FromImage(bmpCoupon)
		Dim SmallFont As New Font("Arial", 9, FontStyle.Regular)
		Dim MicroFont As New Font("Arial", 7, FontStyle.Regular)
		Dim LabelFont As New Font("Arial", 10, FontStyle.Regular)
		Dim OCRFont As New Font("OCRA", 11.5, FontStyle.Regular)

		' A new Bitmap starts transparent. Filling it with white gives test output a solid
		' background, while the preview keeps the transparent background.
		If bTestPDF Then
			g.FillRectangle(Brushes.White, New RectangleF(0, 0, bmpCoupon.Width, bmpCoupon.Height))
		End If

		'Sequence Number
		If chkSequenceNumber.Checked And liSequenceNumber IsNot Nothing Then
			' The offset here is still 0. Non-stub items carry the stub shift in their own stored
			' Location, which the dimension handler changes when switching to or from the stub
			' size.
			g.DrawString(liSequenceNumber.LabelText, liSequenceNumber.LabelFont, Brushes.Black, liSequenceNumber.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liSequenceNumber.DataText, liSequenceNumber.DataFont, Brushes.Black, liSequenceNumber.DataTextPoint(iSmallWithStubOffset))
		End If

		'Account Number
		If chkAccountNumber.Checked And liAccountNumber IsNot Nothing Then
			g.DrawString(liAccountNumber.LabelText, liAccountNumber.LabelFont, Brushes.Black, liAccountNumber.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liAccountNumber.DataText, liAccountNumber.DataFont, Brushes.Black, liAccountNumber.DataTextPoint(iSmallWithStubOffset))
		End If

		'Lockbox Account Number
		If chkLockboxAccountNumber.Checked And liLockboxAccountNumber IsNot Nothing Then
			g.DrawString(liLockboxAccountNumber.LabelText, liLockboxAccountNumber.LabelFont, Brushes.Black, liLockboxAccountNumber.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liLockboxAccountNumber.DataText, liLockboxAccountNumber.DataFont, Brushes.Black, liLockboxAccountNumber.DataTextPoint(iSmallWithStubOffset))
		End If

		'Due Date
		If chkDueDate.Checked And liDueDate IsNot Nothing Then
			g.DrawString(liDueDate.LabelText, liDueDate.LabelFont, Brushes.Black, liDueDate.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liDueDate.DataText, liDueDate.DataFont, Brushes.Black, liDueDate.DataTextPoint(iSmallWithStubOffset))
		End If

		'Amount Due
		If chkAmountDue.Checked And liAmountDue IsNot Nothing Then
			g.DrawString(liAmountDue.LabelText, liAmountDue.LabelFont, Brushes.Black, liAmountDue.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liAmountDue.DataText, liAmountDue.DataFont, Brushes.Black, liAmountDue.DataTextPoint(iSmallWithStubOffset))
		End If

		'Make check payable to...
		If chkMakeCheckPayableTo.Checked And liMakeCheckPayableTo IsNot Nothing Then
			g.DrawString(liMakeCheckPayableTo.LabelText, liMakeCheckPayableTo.LabelFont, Brushes.Black, liMakeCheckPayableTo.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liMakeCheckPayableTo.DataText, liMakeCheckPayableTo.DataFont, Brushes.Black, liMakeCheckPayableTo.DataTextPoint(iSmallWithStubOffset))
		End If

		'Late Date
		If chkLateDate.Checked And liLateDate IsNot Nothing Then
			g.DrawString(liLateDate.LabelText, liLateDate.LabelFont, Brushes.Black, liLateDate.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liLateDate.DataText, liLateDate.DataFont, Brushes.Black, liLateDate.DataTextPoint(iSmallWithStubOffset))
		End If

		'Late Amount
		If chkLateAmount.Checked And liLateAmount IsNot Nothing Then
			g.DrawString(liLateAmount.LabelText, liLateAmount.LabelFont, Brushes.Black, liLateAmount.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liLateAmount.DataText, liLateAmount.DataFont, Brushes.Black, liLateAmount.DataTextPoint(iSmallWithStubOffset))
		End If

		'ARC/Check21 Statement
		If chkARCCheck21.Checked And liARCCheck21 IsNot Nothing Then
			g.DrawString(liARCCheck21.LabelText, liARCCheck21.LabelFont, Brushes.Black, liARCCheck21.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liARCCheck21.DataText, liARCCheck21.DataFont, Brushes.Black, liARCCheck21.DataTextPoint(iSmallWithStubOffset))
		End If

		'Lockbox/remit address
		If chkRemitAddress.Checked And liLockboxAddr IsNot Nothing Then
			g.DrawString(liLockboxAddr.LabelText, liLockboxAddr.LabelFont, Brushes.Black, liLockboxAddr.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liLockboxAddr.DataText, liLockboxAddr.DataFont, Brushes.Black, liLockboxAddr.DataTextPoint(iSmallWithStubOffset))
		End If

		'Unit address
		If chkUnitAddress.Checked And liUnitAddress IsNot Nothing Then
			g.DrawString(liUnitAddress.LabelText, liUnitAddress.LabelFont, Brushes.Black, liUnitAddress.LabelTextPoint(iSmallWithStubOffset))
			' When the owner-name option is ticked, a fixed name line and a line break are put in
			' front of the address text. Only the preview changes; the item's DataText is not
			' modified.
			g.DrawString(CStr(IIf(chkUnitIncludeOwnerName.Checked, "Joe Blow" & vbCrLf & liUnitAddress.DataText, liUnitAddress.DataText)), liUnitAddress.DataFont, Brushes.Black, liUnitAddress.DataTextPoint(iSmallWithStubOffset))
		End If

		'Mailing Address
		If chkMailingAddress.Checked And liMailingAddress IsNot Nothing Then
			g.DrawString(liMailingAddress.LabelText, liMailingAddress.LabelFont, Brushes.Black, liMailingAddress.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(CStr(IIf(chkMailingIncludeOwnerName.Checked, "Joe Blow" & vbCrLf & liMailingAddress.DataText, liMailingAddress.DataText)), liMailingAddress.DataFont, Brushes.Black, liMailingAddress.DataTextPoint(iSmallWithStubOffset))
		End If

		'Note
		If chkNote.Checked And liNote IsNot Nothing Then
			g.DrawString(liNote.LabelText, liNote.LabelFont, Brushes.Black, liNote.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liNote.DataText, liNote.DataFont, Brushes.Black, liNote.DataTextPoint(iSmallWithStubOffset))
		End If

		' Stub items are drawn only for size ID 2. On other sizes they stay in the layout but are
		' neither drawn nor hit-tested.
		If DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID = 2 Then
			Dim li As LayoutItem
			Dim iStubeWidth As Integer
			' Width left for stub text: 2550 − 1819 − 30 = 701 px. Data rectangles below are this
			' width minus the label width.
			iStubeWidth = mSmallWithStubSize.Width - mSmallSize.Width - 30 'Small plus whatever width is there for the little bitty stub

			'Stub Account Number
			If chkStubAccountNum.Checked And liStubAccountNum IsNot Nothing Then
				li = liStubAccountNum
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				' The data text starts 2 px to the right of the measured label width, on the
				' label's line. It is drawn at a point, so it is not clipped to the stub width.
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Point(CInt(li.LabelTextPoint.X + g.MeasureString(li.LabelText, li.LabelFont).Width + 2), li.LabelTextPoint.Y))
			End If

			'Stub Amount
			If chkStubAmount.Checked And liStubAmount IsNot Nothing Then
				li = liStubAmount
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				Dim LabelSize As SizeF = g.MeasureString(li.LabelText, li.LabelFont)
				LabelSize.Height = g.MeasureString("abc", li.DataFont).Height
				' The data text goes in a rectangle one data-font line high, sized from measuring
				' "abc". For example, a 200 px label leaves a 501 px wide box, and text beyond it
				' is clipped by DrawString.
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Rectangle(CInt(li.LabelTextPoint.X + LabelSize.Width + 2), li.LabelTextPoint.Y, CInt(iStubeWidth - LabelSize.Width), CInt(LabelSize.Height)))
			End If

			'Stub Amount Paid Line
			If chkStubAmountPaidLn.Checked And liStubAmountPaidLn IsNot Nothing Then
				li = liStubAmountPaidLn
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				Dim LabelSize As SizeF = g.MeasureString(li.LabelText, li.LabelFont)
				LabelSize.Height = g.MeasureString("abc", li.DataFont).Height
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Rectangle(CInt(li.LabelTextPoint.X + LabelSize.Width + 2), li.LabelTextPoint.Y, CInt(iStubeWidth - LabelSize.Width), CInt(LabelSize.Height)))
			End If

			'Stub Check Number Line
			If chkStubCheckNumLin.Checked And liStubCheckNumLin IsNot Nothing Then
				li = liStubCheckNumLin
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				Dim LabelSize As SizeF = g.MeasureString(li.LabelText, li.LabelFont)
				LabelSize.Height = g.MeasureString("abc", li.DataFont).Height
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Rectangle(CInt(li.LabelTextPoint.X + LabelSize.Width + 2), li.LabelTextPoint.Y, CInt(iStubeWidth - LabelSize.Width), CInt(LabelSize.Height)))
			End If

			'Stub Client Name
			If chkStubClientName.Checked And liStubClientName IsNot Nothing Then
				li = liStubClientName
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				Dim LabelSize As SizeF = g.MeasureString(li.LabelText, li.LabelFont)
				LabelSize.Height = g.MeasureString("abc", li.DataFont).Height
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Rectangle(CInt(li.LabelTextPoint.X + LabelSize.Width + 2), li.LabelTextPoint.Y, CInt(iStubeWidth - LabelSize.Width), CInt(LabelSize.Height)))
			End If

			'Stub Due Date
			If chkStubDueDate.Checked And liStubDueDate IsNot Nothing Then
				li = liStubDueDate
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				Dim LabelSize As SizeF = g.MeasureString(li.LabelText, li.LabelFont)
				LabelSize.Height = g.MeasureString("abc", li.DataFont).Height
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Rectangle(CInt(li.LabelTextPoint.X + LabelSize.Width + 2), li.LabelTextPoint.Y, CInt(iStubeWidth - LabelSize.Width), CInt(LabelSize.Height)))
			End If

			'Stub Sequence Number
			If chkStubSequenceNumber.Checked And liStubSequenceNumber IsNot Nothing Then
				li = liStubSequenceNumber
				g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint(iSmallWithStubOffset))
				Dim LabelSize As SizeF = g.MeasureString(li.LabelText, li.LabelFont)
				LabelSize.Height = g.MeasureString("abc", li.DataFont).Height
				g.DrawString(li.DataText, li.DataFont, Brushes.Black, New Rectangle(CInt(li.LabelTextPoint.X + LabelSize.Width + 2), li.LabelTextPoint.Y, CInt(iStubeWidth - LabelSize.Width), CInt(LabelSize.Height)))
			End If
		End If

		'OCR Line
		If chkOCRLine.Checked And liOCRLine IsNot Nothing Then

			' The OCR line is centered within the part of the coupon to the right of the stub, so
			' on the stub size the 731 px stub band is excluded.
			If DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID = 2 Then
				iSmallWithStubOffset = mSmallWithStubSize.Width - mSmallSize.Width
			Else
				iSmallWithStubOffset = 0
			End If

			Dim iDataOCRHeight As Integer = g.MeasureString("O", liOCRLine.DataFont, 100).Height
			Dim iLabelOCRHeight As Integer = g.MeasureString("O", liOCRLine.LabelFont, 100).Height
			' Measuring with a width limit makes the text wrap at the usable width, so iWidth
			' never exceeds it.
			Dim iWidth As Integer = g.MeasureString(liOCRLine.DataText, liOCRLine.DataFont, bmpCoupon.Width - iSmallWithStubOffset).Width
			' Centering example on the stub size: ((2550 − 731) − 1000) / 2 = 409.5. CInt rounds
			' half to even, giving 410, and adding 731 gives a left of 1141.
			Dim iLeft As Integer = CInt(((bmpCoupon.Width - iSmallWithStubOffset) - iWidth) / 2) + iSmallWithStubOffset
			' For the OCR line, Location.Y is a distance up from the bottom edge, so the text top
			' is the height minus that distance minus the text height.
			Dim iTop As Integer = bmpCoupon.Height - liOCRLine.Location.Y - iDataOCRHeight
			Dim iLabelTop As Integer = iTop - liOCRLine.LineSpacing - iLabelOCRHeight

			' The computed box is stored on the item so the hover hit test and the outline match
			' where the OCR text actually lands.
			liOCRLine.SetRectangle(iLeft, iTop, iWidth, iDataOCRHeight)
			g.DrawString(liOCRLine.LabelText, liOCRLine.LabelFont, Brushes.Black, liOCRLine.LabelTextPoint(iSmallWithStubOffset))
			g.DrawString(liOCRLine.DataText, liOCRLine.DataFont, Brushes.Black, iLeft, iTop)
		End If

		' The hover outline is drawn into the bitmap itself, so any hover change needs a full
		' redraw.
		If curLI IsNot Nothing AndAlso Not bTestPDF Then
			Using hoverPen As New Pen(Color.Blue, 3)
				g.DrawRectangle(hoverPen, curLI.Rectangle)
			End Using
		End If

		' pbCoupon must hold the new bitmap before the old one is disposed, otherwise the picture
		' box would be painting a disposed image.
		pbCoupon.Image = bmpCoupon
		If oldBmp IsNot Nothing Then oldBmp.Dispose()
		g.Dispose()
		SmallFont.Dispose()
		MicroFont.Dispose()
		LabelFont.Dispose()
		OCRFont.Dispose()
	End Sub

	''' <summary>
	''' Setting DialogResult closes a form that was shown as a dialog.
	''' </summary>
	Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
		Me.DialogResult = DialogResult.Cancel
	End Sub

	''' <summary>
	''' Prints a test coupon. The "PDF System Output" choice sends the rendered bitmap to the
	''' statement routine and opens the file it returns. Any other choice goes through the print
	''' dialog and doc.
	''' </summary>
	Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
		' sNull turns the selected item into a string for comparison with the fixed PDF entry
		' name.
		If cboPrinters.SelectedItem IsNot Nothing AndAlso sNull(cboPrinters.SelectedItem, 0, True) = "PDF System Output" Then
			Dim SB As New Statements

			If cboCoupDimensions.SelectedItem Is Nothing Then
				MsgBox("Please select a coupon size.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
				Exit Sub
			End If

			' The white-background render without the hover outline is built first, because those
			' bytes are what gets sent.
			DrawCoupon(True)

			Dim MS As New IO.MemoryStream
			' The bitmap is sent as BMP bytes together with the current nudges and the size, and
			' the statement object lays them out.
			bmpCoupon.Save(MS, Imaging.ImageFormat.Bmp)

			Dim buf As Byte() = MS.ToArray()
			MS.Flush()
			MS.Close()
			MS.Dispose()

			Dim eSize As CouponSizes = DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID
			Dim sFN As String = ""
			Dim sMessage As String = ""

			' On failure, sMessage carries the reason and no file is opened. On success, sFN holds
			' the path of the produced file.
			If Not SB.PrintCouponStatementTest(buf, nudUpDown.Value, nudRightLeft.Value, eSize, sFN, sMessage) Then
				MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
				Exit Sub
			End If

			Try
				' The file is opened with its associated program. A failure to open it is ignored.
				Process.Start(sFN)
			Catch ex As Exception

			End Try
		Else
			' The dialog's printer choice becomes the document's printer.
			If pd1.ShowDialog() = Windows.Forms.DialogResult.OK Then
				doc.PrinterSettings = pd1.PrinterSettings

				Dim bNeedChange As Boolean = False

				If cboPrinters.SelectedItem Is Nothing Then
					bNeedChange = True
				Else
					If Not pd1.PrinterSettings.PrinterName = cboPrinters.SelectedItem.ToString Then
						bNeedChange = True
					End If
				End If

				' Syncing the combo loads that printer's saved nudges through
				' cboPrinters_SelectedIndexChanged, so PrintPage uses the right offsets. That
				' handler also redraws with the hover outline.
				If bNeedChange Then
					cboPrinters.SelectedItem = pd1.PrinterSettings.PrinterName
				End If

				' Redrawing after the combo sync is required. The sync's own redraw may have left
				' the outline and a transparent background in bmpCoupon, which PrintPage would
				' otherwise print.
				DrawCoupon(True)
				doc.Print()
			End If
		End If
	End Sub

	''' <summary>
	''' Each printer change reloads its nudges and refreshes the preview.
	''' </summary>
	Private Sub cboPrinters_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPrinters.SelectedIndexChanged
		If cboPrinters.SelectedItem IsNot Nothing Then
			LoadPrinterSetting(cboPrinters.SelectedItem.ToString)
		End If
	End Sub

	''' <summary>
	''' Fetches the saved up/down and right/left nudges for this printer, for statement documents. A
	''' printer with no saved row gets zeros.
	''' </summary>
	Private Sub LoadPrinterSetting(name As String)
		Dim oDs As New DataSet
		Dim sMessage As String = ""
		Dim sSQL As String = ""

		' The :d format writes the enum's numeric value into the command text.
		sSQL = $"EXEC GetPrinterAdjustments {PrinterSettingsDocTypes.Statement:d}, " & sNull(name, 1, True)
		Globals.DT.SelectFill(sSQL, "PS", oDs, sMessage)

		' Resetting to 0 first means a printer without a saved row does not inherit the previous
		' printer's values.
		nudUpDown.Value = 0
		nudRightLeft.Value = 0

		' If several rows come back, the last row's values are the ones kept.
		For Each dr As DataRow In oDs.Tables("PS").Rows
			nudUpDown.Value = CDec(iNull(dr.Item("AdjUpDown"), 0, True))
			nudRightLeft.Value = CDec(iNull(dr.Item("AdjRightLeft"), 0, True))
		Next

		DrawCoupon(False)
	End Sub

	''' <summary>
	''' Stores the current nudges for the selected printer, together with the user's RefID. Nothing
	''' happens if no printer is selected.
	''' </summary>
	Private Sub btnSaveAdjustments_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAdjustments.Click
		If cboPrinters.SelectedItem IsNot Nothing Then
			Dim sMessage As String = ""
			Dim sSQL As String = ""

			' The arguments go in this order: document type, printer name, up/down, right/left, 0,
			' user id. The values are formatted by sNull and iNull before joining.
			sSQL = $"EXEC SavePrinterAdjustments {PrinterSettingsDocTypes.Statement:d}, " & sNull(cboPrinters.SelectedItem.ToString, 1, True) & ", " & iNull(nudUpDown.Value, 1, True) & ", " & iNull(nudRightLeft.Value, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

			If Globals.DT.ExecuteSQL(sSQL, sMessage, Nothing) Then
				MsgBox("Your adjustments for this printer have been saved.", MsgBoxStyle.Information, "Settings Saved")
			Else
				MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			End If
		End If
	End Sub

	''' <summary>
	''' Shared handler for all item checkboxes. It enforces the exclusivity rules, copies the
	''' checkbox state into the matching item's Show flag and redraws. The state updates and the
	''' redraw happen only when not loading.
	''' </summary>
	Private Sub chkSequenceNumber_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSequenceNumber.CheckedChanged, chkAccountNumber.CheckedChanged, chkDueDate.CheckedChanged, chkAmountDue.CheckedChanged, chkLateDate.CheckedChanged, chkLateAmount.CheckedChanged, chkMakeCheckPayableTo.CheckedChanged, chkARCCheck21.CheckedChanged, chkRemitAddress.CheckedChanged, chkOCRLine.CheckedChanged, chkLockboxAccountNumber.CheckedChanged, chkMailingAddress.CheckedChanged, chkUnitAddress.CheckedChanged, chkMailingIncludeOwnerName.CheckedChanged, chkUnitIncludeOwnerName.CheckedChanged, chkStubAmountPaidLn.CheckedChanged, chkStubCheckNumLin.CheckedChanged, chkStubClientName.CheckedChanged, chkStubAmount.CheckedChanged, chkStubDueDate.CheckedChanged, chkStubAccountNum.CheckedChanged, chkStubSequenceNumber.CheckedChanged, chkNote.CheckedChanged
		' Account number and lockbox account number are exclusive, and this runs even while
		' loading. Ticking one unticks the other, which raises this handler again for the other
		' box.
		If sender Is chkAccountNumber Then
			If chkAccountNumber.Checked Then
				chkLockboxAccountNumber.Checked = False
			End If
		ElseIf sender Is chkLockboxAccountNumber Then
			If chkLockboxAccountNumber.Checked Then
				chkAccountNumber.Checked = False
			End If
		End If

		' Everything below changes items or redraws, so it is skipped while a layout or reset is
		' being applied.
		If Not bIsLoading Then

			' At most two of the three address types may be shown. If ticking one would make
			' three, a message is shown and the box is unticked again.
			If (sender Is chkRemitAddress Or sender Is chkUnitAddress Or sender Is chkMailingAddress) AndAlso DirectCast(sender, CheckEdit).Checked Then
				If sender Is chkRemitAddress Then
					If chkUnitAddress.Checked And chkMailingAddress.Checked Then
						MsgBox("You may only include two of the three available address types (lot, unit or lockbox).")
						' Unticking here raises this handler again with Checked False. That nested
						' call passes the rule and sets Show False before this call exits.
						DirectCast(sender, CheckEdit).Checked = False
						Exit Sub
					End If
				ElseIf sender Is chkUnitAddress Then
					If chkRemitAddress.Checked And chkMailingAddress.Checked Then
						MsgBox("You may only include two of the three available address types (lot, unit or lockbox).")
						DirectCast(sender, CheckEdit).Checked = False
						Exit Sub
					End If
				Else
					If chkUnitAddress.Checked And chkRemitAddress.Checked Then
						MsgBox("You may only include two of the three available address types (lot, unit or lockbox).")
						DirectCast(sender, CheckEdit).Checked = False
						Exit Sub
					End If
				End If
			End If

			' Each checkbox maps to exactly one li field. These assignments assume the field is
			' set, which LoadThisSetting does for the types the layout contains.
			If sender Is chkSequenceNumber Then
				liSequenceNumber.Show = chkSequenceNumber.Checked
			ElseIf sender Is chkAccountNumber Then
				liAccountNumber.Show = chkAccountNumber.Checked
			ElseIf sender Is chkLockboxAccountNumber Then
				liLockboxAccountNumber.Show = chkLockboxAccountNumber.Checked
			ElseIf sender Is chkAmountDue Then
				liAmountDue.Show = chkAmountDue.Checked
			ElseIf sender Is chkARCCheck21 Then
				liARCCheck21.Show = chkARCCheck21.Checked
			ElseIf sender Is chkDueDate Then
				liDueDate.Show = chkDueDate.Checked
			ElseIf sender Is chkLateAmount Then
				liLateAmount.Show = chkLateAmount.Checked
			ElseIf sender Is chkLateDate Then
				liLateDate.Show = chkLateDate.Checked
			ElseIf sender Is chkRemitAddress Then
				liLockboxAddr.Show = chkRemitAddress.Checked
			ElseIf sender Is chkMailingAddress Then
				liMailingAddress.Show = chkMailingAddress.Checked
				' The owner-name option only makes sense with its address shown. Hiding the
				' address disables and clears it, which raises this handler for that option.
				If chkMailingAddress.Checked Then
					chkMailingIncludeOwnerName.Enabled = True
				Else
					chkMailingIncludeOwnerName.Enabled = False
					chkMailingIncludeOwnerName.Checked = False
				End If
			ElseIf sender Is chkUnitAddress Then
				liUnitAddress.Show = chkUnitAddress.Checked
				If chkUnitAddress.Checked Then
					chkUnitIncludeOwnerName.Enabled = True
				Else
					chkUnitIncludeOwnerName.Enabled = False
					chkUnitIncludeOwnerName.Checked = False
				End If
			ElseIf sender Is chkMakeCheckPayableTo Then
				liMakeCheckPayableTo.Show = chkMakeCheckPayableTo.Checked
			ElseIf sender Is chkOCRLine Then
				liOCRLine.Show = chkOCRLine.Checked
			ElseIf sender Is chkStubAccountNum Then
				liStubAccountNum.Show = chkStubAccountNum.Checked
			ElseIf sender Is chkStubAmount Then
				liStubAmount.Show = chkStubAmount.Checked
			ElseIf sender Is chkStubAmountPaidLn Then
				liStubAmountPaidLn.Show = chkStubAmountPaidLn.Checked
			ElseIf sender Is chkStubCheckNumLin Then
				liStubCheckNumLin.Show = chkStubCheckNumLin.Checked
			ElseIf sender Is chkStubClientName Then
				liStubClientName.Show = chkStubClientName.Checked
			ElseIf sender Is chkStubDueDate Then
				liStubDueDate.Show = chkStubDueDate.Checked
			ElseIf sender Is chkStubSequenceNumber Then
				liStubSequenceNumber.Show = chkStubSequenceNumber.Checked
			ElseIf sender Is chkNote Then
				liNote.Show = chkNote.Checked
			ElseIf sender Is chkMailingIncludeOwnerName Then
				If chkMailingIncludeOwnerName.Checked Then
					liMailingAddress.IncludeChild = True
				Else
					liMailingAddress.IncludeChild = False
				End If
				' Adding or removing the name line changes the item's height, so its hit-test
				' rectangle is recomputed on the measuring surface.
				liMailingAddress.CalculateRectangleLowRes(mPnl, mGraphics)
			ElseIf sender Is chkUnitIncludeOwnerName Then
				If chkUnitIncludeOwnerName.Checked Then
					liUnitAddress.IncludeChild = True
				Else
					liUnitAddress.IncludeChild = False
				End If
				liUnitAddress.CalculateRectangleLowRes(mPnl, mGraphics)
			End If

			' Redraws once after any change the handler kept.
			DrawCoupon(False)
		End If
	End Sub

	''' <summary>
	''' A left press on a visible item starts a drag. It builds movPanel from a snapshot of that
	''' item's part of the preview. OCR items are excluded because their position is computed from
	''' the bottom edge.
	''' </summary>
	Private Sub pbCoupon_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCoupon.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Left Then
			bMouseIsDown = True
			startMousePoint = New Point(e.X, e.Y)

			If curCoupon IsNot Nothing Then
				Dim iSmallWithStubOffset As Integer = 0
				Dim bchk4Stub As Boolean = False

				If DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID = 2 Then
					bchk4Stub = True
				End If

				For Each LI As LayoutItem In curCoupon.LayoutItems
					' Stub items are candidates only on the stub size; all other items are always
					' candidates.
					If (bchk4Stub Or (Not bchk4Stub And Not LI.IsStubItem)) Then
						' The pointer is converted to bitmap pixels. For example, on the small
						' size in a 515 px wide box, screenFactor ≈ 1819 / 515 / 3 ≈ 1.177, so e.X
						' = 100 gives 100 × 3 × 1.177 ≈ 353.
						If LI.Rectangle(iSmallWithStubOffset).Contains(e.X * f * screenFactor, e.Y * f * screenFactor) And LI.Show And Not LI.ItemType = LayoutItem.LayoutItemTypes.OCRLine Then
							curLI = LI

							movPanel = New Panel
							movPanel.Tag = curLI
							' The item rectangle is converted back to preview pixels, plus 1 px so
							' the black border in movPanel_Paint fits around the snapshot.
							movPanel.Size = New Size((curLI.Rectangle(iSmallWithStubOffset).Width / f / screenFactor) + 1, (curLI.Rectangle(iSmallWithStubOffset).Height / f / screenFactor) + 1)
							movPanel.Location = New Point((curLI.Rectangle(iSmallWithStubOffset).Left / f / screenFactor), (curLI.Rectangle(iSmallWithStubOffset).Top / f / screenFactor))
							curLI.Bmp = New Bitmap(movPanel.Width - 1, movPanel.Height - 1)
							Dim g As Graphics = Graphics.FromImage(curLI.Bmp)
							' Copies the item's region of the rendered preview, scaled to the
							' panel size, into the item's Bmp. The panel paints this copy while it
							' moves.
							g.DrawImage(pbCoupon.Image, New Rectangle(0, 0, movPanel.Width - 1, movPanel.Height - 1), curLI.Rectangle(iSmallWithStubOffset), GraphicsUnit.Pixel)
							movPanel.Refresh()
							pbCoupon.Controls.Add(movPanel)
							movPanel.BringToFront()
							' Only the first hit in list order is picked up, so when items overlap
							' the earlier one wins.
							Exit Sub
						End If
					End If
				Next
			End If
		End If
	End Sub

	''' <summary>
	''' While dragging, this moves the panel with the pointer and shows the new bitmap coordinates.
	''' Otherwise it tracks which item is under the pointer, updating curLI, the position labels and
	''' the outline, and it redraws only when the hovered item changes.
	''' </summary>
	Private Sub pbCoupon_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCoupon.MouseMove
		Dim iSmallWithStubOffset As Integer = 0
		Dim bchk4Stub As Boolean = False

		If Not cboCoupDimensions.SelectedItem Is Nothing AndAlso DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID = 2 Then
			bchk4Stub = True
		End If

		If bMouseIsDown And (movPanel IsNot Nothing) Then
			' The new panel position is the item's stored Location in preview pixels, shifted by
			' how far the pointer has moved since the press.
			movPanel.Location = New Point(CInt(CType(movPanel.Tag, LayoutItem).Location(iSmallWithStubOffset).X / f / screenFactor) - (startMousePoint.X - e.X), CInt(CType(movPanel.Tag, LayoutItem).Location(iSmallWithStubOffset).Y / f / screenFactor) - (startMousePoint.Y - e.Y))
			movPanel.Refresh()
			' These labels show where the item would land, converted back to bitmap pixels in the
			' same way MouseUp will use.
			lblPosLeft.Text = CStr(CInt(movPanel.Location.X * f * screenFactor))
			lblPosTop.Text = CStr(CInt(movPanel.Location.Y * f * screenFactor))

		Else

			If curCoupon IsNot Nothing Then
				For Each LI As LayoutItem In curCoupon.LayoutItems
					If (bchk4Stub Or (Not bchk4Stub And Not LI.IsStubItem)) Then
						' A new visible item under the pointer becomes curLI, and the preview is
						' redrawn to move the outline.
						If LI.Rectangle(iSmallWithStubOffset).Contains(e.X * f * screenFactor, e.Y * f * screenFactor) And LI.Show And Not LI Is curLI Then
							curLI = LI
							bIn = True
							If LI.ItemType = LayoutItem.LayoutItemTypes.OCRLine Then
								Label4.Text = "centered"
								' The unit index 0, 1 or 2 selects "in.", "mm" or "px". For
								' example, FromBottom 0.25 with index 0 shows "0.25 in. from
								' bottom".
								Label7.Text = LI.FromBottom & " " & Choose(LI.FromBottomUnits + 1, "in.", "mm", "px") & " from bottom"
								lblPosLeft.Text = ""
								lblPosTop.Text = ""
							Else
								Label4.Text = "Left:"
								Label7.Text = "Top:"
								lblPosLeft.Text = curLI.Location.X
								lblPosTop.Text = curLI.Location.Y
							End If
							DrawCoupon(False)
							Exit Sub

						ElseIf LI.Rectangle(iSmallWithStubOffset).Contains(e.X * f * screenFactor, e.Y * f * screenFactor) And LI.Show And LI Is curLI Then
							' The pointer is still on the same item, so nothing changes and no
							' redraw happens.
							Exit Sub
						End If
					End If
				Next

				' The pointer is over no item. The outline is cleared once, and later moves over
				' empty space do nothing.
				If curLI IsNot Nothing Then
					curLI = Nothing
					lblPosLeft.Text = ""
					lblPosTop.Text = ""
					DrawCoupon(False)
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Ends a drag. The panel position is written back to the item in bitmap pixels, the item's
	''' rectangle is recomputed and the preview is redrawn. bMouseIsDown is cleared whether or not a
	''' drag took place.
	''' </summary>
	Private Sub pbCoupon_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCoupon.MouseUp
		If movPanel IsNot Nothing Then
			pbCoupon.Controls.Remove(movPanel)
			' Example: a panel X of 120 × 3 × 1.177 ≈ 423.7 becomes 424 when converted to the
			' integer Point.
			curLI.Location = New Point(movPanel.Location.X * f * screenFactor, (movPanel.Location.Y * f * screenFactor))
			curLI.CalculateRectangleLowRes(mPnl, mGraphics)

			DrawCoupon(False)
			movPanel = Nothing
		End If

		bMouseIsDown = False
	End Sub

	''' <summary>
	''' Paints the snapshot made in MouseDown and a 1 px black frame. It relies on curLI still being
	''' the dragged item.
	''' </summary>
	Private Sub movPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles movPanel.Paint
		e.Graphics.DrawImage(curLI.Bmp, 0, 0)
		e.Graphics.DrawRectangle(Pens.Black, 0, 0, movPanel.Width - 1, movPanel.Height - 1)
	End Sub

	''' <summary>
	''' The menu opens only while the pointer is over an item, so its commands always have a target.
	''' </summary>
	Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
		If curLI Is Nothing Then
			e.Cancel = True
		End If
	End Sub

	''' <summary>
	''' Edits the hovered item in a properties dialog. Label text and fonts apply to every item. OCR
	''' items take a distance and unit from the bottom, and other items take Left and Top.
	''' </summary>
	Private Sub PropertiesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
		If curLI Is Nothing Then
			Exit Sub
		End If

		Dim frmLI As New frmLayoutItemProperties(curLI.ItemType)

		With frmLI
			.txtLabelText.Text = curLI.LabelText
			.lblLabelFont.Font = curLI.LabelFont
			.lblDataFont.Font = curLI.DataFont
			.txtLeft.Text = curLI.Location.X
			.txtTop.Text = curLI.Location.Y

			' The dialog's unit list index is the same value as FromBottomUnits, so the index is
			' passed across directly.
			If curLI.ItemType = LayoutItem.LayoutItemTypes.OCRLine Then
				.nudOCR.Value = curLI.FromBottom
				.cboOCR.SelectedIndex = curLI.FromBottomUnits
			End If
		End With

		If frmLI.ShowDialog = Windows.Forms.DialogResult.OK Then

			With frmLI
				curLI.LabelText = .txtLabelText.Text
				curLI.LabelFont = .lblLabelFont.Font
				curLI.DataFont = .lblDataFont.Font

				If curLI.ItemType = LayoutItem.LayoutItemTypes.OCRLine Then
					curLI.FromBottom = .nudOCR.Value
					curLI.FromBottomUnits = CType(.cboOCR.SelectedIndex, LayoutItem.FromBottomUnitsOfMeasure)
				Else
					' The Left and Top text must hold whole numbers for CInt. Moving the item
					' needs its hit-test rectangle recomputed.
					curLI.Location = New Point(CInt(.txtLeft.Text), CInt(.txtTop.Text))
					Me.curLI.CalculateRectangleLowRes(Me.mPnl, Me.mGraphics)
				End If
			End With

			DrawCoupon(False)
		End If
	End Sub

	''' <summary>
	''' Switching between a plain size and the stub size shifts every non-stub item 731 px right or
	''' left, so it keeps its place relative to the coupon body. The form is then resized for the
	''' new size.
	''' </summary>
	Private Sub cboDimensions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCoupDimensions.SelectedIndexChanged
		If Not cboCoupDimensions.SelectedItem Is Nothing Then
			Dim eNewDimensions As CouponSizes = DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID

			If Not bIsLoading Then
				Dim iStubOffset As Integer = 0
				iStubOffset = mSmallWithStubSize.Width - mSmallSize.Width
				' From a plain size to the stub size, items move right by the stub width to make
				' room for the stub band.
				If mCurCouponSize <> CouponSizes.SmallWithStub And mCurCouponSize <> CouponSizes.LargeWithStub Then
					If eNewDimensions = 2 Then
						'adjust layout items off small
						If curCoupon IsNot Nothing Then
							For Each LI As LayoutItem In curCoupon.LayoutItems
								If Not LI.IsStubItem Then
									' The stored rectangle is shifted by the same amount, then
									' recalculated on the measuring surface.
									LI.Location = New Point(LI.Location.X + iStubOffset, LI.Location.Y)
									LI.SetRectangle(LI.Rectangle.X + iStubOffset, LI.Rectangle.Y, LI.Rectangle.Width, LI.Rectangle.Height)
									LI.CalculateRectangleLowRes(mPnl, mGraphics)
								End If
							Next
						End If

					End If
				Else
					' From the stub size back to small or large, the shift is undone. No shift
					' happens between small and large.
					If mCurCouponSize = CouponSizes.SmallWithStub And (eNewDimensions = CouponSizes.Small Or eNewDimensions = CouponSizes.Large) Then
						'Adjust layout items onto small with stub
						If curCoupon IsNot Nothing Then
							For Each LI As LayoutItem In curCoupon.LayoutItems
								If Not LI.IsStubItem Then
									LI.Location = New Point(LI.Location.X - iStubOffset, LI.Location.Y)
									LI.SetRectangle(LI.Rectangle.X - iStubOffset, LI.Rectangle.Y, LI.Rectangle.Width, LI.Rectangle.Height)
									LI.CalculateRectangleLowRes(mPnl, mGraphics)
								End If
							Next
						End If
					End If
				End If
			End If

			' Recording the size now means the next change compares against this one, even while
			' loading, when no shifting happened.
			mCurCouponSize = eNewDimensions
			pnlStub.Visible = False
			Select Case eNewDimensions
				Case CouponSizes.Small

					' A new form size raises the Resize handler, which resizes pbCoupon,
					' recomputes screenFactor and redraws.
					Me.Size = New System.Drawing.Size(741, 448)

				Case CouponSizes.Large

					Me.Size = New System.Drawing.Size(935, 520)

				Case 2

					Me.Size = New System.Drawing.Size(935, 552)
					pnlStub.Visible = True
			End Select
		End If
	End Sub

	''' <summary>
	''' Paints the themed gradient behind the form's controls.
	''' </summary>
	Private Sub frmCouponLayout_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
	End Sub

	''' <summary>
	''' Sizes pbCoupon to the form width minus 226 px, keeping the coupon's aspect ratio. It also
	''' stores the screenFactor that the mouse handlers use.
	''' </summary>
	Private Sub frmCouponLayout_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
		If cboCoupDimensions.SelectedItem IsNot Nothing Then
			Select Case CType(DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID, CouponSizes)
				Case CouponSizes.Small
					pbCoupon.Width = Me.Width - 226
					pbCoupon.Height = pbCoupon.Width * mSmallSize.Height / mSmallSize.Width
					' Example for the small size in a 741 px form: the width is 515, the height is
					' 515 × 825 / 1819 ≈ 233, and screenFactor is (1819 / 515) / 3 ≈ 1.177.
					screenFactor = (mSmallSize.Width / pbCoupon.Width) / f

				Case CouponSizes.Large
					pbCoupon.Width = Me.Width - 226
					pbCoupon.Height = pbCoupon.Width * mLargeSize.Height / mLargeSize.Width
					screenFactor = (mLargeSize.Width / pbCoupon.Width) / f

				Case 2
					pbCoupon.Width = Me.Width - 226
					pbCoupon.Height = pbCoupon.Width * mSmallWithStubSize.Height / mSmallWithStubSize.Width
					screenFactor = (mSmallWithStubSize.Width / pbCoupon.Width) / f
			End Select

			DrawCoupon(False)
		End If
	End Sub

	''' <summary>
	''' Switches the edited layout. It first undoes any unsaved stub shift on the outgoing layout,
	''' then either creates a new layout for "&lt;new&gt;", loads the chosen one, or resets for no
	''' selection, and finally redraws.
	''' </summary>
	Private Sub cboCouponSettings_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboCouponSettings.SelectedIndexChanged
		If cboCoupDimensions.SelectedItem IsNot Nothing AndAlso curCoupon IsNot Nothing Then
			' If the outgoing layout's stored size differs from the size on screen, its items
			' still carry a shift from the dimension handler. The shift is reversed so the
			' in-memory items match the stored size again.
			If CType(curCoupon.CouponDimensions, Integer) <> DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID Then
				Dim iStubOffset As Integer = 0
				iStubOffset = mSmallWithStubSize.Width - mSmallSize.Width

				If DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID = 2 Then
					For Each LI As LayoutItem In curCoupon.LayoutItems
						If Not LI.IsStubItem Then
							LI.Location = New Point(LI.Location.X - iStubOffset, LI.Location.Y)
							LI.SetRectangle(LI.Rectangle.X - iStubOffset, LI.Rectangle.Y, LI.Rectangle.Width, LI.Rectangle.Height)
							LI.CalculateRectangleLowRes(mPnl, mGraphics)
						End If
					Next
				Else
					If curCoupon.CouponDimensions = 2 Then
						For Each LI As LayoutItem In curCoupon.LayoutItems
							If Not LI.IsStubItem Then
								LI.Location = New Point(LI.Location.X + iStubOffset, LI.Location.Y)
								LI.SetRectangle(LI.Rectangle.X + iStubOffset, LI.Rectangle.Y, LI.Rectangle.Width, LI.Rectangle.Height)
								LI.CalculateRectangleLowRes(mPnl, mGraphics)
							End If
						Next
					End If
				End If
			End If
		End If

		' This guards the checkbox and dimension handlers while the new layout is applied below.
		bIsLoading = True

		If cboCouponSettings.SelectedItem IsNot Nothing Then
			' Selecting the "<new>" string asks for a name. The new layout is saved straight away,
			' so it has a record before it is edited.
			If TypeOf (cboCouponSettings.SelectedItem) Is String Then

				Dim s As String = ""
				s = InputBox("Please enter a name for the new coupon layout.", "Add Coupon Layout", "")

				If s <> "" Then
					curCoupon = New CouponSetting
					curCoupon.Name = s
					cboCouponSettings.Items.Add(curCoupon)

					Dim sMessage As String = ""

					' If the first save fails, the new item stays in the list, but loading stops
					' here.
					If Not curCoupon.Save(sMessage) Then
						MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
						bIsLoading = False
						Exit Sub
					End If

					' Puts the form back to default checkboxes and the small size before the new
					' layout is selected.
					ResetForm()

					' Selecting the new item raises this handler again, which takes the
					' CouponSetting branch and loads it.
					For i As Integer = 0 To cboCouponSettings.Items.Count - 1
						If cboCouponSettings.Items(i) Is curCoupon Then
							cboCouponSettings.SelectedIndex = i
							Exit For
						End If
					Next
				Else
					' An empty name, or Cancel, clears the selection. That raises this handler
					' again with nothing selected, which resets the form.
					cboCouponSettings.SelectedIndex = -1
				End If
			ElseIf TypeOf (cboCouponSettings.SelectedItem) Is CouponSetting Then
				curCoupon = CType(cboCouponSettings.SelectedItem, CouponSetting)
			End If

			' This runs for every branch that has a selection. It binds the li fields and
			' checkboxes to curCoupon.
			LoadThisSetting()
		Else
			ResetForm()
			curCoupon = Nothing
		End If

		bIsLoading = False

		' One redraw after everything above, now that bIsLoading is False.
		DrawCoupon(False)
	End Sub

	''' <summary>
	''' Restores the default checkbox set and the small size. Only the listed li fields are cleared.
	''' It ends by setting bIsLoading False, even when called from inside the layout handler.
	''' </summary>
	Private Sub ResetForm()
		bIsLoading = True
		chkDefault.Checked = False
		' Index 0 is the small size. With bIsLoading True, the dimension handler only resizes the
		' form and does not shift items.
		cboCoupDimensions.SelectedIndex = 0
		liAccountNumber = Nothing
		liLockboxAccountNumber = Nothing
		liAmountDue = Nothing
		liARCCheck21 = Nothing
		liDueDate = Nothing
		liLateAmount = Nothing
		liLateDate = Nothing
		liLockboxAddr = Nothing
		liMailingAddress = Nothing
		liUnitAddress = Nothing
		liMakeCheckPayableTo = Nothing
		liOCRLine = Nothing
		liSequenceNumber = Nothing

		' These defaults show most items. The mailing and unit addresses stay off, so the
		' two-of-three address rule holds, and the note stays off.
		chkAccountNumber.Checked = True
		chkAmountDue.Checked = True
		chkARCCheck21.Checked = True
		chkDueDate.Checked = True
		chkLateAmount.Checked = True
		chkRemitAddress.Checked = True
		chkMailingAddress.Checked = False
		chkUnitAddress.Checked = False
		chkMakeCheckPayableTo.Checked = True
		chkOCRLine.Checked = True
		chkSequenceNumber.Checked = True
		chkStubAccountNum.Checked = True
		chkStubAmount.Checked = True
		chkStubAmountPaidLn.Checked = True
		chkStubCheckNumLin.Checked = True
		chkStubClientName.Checked = True
		chkStubDueDate.Checked = True
		chkStubSequenceNumber.Checked = True
		chkNote.Checked = False

		bIsLoading = False

	End Sub

	''' <summary>
	''' Binds each li field to the item of matching type in curCoupon and sets its checkbox from
	''' Show. It then selects the layout's stored size and makes sure a lockbox account item exists.
	''' </summary>
	Private Sub LoadThisSetting()
		' Every field is cleared first, so a type missing from this layout does not keep the
		' previous layout's item.
		liSequenceNumber = Nothing
		liAccountNumber = Nothing
		liLockboxAccountNumber = Nothing
		liDueDate = Nothing
		liAmountDue = Nothing
		liLateDate = Nothing
		liLateAmount = Nothing
		liMakeCheckPayableTo = Nothing
		liARCCheck21 = Nothing
		liLockboxAddr = Nothing
		liUnitAddress = Nothing
		liMailingAddress = Nothing
		liOCRLine = Nothing
		liStubAccountNum = Nothing
		liStubAmount = Nothing
		liStubAmountPaidLn = Nothing
		liStubCheckNumLin = Nothing
		liStubClientName = Nothing
		liStubDueDate = Nothing
		liStubSequenceNumber = Nothing
		liNote = Nothing

		If curCoupon IsNot Nothing Then
			With curCoupon
				chkDefault.Checked = .IsDefault

				' Matching is by ItemType. If a layout held two items of one type, the later one
				' would win.
				For Each LI As LayoutItem In .LayoutItems

					Select Case LI.ItemType

						Case LayoutItem.LayoutItemTypes.AccountNumber
							liAccountNumber = LI
							chkAccountNumber.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.LockboxAccountNumber
							liLockboxAccountNumber = LI
							chkLockboxAccountNumber.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.AmountDue
							liAmountDue = LI
							chkAmountDue.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.ARCCheck21
							liARCCheck21 = LI
							chkARCCheck21.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.DueDate
							liDueDate = LI
							chkDueDate.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.LateAmount
							liLateAmount = LI
							chkLateAmount.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.LateDate
							liLateDate = LI
							chkLateDate.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.LockboxAddr
							liLockboxAddr = LI
							chkRemitAddress.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.MailingAddress
							' The owner-name option is cleared first, and ticked only when the
							' address is shown and the item includes the name line.
							chkMailingIncludeOwnerName.Checked = False
							liMailingAddress = LI
							chkMailingAddress.Checked = LI.Show
							If LI.Show And LI.IncludeChild Then
								chkMailingIncludeOwnerName.Checked = True
							End If
							If chkMailingAddress.Checked Then
								chkMailingIncludeOwnerName.Enabled = True
							End If

						Case LayoutItem.LayoutItemTypes.LotAddress
							chkUnitIncludeOwnerName.Checked = False
							liUnitAddress = LI
							chkUnitAddress.Checked = LI.Show
							If LI.Show And LI.IncludeChild Then
								chkUnitIncludeOwnerName.Checked = True
							End If
							If chkUnitAddress.Checked Then
								chkUnitIncludeOwnerName.Enabled = True
							End If

						Case LayoutItem.LayoutItemTypes.MakeCheckPayableTo
							liMakeCheckPayableTo = LI
							chkMakeCheckPayableTo.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.OCRLine
							liOCRLine = LI
							chkOCRLine.Checked = LI.Show

						Case LayoutItem.LayoutItemTypes.SequenceNumber
							liSequenceNumber = LI
							chkSequenceNumber.Checked = LI.Show
						Case LayoutItem.LayoutItemTypes.StubAccountNum
							liStubAccountNum = LI
							chkStubAccountNum.Checked = liStubAccountNum.Show
						Case LayoutItem.LayoutItemTypes.StubAmount
							liStubAmount = LI
							chkStubAmount.Checked = liStubAmount.Show
						Case LayoutItem.LayoutItemTypes.StubAmountPaidLn
							liStubAmountPaidLn = LI
							chkStubAmountPaidLn.Checked = liStubAmountPaidLn.Show
						Case LayoutItem.LayoutItemTypes.StubCheckNumLine
							liStubCheckNumLin = LI
							chkStubCheckNumLin.Checked = liStubCheckNumLin.Show
						Case LayoutItem.LayoutItemTypes.StubClientName
							liStubClientName = LI
							chkStubClientName.Checked = liStubClientName.Show
						Case LayoutItem.LayoutItemTypes.StubDueDate
							liStubDueDate = LI
							chkStubDueDate.Checked = liStubDueDate.Show
						Case LayoutItem.LayoutItemTypes.StubSequenceNum
							liStubSequenceNumber = LI
							chkStubSequenceNumber.Checked = liStubSequenceNumber.Show
						Case LayoutItem.LayoutItemTypes.CouponNote
							liNote = LI
							chkNote.Checked = liNote.Show
					End Select
				Next

				' This selects the combo entry whose ID equals the stored size. An unknown stored
				' value, such as −1, leaves the current selection as it is.
				For Each CBO As ComboObj In cboCoupDimensions.Items
					If CBO.ID = .CouponDimensions Then
						cboCoupDimensions.SelectedItem = CBO
						Exit For
					End If
				Next
			End With
		End If

		' A layout with no LockboxAccountNumber item gets a hidden default one, so the lockbox checkbox always
		' has an item to show or hide.
		If liLockboxAccountNumber Is Nothing Then
			' The default lockbox item is placed at (465, 50), hidden, with Arial 9 fonts and
			' centered text. Its rectangle is measured so it can be hit-tested once it is shown.
			liLockboxAccountNumber = New LayoutItem
			With liLockboxAccountNumber
				.Location = New Point(465, 50)
				.Show = False
				.ItemType = LayoutItem.LayoutItemTypes.LockboxAccountNumber
				.LabelText = "Account Number"
				.LabelFont = New Font("Arial", 9, FontStyle.Regular)
				.DataText = "12341010001011"
				.DataFont = New Font("Arial", 9, FontStyle.Regular)
				.Justified = LayoutItem.Justification.Center
				.LineSpacing = -2
				.CalculateRectangleLowRes(mPnl, mGraphics)
			End With
		End If
	End Sub

	''' <summary>
	''' Writes the form state into curCoupon and saves it. If it is marked as default, the flag is
	''' cleared on every other layout. A layout named for the first time is inserted into the list
	''' in name order.
	''' </summary>
	Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
		Dim sMessage As String = ""
		' This flag is stored as the text "True" or "False" and read back with CBool.
		Dim bNewSettingLater As String = CStr(False)
		Dim bSuccess As Boolean = False

		If cboCouponSettings.SelectedItem IsNot Nothing Then
			Dim p As CouponSetting
			p = curCoupon

			' The "<new>" entry still selected means this layout has no name yet, so the user is
			' asked for one. Cancelling stops the save.
			If TypeOf (cboCouponSettings.SelectedItem) Is String Then
				bNewSettingLater = CStr(True)
				Dim s As String = InputBox("Please enter the name for this check setting.", "Check Setting Name", "")

				If s = "" Then
					Exit Sub
				Else
					p.Name = s
				End If
			End If

			If p.Name <> "" Then
				With p
					If cboCoupDimensions.SelectedItem IsNot Nothing Then
						' The selected size ID is stored, or −1 when no size is chosen.
						.CouponDimensions = DirectCast(cboCoupDimensions.SelectedItem, ComboObj).ID
					Else
						.CouponDimensions = -1
					End If

					.IsDefault = chkDefault.Checked

					' Current item fields not yet in the layout's item list are appended before Save.
					AddIfMissing(.LayoutItems, liAccountNumber)
					AddIfMissing(.LayoutItems, liLockboxAccountNumber)
					AddIfMissing(.LayoutItems, liAmountDue)
					AddIfMissing(.LayoutItems, liARCCheck21)
					AddIfMissing(.LayoutItems, liDueDate)
					AddIfMissing(.LayoutItems, liLateAmount)
					AddIfMissing(.LayoutItems, liLateDate)
					AddIfMissing(.LayoutItems, liLockboxAddr)
					AddIfMissing(.LayoutItems, liUnitAddress)
					AddIfMissing(.LayoutItems, liMailingAddress)
					AddIfMissing(.LayoutItems, liMakeCheckPayableTo)
					AddIfMissing(.LayoutItems, liOCRLine)
					AddIfMissing(.LayoutItems, liSequenceNumber)
					AddIfMissing(.LayoutItems, liStubAccountNum)
					AddIfMissing(.LayoutItems, liStubAmount)
					AddIfMissing(.LayoutItems, liStubAmountPaidLn)
					AddIfMissing(.LayoutItems, liStubCheckNumLin)
					AddIfMissing(.LayoutItems, liStubClientName)
					AddIfMissing(.LayoutItems, liStubDueDate)
					AddIfMissing(.LayoutItems, liStubSequenceNumber)
					AddIfMissing(.LayoutItems, liNote)

					' bSuccess reflects only this save. The default-clearing saves that follow
					' reuse sMessage but do not change bSuccess.
					bSuccess = .Save(sMessage)
				End With

				' This loop starts at 1 to skip the "<new>" string, and casts every later entry to
				' CouponSetting.
				If p.IsDefault And bSuccess Then
					For i As Integer = 1 To cboCouponSettings.Items.Count - 1
						If Not DirectCast(cboCouponSettings.Items(i), CouponSetting).ID = p.ID And DirectCast(cboCouponSettings.Items(i), CouponSetting).IsDefault Then
							DirectCast(cboCouponSettings.Items(i), CouponSetting).IsDefault = False
							DirectCast(cboCouponSettings.Items(i), CouponSetting).Save(sMessage)
						End If
					Next
				End If

				If CBool(bNewSettingLater) And bSuccess Then
					Dim bDone = False

					' The layout goes in before the first entry whose Name compares greater, or at
					' the end, which keeps the list ordered by name.
					For i As Integer = 1 To cboCouponSettings.Items.Count - 1
						If TypeOf cboCouponSettings.Items(i) Is CouponSetting AndAlso DirectCast(cboCouponSettings.Items(i), CouponSetting).Name > p.Name Then
							cboCouponSettings.Items.Insert(i, p)
							bDone = True
							Exit For
						End If
					Next

					If Not bDone Then
						cboCouponSettings.Items.Add(p)
					End If

					' Selecting the saved layout raises the layout handler, which reloads it.
					cboCouponSettings.SelectedItem = p
				End If
			End If

			If bSuccess Then
				MsgBox("The Coupon Layout has been saved.", MsgBoxStyle.Information, "Coupon Saved")
			Else
				MsgBox("A problem occurred while saving this Coupon Layout.  The error message was:  " & sMessage, MsgBoxStyle.Exclamation, "Save Failed")
			End If
		End If

	End Sub

	''' <summary>
	''' Adds only items that are set and not already listed, so saving twice does not duplicate
	''' entries.
	''' </summary>
	Private Sub AddIfMissing(items As IList, li As LayoutItem)
		If li IsNot Nothing AndAlso Not items.Contains(li) Then items.Add(li)
	End Sub

	''' <summary>
	''' The toolbar button reuses the Save button's handler.
	''' </summary>
	Private Sub tsbSave_Click(sender As System.Object, e As System.EventArgs) Handles tsbSave.Click
		btnSave.PerformClick()
	End Sub

	''' <summary>
	''' Renames the current layout and saves it straight away. A blank name or the same name does
	''' nothing.
	''' </summary>
	Private Sub tsbEdit_Click(sender As System.Object, e As System.EventArgs) Handles tsbEdit.Click
		If curCoupon Is Nothing Then Exit Sub

		Dim s As String = ""

		s = curCoupon.Name
		s = InputBox("Enter new coupon layout name.", "Edit Name", s)

		If s <> curCoupon.Name And s <> "" Then
			curCoupon.Name = s
			Dim sMessage As String = ""
			If curCoupon.Save(sMessage) Then
				' Removing and re-adding the item, then turning on Sorted, puts the renamed entry
				' in its ordered place and reselects it.
				cboCouponSettings.Items.Remove(curCoupon)
				cboCouponSettings.Items.Add(curCoupon)
				cboCouponSettings.Sorted = True
				cboCouponSettings.SelectedItem = curCoupon
			Else
				MsgBox(sMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			End If
		End If

	End Sub

	''' <summary>
	''' Deletes the current layout unless the usage procedure reports that something still links to
	''' it. The deletion is a flag set by the Save call.
	''' </summary>
	Private Sub tsbDelete_Click(sender As System.Object, e As System.EventArgs) Handles tsbDelete.Click
		If curCoupon Is Nothing Then Exit Sub

		Dim arParams As New ArrayList
		Dim iCount As Integer = 0
		Dim sMessage As String = ""

		arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, curCoupon.ID, "@CouponSettingID", ParameterDirection.Input, 0))
		' iCount receives the procedure's scalar result, the number of uses of this layout; a
		' non-zero count blocks deletion.
		Globals.DT.ExecuteSPScalarInteger("[CheckCouponSettingUsage]", CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), iCount, sMessage)

		If iCount > 0 Then
			MsgBox("This coupon layout cannot be deleted, it is in use by one or more banks.  To delete this layout you must first unlink it as the coupon setting from all banks.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
			Exit Sub
		End If

		If MsgBox("Are you sure that you wish to permanently delete this coupon layout from the system?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
			' If the save fails, the flag is set back so the in-memory layout stays usable.
			curCoupon.IsDeleted = True
			Dim sSaveMessage As String = ""
			If curCoupon.Save(sSaveMessage) Then
				cboCouponSettings.Items.Remove(curCoupon)
				' Index 1 is the first real layout after "<new>". Selecting it loads that layout,
				' and −1 clears the form.
				If cboCouponSettings.Items.Count > 1 Then
					cboCouponSettings.SelectedIndex = 1
				Else
					cboCouponSettings.SelectedIndex = -1
				End If
			Else
				curCoupon.IsDeleted = False
				MsgBox(sSaveMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			End If
		End If
	End Sub

	''' <summary>
	''' The toolbar button reuses the test-print handler.
	''' </summary>
	Private Sub tsbPrint_Click(sender As System.Object, e As System.EventArgs) Handles tsbPrint.Click
		btnTest.PerformClick()
	End Sub

	''' <summary>
	''' Builds the form, applies the shared icon, updates stored item text, and creates the hidden
	''' panel and Graphics used to measure items.
	''' </summary>
	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Me.Icon = SharedObjects.Globals.Favicon

		'---Updated 09/26/2022
		'---Needed to manually fix some strings in the database.
		Dim CommandString As String = ""

		' Rewrites every CouponLayoutItems row whose DataText is exactly the fixed one-line value
		' into that value, a line break and a street line. This runs on each construction and its
		' outcome is ignored. Rows already rewritten no longer match.
		CommandString = "UPDATE CouponLayoutItems set DataText='JOE BLOW " & vbCrLf & "1234 N Anystreet' WHERE DataText = 'JOE BLOW'"
		Globals.DT.ExecuteSQL(CommandString, "", Nothing)
		'---End of update.

		Me.mPnl = New Panel
		' The Graphics of an off-screen panel gives CalculateRectangleLowRes a screen-resolution
		' surface for measuring text.
		Me.mGraphics = Me.mPnl.CreateGraphics()
	End Sub

	''' <summary>
	''' Sets balloon tooltips that explain where each account number option takes its value from.
	''' </summary>
	Private Sub chkLockboxAccountNumber_MouseHover(sender As System.Object, e As System.EventArgs) Handles chkLockboxAccountNumber.MouseHover, chkAccountNumber.MouseHover
		tt.IsBalloon = True

		If sender Is chkLockboxAccountNumber Then
			tt.SetToolTip(chkLockboxAccountNumber, "This option will use the Lockbox Code combined with the Unit Account Number for the account number value.")
		ElseIf sender Is chkAccountNumber Then
			tt.SetToolTip(chkAccountNumber, "This option will use the standard Unit Account Number for the account number value.")
		End If

	End Sub
End Class
