' Holds one named coupon layout and renders it as a 300-dpi coupon bitmap from account and payment
' values. The layout is the setting's database fields plus an ArrayList of LayoutItem objects. A
' setting starts either from built-in defaults (the parameterless constructor calls
' LoadDefaultLayoutItems) or from a DataRow, whose items come from the LoadCouponLayoutItems
' procedure and are then topped up by ValidateAllLayoutItemsLoaded with any item type they lack.
' GetCouponImage walks the item list in order, writes each drawn item's DataText from its
' arguments, has the item re-measure itself and draws label and value; the two byte-returning
' methods wrap it and encode the result as BMP. Save writes the setting row before the layout
' items, because the items are stamped with the setting's ID first.
Imports System.Configuration
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO
Imports AlmeVo
Imports SharedObjects

Public Class CouponSetting

#Region " Properties "

    Private mID As Integer
    Private mName As String
    Private mIsDefault As Boolean
    ''' <summary>
    ''' Chooses the bitmap size in GetCouponImage and whether the stub rows are drawn. Any value
    ''' other than Small, Large or SmallWithStub makes GetCouponImage return Nothing.
    ''' </summary>
    Private mCouponDimensions As Enums.CouponSizes
    ''' <summary>
    ''' Holds LayoutItem objects in drawing order: GetCouponImage paints them in list order, so a
    ''' later item draws over an earlier one where they overlap. The initializer runs before any
    ''' constructor body, so the DataRow constructor with loadItems False leaves an empty list
    ''' rather than Nothing.
    ''' </summary>
    Private mLayoutItems As ArrayList = New ArrayList
    ''' <summary>
    ''' Pixels per inch stamped on the coupon bitmap by SetResolution; the fixed sizes below are
    ''' pixel counts meant to be read at this resolution.
    ''' </summary>
    Dim resolution As Integer = 300
    ''' <summary>
    ''' At 300 dpi, 1818 x 825 pixels is about 6.06 x 2.75 inches.
    ''' </summary>
    Dim mSmallSize As Size = New Size(1818, 825)
    ''' <summary>
    ''' At 300 dpi, 2550 x 1100 pixels is 8.5 x about 3.67 inches.
    ''' </summary>
    Dim mLargeSize As Size = New Size(2550, 1100)
    ''' <summary>
    ''' Same height as the small coupon but the full 2550-pixel width; the extra 2550 - 1818 = 732
    ''' pixels on the left hold the stub, which is why the OCR line centring and the template
    ''' padding both work from this difference.
    ''' </summary>
    Dim mSmallWithStubSize As Size = New Size(2550, 825)
    Dim screenFactor As Decimal = 1
    Dim resolutionFactor As Decimal = resolution / 96
    Private mIsDeleted As Boolean = False

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Public Property IsDefault() As Boolean
        Get
            Return mIsDefault
        End Get
        Set(ByVal value As Boolean)
            mIsDefault = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Public Property CouponDimensions() As Enums.CouponSizes
        Get
            Return mCouponDimensions
        End Get
        Set(ByVal value As Enums.CouponSizes)
            mCouponDimensions = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy, so callers that add, remove or edit items change
    ''' what GetCouponImage draws and what Save writes; the setter swaps in a different list
    ''' outright.
    ''' </summary>
    Public Property LayoutItems() As ArrayList
        Get
            Return mLayoutItems
        End Get
        Set(ByVal value As ArrayList)
            mLayoutItems = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the setting's name, so list controls that show their items through ToString display
    ''' the name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function

#End Region

#Region " Functions "

    ''' <summary>
    ''' Loads the first time in, or if you need to reset the object to default settings.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Builds the default layout. If the OCR font file cannot be loaded, LoadDefaultLayoutItems
        ' exits early and the setting starts with no items at all.
        LoadDefaultLayoutItems()
    End Sub

    ''' <summary>
    ''' Reads one CouponSetting row; the column names here must match what the caller's query
    ''' returns. Dimensions is stored as an integer and assigned straight into the CouponSizes enum.
    ''' With loadItems False no layout-item query runs and the list stays empty until
    ''' LoadLayoutItems is called.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow,
                   Optional ByVal loadItems As Boolean = True)
        mID = iNull(dr("CouponSettingID"))
        mName = sNull(dr("Name"))
        mIsDefault = bNull(dr("IsDefault"))
        mCouponDimensions = iNull(dr("Dimensions"))
        mIsDeleted = bNull(dr("IsDeleted"))
        If loadItems Then
            LoadLayoutItems()
        End If
    End Sub

#End Region

#Region " DB Modifying Functions "

    ''' <summary>
    ''' Load up the parameters needed to save this object to the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadDBParams() As OleDbParameter()
        ' Builds the parameter array for SaveCouponSetting. OLE DB providers bind parameters by
        ' position, so this order has to match the procedure, and Save also relies on @NewID being
        ' the last element when it reads p(p.Length - 1). @UserID comes from the global gUsr
        ' rather than from this object.
        Dim d As ArrayList = New ArrayList

        d.Add(BuildParam(OleDbType.Integer, mID, "@CouponSettingID", ParameterDirection.Input))
        d.Add(BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 100))
        d.Add(BuildParam(OleDbType.Boolean, mIsDefault, "@IsDefault", ParameterDirection.Input))
        d.Add(BuildParam(OleDbType.Integer, mCouponDimensions, "@Dimensions", ParameterDirection.Input))
        d.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        d.Add(BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        ' Output parameter seeded with 0; after a successful save, Save reads the new key from it
        ' when mID was not yet set.
        d.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        ' ToArray with a type builds an array whose element type is OleDbParameter, so it can be
        ' returned as OleDbParameter().
        Return d.ToArray(GetType(OleDbParameter))
    End Function

#End Region

#Region " Generic Private Functions "

    ''' <summary>
    ''' Renders the coupon for the current layout and returns a new bitmap sized by
    ''' mCouponDimensions, or Nothing when that value is not one of the three known sizes. For the
    ''' text items the code writes the matching argument into DataText, calls
    ''' CalculateRectangleHiRes with a hidden Panel's Graphics, and then draws label and value onto
    ''' the bitmap. Because DataText and the measured rectangle are written back into the items, the
    ''' layout list keeps the values of the last render. Item types with no case here are skipped.
    ''' </summary>
    Public Function GetCouponImage(ByVal AccountNumber As String,
                                         ByVal AmountDue As String,
                                         ByVal DueDate As String,
                                         ByVal LateAmount As String,
                                         ByVal LateDate As String,
                                         ByVal LockboxAddr As String,
                                         ByVal MailingAddress As String,
                                         ByVal UnitAddress As String,
                                         ByVal LockboxCode As String,
                                         ByVal MakeCheckPayableTo As String,
                                         ByVal OCRLine As String,
                                         ByVal OwnerName As String,
                                         ByVal SequenceNumber1 As String,
                                         ByVal ClientName As String,
                                         NoteText As String,
                                         ByVal scanLineType As Enums.ScanLineTypes,
                                         ByVal includeQrCode As Boolean,
                                         Optional qrCodeUrl As String = "") As Bitmap
        Dim pfc As PrivateFontCollection = New PrivateFontCollection

        ' The LateAmount and LateDate cases test the same exact literal again and then draw both
        ' late fields blank for it.
        If DueDate = "Upon Receipt" Then
            LateAmount = AmountDue
        End If

        Dim W As Integer
        Dim H As Integer
        Dim IsStub As Boolean = False
        Dim leftMargin As Integer
        ' Picks the pixel dimensions from the setting's size; only SmallWithStub turns on IsStub,
        ' which every Stub case checks before drawing anything.
        Select Case mCouponDimensions
            Case Enums.CouponSizes.Small
                W = mSmallSize.Width
                H = mSmallSize.Height
            Case Enums.CouponSizes.Large
                W = mLargeSize.Width
                H = mLargeSize.Height
            Case Enums.CouponSizes.SmallWithStub
                W = mSmallWithStubSize.Width
                H = mSmallWithStubSize.Height
                IsStub = True
            Case Else
                ' An unrecognised size returns before the bitmap is created, so callers have to
                ' check the result for Nothing.
                Return Nothing
        End Select
        ' Reset here and recomputed only inside the OCRLine case.
        leftMargin = 0

        ' New Bitmap(W, H) uses the default 32-bit ARGB format with every pixel transparent, which
        ' is why the white fill below has to come first.
        Dim coupImage As Bitmap = New Bitmap(W, H)
        ' Tags the image as 300 dpi so it prints at the size implied by the fixed pixel counts,
        ' e.g. 1818 pixels print as about 6.06 inches wide.
        coupImage.SetResolution(resolution, resolution)

        Dim p As Panel = New Panel
        ' The Panel is never shown; its Graphics comes from the control's window at screen DPI and
        ' is only handed to CalculateRectangleHiRes for measuring, while b draws into the bitmap.
        Dim g As Graphics = p.CreateGraphics
        ' A Graphics over the bitmap takes on its 300 dpi, so a 9 pt font drawn here has an em
        ' size of 9 / 72 x 300 = 37.5 pixels, while the same font on the Panel's Graphics g is
        ' measured at screen DPI.
        Dim b As Graphics = Graphics.FromImage(coupImage)

        '** white background
        b.FillRectangle(Brushes.White, New RectangleF(0, 0, coupImage.Width, coupImage.Height))
        ' With the fixed sizes, stub = 2550 - 1818 - 30 = 702 pixels, the width each Stub row
        ' splits between its label and its value box.
        Dim stub As Integer
        '  This calc is used to repeat the trick of fitting the stub info in the same space
        ' as the info on the top part of the coupon, by making the field names and value fields
        ' 2 rows.
        stub = mSmallWithStubSize.Width - mSmallSize.Width - 30
        ' Items are drawn in list order and only when Show is true; Continue For in the stub, note
        ' and default cases moves straight on to the next item without drawing.
        For Each item As LayoutItem In mLayoutItems
            If item.Show Then
                Select Case item.ItemType
                    ' Text items follow one pattern: store the argument in DataText, call
                    ' CalculateRectangleHiRes, then draw the label at LabelTextPoint and the value
                    ' at DataTextPoint. The recalculation sits between setting DataText and
                    ' reading the points.
                    Case LayoutItem.LayoutItemTypes.AccountNumber
                        item.DataText = AccountNumber
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    Case LayoutItem.LayoutItemTypes.LockboxAccountNumber
                        ' The lockbox form joins the lockbox code directly onto the account number
                        ' with no separator, e.g. code "1234" and account "1010001011" give
                        ' "12341010001011", the same shape as the default sample text.
                        item.DataText = LockboxCode & AccountNumber
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    Case LayoutItem.LayoutItemTypes.AmountDue
                        item.DataText = AmountDue
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    ' This fixed notice is drawn from the item's stored label text and points
                    ' without setting DataText or calling CalculateRectangleHiRes, so its
                    ' placement is whatever the item already holds.
                    Case LayoutItem.LayoutItemTypes.ARCCheck21
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    Case LayoutItem.LayoutItemTypes.DueDate
                        item.DataText = DueDate
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    ' The item is blanked in two cases: DueDate is "Upon Receipt", or
                    ' CDbl(AmountDue) is zero or negative, e.g. AmountDue "0" hides the late
                    ' amount while "225.00" shows LateAmount. AmountDue must convert with CDbl
                    ' once the first test fails, or the conversion throws. In the blank branches
                    ' empty strings are drawn, which paints nothing, so the slot stays white.
                    Case LayoutItem.LayoutItemTypes.LateAmount
                        If DueDate = "Upon Receipt" Then
                            item.DataText = ""
                            item.CalculateRectangleHiRes(p, g)
                            b.DrawString("", item.LabelFont, Brushes.Black, item.LabelTextPoint)
                            b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                        Else
                            If CDbl(AmountDue) > 0 Then
                                item.DataText = LateAmount
                                item.CalculateRectangleHiRes(p, g)
                                b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                                b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                            Else
                                item.DataText = ""
                                item.CalculateRectangleHiRes(p, g)
                                b.DrawString("", item.LabelFont, Brushes.Black, item.LabelTextPoint)
                                b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                            End If
                        End If
                    ' Same two blanking rules as LateAmount, so when both items are shown the late
                    ' date and late amount appear or vanish together for a given call.
                    Case LayoutItem.LayoutItemTypes.LateDate
                        If DueDate = "Upon Receipt" Then
                            item.DataText = ""
                            item.CalculateRectangleHiRes(p, g)
                            b.DrawString("", item.LabelFont, Brushes.Black, item.LabelTextPoint)
                            b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                        Else
                            If CDbl(AmountDue) > 0 Then
                                item.DataText = LateDate
                                item.CalculateRectangleHiRes(p, g)
                                b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                                b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                            Else
                                item.DataText = ""
                                item.CalculateRectangleHiRes(p, g)
                                b.DrawString("", item.LabelFont, Brushes.Black, item.LabelTextPoint)
                                b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                            End If
                        End If
                    ' The lockbox address may hold several lines; DrawString at a point does not
                    ' wrap, so lines break only where the text itself has line breaks.
                    Case LayoutItem.LayoutItemTypes.LockboxAddr
                        item.DataText = LockboxAddr
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    ' With IncludeChild set, the owner name goes on its own first line above the
                    ' unit address, e.g. OwnerName "OWNER" and UnitAddress "1 Main St" become two
                    ' lines. The value is drawn through LayoutItem.DrawTextFitted, given the width
                    ' that LayoutItem.AvailableWidth returns for this item among all items on a
                    ' coupon W pixels wide, rather than by a plain DrawString.
                    Case LayoutItem.LayoutItemTypes.LotAddress
                        item.DataText = UnitAddress
                        If item.IncludeChild Then
                            item.DataText = OwnerName & vbNewLine & item.DataText
                        End If
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        LayoutItem.DrawTextFitted(b, item.DataText, item.DataFont, item.DataTextPoint, LayoutItem.AvailableWidth(mLayoutItems, item, W))
                    ' Same owner-name prefix and fitted drawing as LotAddress, using the mailing
                    ' address as the text.
                    Case LayoutItem.LayoutItemTypes.MailingAddress
                        item.DataText = MailingAddress
                        If item.IncludeChild Then
                            item.DataText = OwnerName & vbNewLine & item.DataText
                        End If
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        LayoutItem.DrawTextFitted(b, item.DataText, item.DataFont, item.DataTextPoint, LayoutItem.AvailableWidth(mLayoutItems, item, W))
                    Case LayoutItem.LayoutItemTypes.MakeCheckPayableTo
                        item.DataText = MakeCheckPayableTo
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    ' The scan line is placed here rather than from the item's calculated
                    ' rectangle: it is centred horizontally in the area to the right of leftMargin
                    ' and positioned up from the bottom edge using item.Location.Y.
                    Case LayoutItem.LayoutItemTypes.OCRLine
                        item.DataText = OCRLine
                        ' On stub coupons the first 2550 - 1818 = 732 pixels belong to the stub,
                        ' so the line is centred over the payment part only; the other sizes
                        ' centre across the whole width.
                        If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                            leftMargin = mSmallWithStubSize.Width - mSmallSize.Width
                        Else
                            leftMargin = 0
                        End If
                        ' Line heights come from measuring a single "O" in each font with a
                        ' 100-pixel layout width; the SizeF heights are rounded to Integer on
                        ' assignment.
                        Dim cHeight As Integer = b.MeasureString("O", item.DataFont, 100).Height
                        Dim labelHeight As Integer = b.MeasureString("O", item.LabelFont, 100).Height
                        ' The available width is the layout limit, so a line wider than that wraps
                        ' during measurement and reports no more than the available width.
                        Dim ocrLineWidth As Integer = b.MeasureString(item.DataText, item.DataFont, coupImage.Width - leftMargin).Width
                        ' Example on a stub coupon: available width 2550 - 732 = 1818; if the line
                        ' measures 1000 pixels, StubDataX = (1818 - 1000) / 2 + 732 = 409 + 732 =
                        ' 1141. The division yields a Double, which CInt rounds.
                        Dim StubDataX As Integer = CInt(((coupImage.Width - leftMargin) - ocrLineWidth) / 2) + leftMargin
                        ' Location.Y acts as the gap between the bottom edge and the bottom of the
                        ' text line, e.g. H = 825, Location.Y = 83 and a 50-pixel line height give
                        ' StubDataY = 825 - 83 - 50 = 692.
                        Dim StubDataY As Integer = coupImage.Height - item.Location.Y - cHeight
                        Dim StubLabelY As Integer = StubDataY - item.LineSpacing - labelHeight
                        ' Writes the computed box back onto the item so its stored rectangle uses
                        ' the same coordinates as the drawing below.
                        item.SetRectangle(StubDataX, StubDataY, ocrLineWidth, cHeight)

                        ' The label uses the LabelTextPoint overload that takes leftMargin, while
                        ' the value is drawn at the computed coordinates directly.
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint(leftMargin))
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, StubDataX, StubDataY)

                    Case LayoutItem.LayoutItemTypes.SequenceNumber
                        item.DataText = SequenceNumber1
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)

                    ' Stub rows are skipped entirely on coupons without a stub. The label is drawn
                    ' at its own point; the value goes into a rectangle starting 2 pixels right of
                    ' the measured label, as wide as the rest of the 702-pixel stub budget and one
                    ' data-font line tall. Example: a 180-pixel label leaves a 522-pixel box.
                    ' DrawString wraps text inside a layout rectangle and clips whatever falls
                    ' outside it.
                    Case LayoutItem.LayoutItemTypes.StubAccountNum
                        If Not IsStub Then Continue For
                        item.DataText = AccountNumber
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        ' The box height is taken from a sample "abc" in the data font, so the
                        ' value box is one value line tall whatever the label font's size.
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    ' Same stub row layout as StubAccountNum, filled with the amount due.
                    Case LayoutItem.LayoutItemTypes.StubAmount
                        If Not IsStub Then Continue For
                        item.DataText = AmountDue
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    ' The value is a fixed run of underscores that replaces the item's stored
                    ' DataText, so the width of the value box decides how much of the rule is
                    ' visible.
                    Case LayoutItem.LayoutItemTypes.StubAmountPaidLn
                        If Not IsStub Then Continue For
                        item.DataText = "_________________________________________"
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    ' Same blank-rule row as the amount-paid line, here beside the check-number
                    ' label.
                    Case LayoutItem.LayoutItemTypes.StubCheckNumLine
                        If Not IsStub Then Continue For
                        item.DataText = "_________________________________________"
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    ' The default for this item has an empty label, so the measured label width is
                    ' close to zero and the value box gets nearly the whole 702-pixel budget.
                    Case LayoutItem.LayoutItemTypes.StubClientName
                        If Not IsStub Then Continue For
                        item.DataText = ClientName
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    Case LayoutItem.LayoutItemTypes.StubDueDate
                        If Not IsStub Then Continue For
                        item.DataText = DueDate
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    ' Coupon sequence number in the same stub row layout as the other Stub items.
                    Case LayoutItem.LayoutItemTypes.StubSequenceNum
                        If Not IsStub Then Continue For
                        item.DataText = SequenceNumber1
                        item.CalculateRectangleHiRes(p, g)
                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)

                        Dim SZ As SizeF = b.MeasureString(item.LabelText, item.LabelFont)
                        SZ.Height = b.MeasureString("abc", item.DataFont).Height
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black,
                                     New Rectangle(CInt(item.LabelTextPoint.X + SZ.Width + 2),
                                                   item.LabelTextPoint.Y,
                                                   CInt(stub - SZ.Width),
                                                   CInt(SZ.Height)))
                    ' An empty NoteText skips the item, so even a shown note slot draws nothing on
                    ' coupons without a note; the default note item is also created hidden.
                    Case LayoutItem.LayoutItemTypes.CouponNote
                        If NoteText = "" Then
                            Continue For
                        End If

                        item.DataText = NoteText
                        item.CalculateRectangleHiRes(p, g)

                        b.DrawString(item.LabelText, item.LabelFont, Brushes.Black, item.LabelTextPoint)
                        b.DrawString(item.DataText, item.DataFont, Brushes.Black, item.DataTextPoint)
                    ' Drawn only on request: GetCouponImageBytes passes False here and
                    ' GetCouponImageBytesForTemplate passes True.
                    Case LayoutItem.LayoutItemTypes.QRCode
                        If includeQrCode Then
                            DrawQrCode(b, item, qrCodeUrl)
                        End If
                    ' Types with no case above, such as the OwnerName item that
                    ' ValidateAllLayoutItemsLoaded can add, are not drawn.
                    Case Else
                        Continue For
                End Select
            End If
        Next

        ' The measuring panel and both Graphics are released here. The returned bitmap belongs
        ' to the caller, who must dispose it.
        g.Dispose()
        b.Dispose()
        p.Dispose()
        GCwrap.Collect()

        Return coupImage
    End Function

    ''' <summary>
    ''' Renders through GetCouponImage with the QR code turned off and returns the image encoded as
    ''' a BMP file in memory, header included. The coupon size comes from mCouponDimensions;
    ''' GetCouponImage returns Nothing for an unknown size, so the Save call needs one of the three
    ''' known sizes.
    ''' </summary>
    Public Overloads Function GetCouponImageBytes(ByVal AccountNumber As String,
                                        ByVal AmountDue As String,
                                        ByVal DueDate As String,
                                        ByVal LateAmount As String,
                                        ByVal LateDate As String,
                                        ByVal LockboxAddr As String,
                                        ByVal MailingAddress As String,
                                        ByVal UnitAddress As String,
                                        ByVal LockboxCode As String,
                                        ByVal MakeCheckPayableTo As String,
                                        ByVal OCRLine As String,
                                        ByVal OwnerName As String,
                                        ByVal SequenceNumber As String,
                                        ByVal Address1 As String,
                                        ByVal HideFeeSection As Boolean,
                                        ByVal adjLeftRight As Decimal,
                                        ByVal adjUpDown As Decimal,
                                        ByVal ClientName As String,
                                        ByVal NoteText As String,
                                        scanLineType As Enums.ScanLineTypes) As Byte()
        Dim newImage As Bitmap = GetCouponImage(AccountNumber,
                                                AmountDue, DueDate, LateAmount, LateDate, LockboxAddr, MailingAddress, UnitAddress, LockboxCode, MakeCheckPayableTo, OCRLine, OwnerName, SequenceNumber, ClientName, NoteText, scanLineType, False, "")
        Dim mstream As MemoryStream = New MemoryStream
        newImage.Save(mstream, Imaging.ImageFormat.Bmp)

        ' ToArray copies the stream's bytes, so the bitmap can be disposed straight after and the
        ' returned array stays valid.
        Dim b() As Byte = mstream.ToArray
        newImage.Dispose()

        Return b
    End Function

    ''' <summary>
    ''' Works like GetCouponImageBytes but with the QR code item enabled. The extra coupDims
    ''' argument only decides padding: the rendered size still comes from mCouponDimensions. When
    ''' coupDims is Small, the image is copied onto a white canvas the size of a stub coupon, so the
    ''' result is 2550 pixels wide.
    ''' </summary>
    Public Function GetCouponImageBytesForTemplate(ByVal AccountNumber As String,
                                    ByVal AmountDue As String,
                                    ByVal DueDate As String,
                                    ByVal LateAmount As String,
                                    ByVal LateDate As String,
                                    ByVal LockboxAddr As String,
                                    ByVal MailingAddress As String,
                                    ByVal UnitAddress As String,
                                    ByVal LockboxCode As String,
                                    ByVal MakeCheckPayableTo As String,
                                    ByVal OCRLine As String,
                                    ByVal OwnerName As String,
                                    ByVal SequenceNumber As String,
                                    ByVal Address1 As String,
                                    ByVal HideFeeSection As Boolean,
                                    ByVal adjLeftRight As Decimal,
                                    ByVal adjUpDown As Decimal,
                                    ByVal ClientName As String,
                                    ByVal NoteText As String,
                                    ByVal scanLineType As Enums.ScanLineTypes,
                                    ByVal coupDims As Enums.CouponSizes) As Byte()
        Dim newImage As Bitmap = GetCouponImage(AccountNumber, AmountDue, DueDate, LateAmount, LateDate, LockboxAddr, MailingAddress, UnitAddress, LockboxCode, MakeCheckPayableTo, OCRLine, OwnerName, SequenceNumber, ClientName, NoteText, scanLineType, True, "")
        ' Example: for a small render 1818 pixels wide, X = (2550 - 1818) / 2 + 30 = 366 + 30 =
        ' 396, so the coupon sits 30 pixels right of centre on the 2550 x 825 canvas. Source and
        ' destination rectangles are the same size, so nothing is scaled; any part of a render
        ' taller or wider than the canvas falls outside it.
        If coupDims = Enums.CouponSizes.Small Then
            Dim resizedImage = New Bitmap(mSmallWithStubSize.Width, mSmallWithStubSize.Height)
            Dim coupG = Graphics.FromImage(resizedImage)
            ' The new canvas starts transparent, so it is filled white before the coupon is copied
            ' in.
            coupG.FillRectangle(Brushes.White, New Rectangle(0, 0, resizedImage.Width, resizedImage.Height))
            coupG.DrawImage(newImage, New Rectangle(((resizedImage.Width - newImage.Width) / 2) + 30, 0, newImage.Width, newImage.Height), New Rectangle(0, 0, newImage.Width, newImage.Height), GraphicsUnit.Pixel)
            coupG.Dispose()
            ' From here newImage refers to the padded canvas, and that is what gets encoded and
            ' disposed below.
            newImage = resizedImage
        End If
        Dim mstream As MemoryStream = New MemoryStream
        newImage.Save(mstream, Imaging.ImageFormat.Bmp)

        Dim b() As Byte = mstream.ToArray
        newImage.Dispose()
        newImage = Nothing

        Return b
    End Function

#End Region

#Region " Layout Items List Specific Functions "

    ''' <summary>
    ''' Replaces the in-memory list with the rows returned by LoadCouponLayoutItems for this
    ''' setting, then adds defaults for any item types still missing. Because the list is cleared
    ''' first, calling it again discards unsaved edits to the items.
    ''' </summary>
    Public Sub LoadLayoutItems()
        Dim ds As DataSet = New DataSet
        Dim ErrMsg As String = ""
        Dim sSQL As String = ""

        mLayoutItems.Clear()

        sSQL = "EXEC LoadCouponLayoutItems " & iNull(mID, 1)
        DT.SelectFill(sSQL, "LI", ds, ErrMsg)

        ' Each row becomes one LayoutItem through its DataRow constructor; "LI" is the table name
        ' given to SelectFill above.
        For Each dr As DataRow In ds.Tables("LI").Rows
            mLayoutItems.Add(New LayoutItem(dr))
        Next

        ' A stored layout that lacks an item type gets that type added here with default
        ' placement, shifted for stub coupons.
        ValidateAllLayoutItemsLoaded()
    End Sub

    ''' <summary>
    ''' Appends the built-in default layout to mLayoutItems without clearing it, so calling it on a
    ''' populated list adds a second item of each type. Each item is measured on a hidden Panel's
    ''' Graphics right after its fields are set. If GetFont fails for the OCR font file, the method
    ''' returns before the panel is created or any item is added.
    ''' </summary>
    Public Sub LoadDefaultLayoutItems()
        Dim li As LayoutItem
        Dim p As Panel
        Dim g As Graphics

        'Declaring global font collection
        Try
            ' pfc is not declared locally, so this assigns a field or module-level variable rather
            ' than a local.
            pfc = GetFont({"OCRA____.TTF"})
        Catch ex As Exception
            Exit Sub
        End Try

        'Account #                                        Due Date
        '1010001011                                       Apr 29, 2010
        '    or if received after May 19, 2010 pay this amount
        '
        'Account number   12341010001011
        'Coupon number     01
        'Amount Due        $225.00
        'Due Date          Apr 29, 2010
        'Check #           _______________
        '	Amount Paid    _______________

        p = New Panel
        ' Hidden panel used only to get a Graphics for CalculateRectangleHiRes; it is disposed at
        ' the end of the method.
        g = p.CreateGraphics

        '**** start with a new blank coupon template ****.
        Dim coupF As System.Drawing.Font = New System.Drawing.Font(pfc.Families(0), 11.5, FontStyle.Regular)

        ' Top row: coupon number, account number, due date and amount due share Y = 50 at X
        ' positions 50, 475, 1100 and 1480, all centred with LineSpacing -2.
        li = New LayoutItem
        li.Location = New Point(50, 50)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.SequenceNumber
        li.LabelText = "Coupon #"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "01"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)


        li = New LayoutItem
        li.Location = New Point(475, 50)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.AccountNumber
        li.LabelText = "Account Number"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "1010001011"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' Added hidden at nearly the same spot as AccountNumber (X 465 against 475), so by default
        ' only the plain account number is shown.
        li = New LayoutItem
        li.Location = New Point(465, 50)
        li.Show = False
        li.ItemType = LayoutItem.LayoutItemTypes.LockboxAccountNumber
        li.LabelText = "Account Number"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "12341010001011"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(1100, 50)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.DueDate
        li.LabelText = "Date Due"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "Apr 29, 2010"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(1480, 50)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.AmountDue
        li.LabelText = "Amount Due"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "$225.00"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' Second row at Y = 200 holds the late date and late amount, which GetCouponImage blanks
        ' together.
        li = New LayoutItem
        li.Location = New Point(1040, 200)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.LateDate
        li.LabelText = "If RECEIVED After"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "May 19, 2010"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(1440, 200)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.LateAmount
        li.LabelText = "Pay This Amount"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "$240.00"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' Smaller 7 pt label above a 10 pt value, left-justified.
        li = New LayoutItem
        li.Location = New Point(50, 145)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.MakeCheckPayableTo
        li.LabelText = "Make check payable to:"
        li.LabelFont = New System.Drawing.Font("Arial", 7, FontStyle.Regular)
        li.DataText = "SAMPLE ESTATES HOA"
        li.DataFont = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = -2
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' The notice text lives in the label and DataText stays empty; GetCouponImage draws it
        ' without re-measuring.
        li = New LayoutItem
        li.Location = New Point(50, 225)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.ARCCheck21
        li.LabelText = "In accordance with the rules of the National Automated Clearing House," & vbCrLf &
                       "information from the check sent with this payment may be used to create" & vbCrLf &
                       "an electronic debit to your account. The electronic debit on your" & vbCrLf &
                       "statement is valid as proof of payment."
        li.LabelFont = New System.Drawing.Font("Arial", 7, FontStyle.Italic)
        li.DataText = ""
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' Address blocks start at Y = 450 with line breaks built in by vbCrLf; in this default
        ' layout the lockbox and mailing addresses are shown and the lot address is hidden.
        li = New LayoutItem
        li.Location = New Point(250, 450)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.LockboxAddr
        li.LabelText = ""
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "SAMPLE ESTATES HOA" & vbCrLf &
                       "C/O SAMPLE PROPERTY MANAGEMENT" & vbCrLf &
                       "P.O. BOX 9090" & vbCrLf &
                       "ANYTOWN, AZ  85000-9090"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(980, 450)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.MailingAddress
        li.LabelText = ""
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "5555 N. 37th Pl." & vbCrLf &
                       "Anytown, AZ  85615-9090"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(1080, 450)
        li.Show = False
        li.ItemType = LayoutItem.LayoutItemTypes.LotAddress
        li.LabelText = ""
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "1020 N. Main St. Lot #3" & vbCrLf &
                       "Anytown, AZ  85215-9090"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' The OCR line gets no Location here; FromBottom = 7 in millimetres describes its
        ' placement. Its data font is the named OCR-A face at 12 pt, and GDI+ substitutes a
        ' default font when a named family is not installed.
        li = New LayoutItem
        li.FromBottom = 7
        li.FromBottomUnits = LayoutItem.FromBottomUnitsOfMeasure.Millimeters
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.OCRLine
        li.LabelText = ""
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "1234 000BRE 000C1A-000123-15 BLOWJOE00000 022500 6"
        li.DataFont = New System.Drawing.Font("OCR-A II", 12, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)


        ' Stub rows sit at X = 74 and step down by 100 from Y = 50 to Y = 650; they are drawn only
        ' on stub coupons.
        li = New LayoutItem
        li.Location = New Point(74, 50)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubClientName
        li.LabelText = ""
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "SAMPLE ESTATES HOA"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)


        li = New LayoutItem
        li.Location = New Point(74, 150)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubAccountNum
        li.LabelText = "Account #:"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.DataText = "12341010001011"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(74, 250)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubSequenceNum
        li.LabelText = "Coupon #: "
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.DataText = "01"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(74, 350)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubAmount
        li.LabelText = "Amount Due:"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.DataText = "$225.00"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(74, 450)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubDueDate
        li.LabelText = "Date Due:"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.DataText = "Apr 29, 2010"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(74, 550)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubCheckNumLine
        li.LabelText = "Check #:"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.DataText = "__________________"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        li = New LayoutItem
        li.Location = New Point(74, 650)
        li.Show = True
        li.ItemType = LayoutItem.LayoutItemTypes.StubAmountPaidLn
        li.LabelText = "Amount Paid:"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
        li.DataText = "______________"
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        ' The note slot starts hidden; its sample DataText is replaced by NoteText at render time.
        li = New LayoutItem
        li.Location = New Point(50, 390)
        li.Show = False
        li.ItemType = LayoutItem.LayoutItemTypes.CouponNote
        li.LabelText = ""
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = "Note entered upon coupon generation."
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Left
        li.LineSpacing = 0
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        'default QR code
        li = New LayoutItem
        ' The QR item also uses FromBottom, here 0 inches, starts hidden, and with IncludeChild
        ' False has DrawQrCode draw its label text instead of the image resource.
        li.FromBottom = 0
        li.FromBottomUnits = LayoutItem.FromBottomUnitsOfMeasure.Inches
        li.Show = False
        li.ItemType = LayoutItem.LayoutItemTypes.QRCode
        li.LabelText = "Scan to Pay Online"
        li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.DataText = ""
        li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
        li.Justified = LayoutItem.Justification.Center
        li.LineSpacing = 0
        li.IncludeChild = False
        li.CalculateRectangleHiRes(p, g)
        mLayoutItems.Add(li)

        g.Dispose()
        p.Dispose()
        GCwrap.Collect()
    End Sub

    ''' <summary>
    ''' This function will ensure this coupon setting contains all layout items.  It will add missing items, so we don't ahve to constantly
    ''' hre update all stored coupon settings when new layout items are added to the class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ValidateAllLayoutItemsLoaded()

        ' Shift applied to non-stub items added for a SmallWithStub setting so they land right of
        ' the stub, e.g. SequenceNumber moves from X 50 to 50 + 731 = 781. Stub rows, the note and
        ' the QR code are added unshifted.
        Dim xOffset As Integer = 731
        Dim li As LayoutItem
        Dim foundLayoutItemTypes As ArrayList
        Dim p As Panel
        Dim g As Graphics

        ' As in LoadDefaultLayoutItems, a failed OCR font load ends the method early, so no
        ' missing types are added in that case.
        Try
            pfc = GetFont({"OCRA____.TTF"})
        Catch ex As Exception
            Exit Sub
        End Try
        '**** start with a new blank coupon template ****.
        Dim coupF As System.Drawing.Font = New System.Drawing.Font(pfc.Families(0), 11.5, FontStyle.Regular)

        ' Item types already present are gathered first; ArrayList.Contains compares the boxed
        ' enum values with Equals, so matching is by value. A type present once or more is left
        ' alone and a missing type is added once.
        foundLayoutItemTypes = New ArrayList
        For Each item As LayoutItem In LayoutItems
            foundLayoutItemTypes.Add(item.ItemType)
        Next

        p = New Panel
        g = p.CreateGraphics

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.SequenceNumber) Then
            li = New LayoutItem
            li.Location = New Point(50, 50)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.SequenceNumber
            li.LabelText = "Coupon #"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "01"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            ' For stub coupons the new item is moved by xOffset: both the location and the
            ' rectangle shift, then the rectangle is recalculated from the new location.
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.AccountNumber) Then
            li = New LayoutItem
            li.Location = New Point(475, 50)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.AccountNumber
            li.LabelText = "Account Number"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "1010001011"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.LockboxAccountNumber) Then
            li = New LayoutItem
            li.Location = New Point(465, 50)
            li.Show = False
            li.ItemType = LayoutItem.LayoutItemTypes.LockboxAccountNumber
            li.LabelText = "Account Number"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "12341010001011"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.DueDate) Then
            li = New LayoutItem
            li.Location = New Point(1100, 50)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.DueDate
            li.LabelText = "Date Due"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "Apr 29, 2010"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.AmountDue) Then
            li = New LayoutItem
            li.Location = New Point(1480, 50)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.AmountDue
            li.LabelText = "Amount Due"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "$225.00"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.LateDate) Then
            li = New LayoutItem
            li.Location = New Point(1040, 200)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.LateDate
            li.LabelText = "If RECEIVED After"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "May 19, 2010"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.LateAmount) Then
            li = New LayoutItem
            li.Location = New Point(1440, 200)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.LateAmount
            li.LabelText = "Pay This Amount"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "$240.00"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.MakeCheckPayableTo) Then
            li = New LayoutItem
            li.Location = New Point(50, 145)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.MakeCheckPayableTo
            li.LabelText = "Make check payable to:"
            li.LabelFont = New System.Drawing.Font("Arial", 7, FontStyle.Regular)
            li.DataText = "SAMPLE ESTATES HOA"
            li.DataFont = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = -2
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        ' Only this method adds an OwnerName item, and GetCouponImage has no case for that type;
        ' owner names reach the printed coupon through IncludeChild on the address items.
        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.OwnerName) Then
            li = New LayoutItem
            li.Location = New Point(1080, 350)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.OwnerName
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "JOE BLOW"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.ARCCheck21) Then
            li = New LayoutItem
            li.Location = New Point(50, 225)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.ARCCheck21
            li.LabelText = "In accordance with the rules of the National Automated Clearing House," & vbCrLf &
                           "information from the check sent with this payment may be used to create" & vbCrLf &
                           "an electronic debit to your account. The electronic debit on your" & vbCrLf &
                           "statement is valid as proof of payment."
            li.LabelFont = New System.Drawing.Font("Arial", 7, FontStyle.Italic)
            li.DataText = ""
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.LockboxAddr) Then
            li = New LayoutItem
            li.Location = New Point(250, 450)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.LockboxAddr
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "SAMPLE ESTATES HOA" & vbCrLf &
                           "C/O SAMPLE PROPERTY MANAGEMENT" & vbCrLf &
                           "P.O. BOX 9090" & vbCrLf &
                           "ANYTOWN, AZ  85000-9090"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.MailingAddress) Then
            li = New LayoutItem
            li.Location = New Point(980, 450)
            ' Unlike the default layout, a MailingAddress added here starts hidden.
            li.Show = False
            li.ItemType = LayoutItem.LayoutItemTypes.MailingAddress
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "5555 N. 37th Pl." & vbCrLf &
                           "Anytown, AZ  85615-9090"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.LotAddress) Then
            li = New LayoutItem
            li.Location = New Point(1080, 450)
            li.Show = False
            li.ItemType = LayoutItem.LayoutItemTypes.LotAddress
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "1020 N. Main St. Lot #3" & vbCrLf &
                           "Anytown, AZ  85215-9090"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        ' Stub items are added at their stub positions without xOffset, since they belong in the
        ' left part of the coupon.
        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubClientName) Then
            li = New LayoutItem
            li.Location = New Point(74, 50)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubClientName
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "SAMPLE ESTATES HOA"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubAccountNum) Then
            li = New LayoutItem
            li.Location = New Point(74, 150)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubAccountNum
            li.LabelText = "Account #:"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.DataText = "12341010001011"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubSequenceNum) Then
            li = New LayoutItem
            li.Location = New Point(74, 250)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubSequenceNum
            li.LabelText = "Coupon #: "
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.DataText = "01"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubAmount) Then
            li = New LayoutItem
            li.Location = New Point(74, 350)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubAmount
            li.LabelText = "Amount Due:"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.DataText = "$225.00"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubDueDate) Then
            li = New LayoutItem
            li.Location = New Point(74, 450)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubDueDate
            li.LabelText = "Date Due:"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.DataText = "Apr 29, 2010"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubCheckNumLine) Then
            li = New LayoutItem
            li.Location = New Point(74, 550)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubCheckNumLine
            li.LabelText = "Check #:"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.DataText = "__________________"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.StubAmountPaidLn) Then
            li = New LayoutItem
            li.Location = New Point(74, 650)
            li.Show = True
            li.ItemType = LayoutItem.LayoutItemTypes.StubAmountPaidLn
            li.LabelText = "Amount Paid:"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Bold)
            li.DataText = "______________"
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        ' Added hidden, as in the default layout; the note text itself arrives at render time.
        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.CouponNote) Then
            li = New LayoutItem
            li.Location = New Point(50, 390)
            li.Show = False
            li.ItemType = LayoutItem.LayoutItemTypes.CouponNote
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "Note entered upon coupon generation."
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.OCRLine) Then
            li = New LayoutItem
            li.FromBottom = 7
            li.FromBottomUnits = LayoutItem.FromBottomUnitsOfMeasure.Millimeters
            ' Added hidden here, while the default layout shows the OCR line.
            li.Show = False
            li.ItemType = LayoutItem.LayoutItemTypes.OCRLine
            li.LabelText = ""
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = "1234 000BRE 000C1A-000123-15 BLOWJOE00000 022500 6"
            li.DataFont = New System.Drawing.Font("OCR-A II", 12, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Left
            li.LineSpacing = 0
            li.CalculateRectangleHiRes(p, g)
            If mCouponDimensions = Enums.CouponSizes.SmallWithStub Then
                li.Location = New Point(li.Location.X + xOffset, li.Location.Y)
                li.SetRectangle(li.Rectangle.X + xOffset, li.Rectangle.Y, li.Rectangle.Width, li.Rectangle.Height)
                li.CalculateRectangleHiRes(p, g)
            End If
            mLayoutItems.Add(li)
        End If

        ' Same hidden QR default as the default layout, with FromBottom 0 inches and IncludeChild
        ' False.
        If Not foundLayoutItemTypes.Contains(LayoutItem.LayoutItemTypes.QRCode) Then
            'default QR code
            li = New LayoutItem
            li.FromBottom = 0
            li.FromBottomUnits = LayoutItem.FromBottomUnitsOfMeasure.Inches
            li.Show = False
            li.ItemType = LayoutItem.LayoutItemTypes.QRCode
            li.LabelText = "Scan to Pay Online"
            li.LabelFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.DataText = ""
            li.DataFont = New System.Drawing.Font("Arial", 9, FontStyle.Regular)
            li.Justified = LayoutItem.Justification.Center
            li.LineSpacing = 0
            li.IncludeChild = False
            li.CalculateRectangleHiRes(p, g)
            mLayoutItems.Add(li)
        End If

        g.Dispose()
        p.Dispose()
        GCwrap.Collect()
    End Sub

    ''' <summary>
    ''' Writes the setting row through SaveCouponSetting, then saves each layout item under the
    ''' setting's ID. On failure it shows a message box with eMsg and returns False without touching
    ''' the items. The True result covers the setting row; every li.Save gets the same eMsg by
    ''' reference.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim p() As OleDbParameter = LoadDBParams()

        If Not DT.ExecuteSP("SaveCouponSetting", p, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        If mID <= 0 Then
            ' p(p.Length - 1) is @NewID only because LoadDBParams adds it last.
            mID = iNull(p(p.Length - 1).Value)
        End If

        For Each li As LayoutItem In mLayoutItems
            ' Every item is stamped, existing ones included, so each item carries this setting's
            ' current ID when it saves.
            li.CouponSettingID = mID
            li.Save(eMsg)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Encodes qrCodeUrl with QRCoder at error-correction level Q and paints the module matrix
    ''' itself into a 75 x 75 bitmap, drawn at the item's data point. It then draws either a 72 x 72
    ''' copy of the PAYCTA resource or the item's label. The cell size is the largest scale that
    ''' fits the matrix into 75 pixels.
    ''' </summary>
    Public Sub DrawQrCode(ByRef g As Graphics,
                          ByVal li As LayoutItem,
                          ByVal qrCodeUrl As String)
        Dim QrGenerator = New QRCoder.QRCodeGenerator()
        Dim data = QrGenerator.CreateQrCode(qrCodeUrl, QRCoder.QRCodeGenerator.ECCLevel.Q)

        Dim qrCode = New QRCoder.QRCode(data)
        Dim qrCodeImage = qrCode.GetGraphic(3)
        Dim maxImageSize = New Size(75, 75)
        ' Example: a 25-module matrix gives scale = 75 / 25 = 3, so each module is a 3 x 3 block
        ' filling the whole bitmap; a 29-module matrix gives about 2.59, with cell positions
        ' rounded by CInt.
        Dim scale As Double = Math.Min(maxImageSize.Width / data.ModuleMatrix.Count, maxImageSize.Height / data.ModuleMatrix(0).Count)
        Dim height As Integer = data.ModuleMatrix.Count * scale
        Dim width As Integer = data.ModuleMatrix(0).Count * scale

        ' A new Bitmap starts transparent, so any area the cells do not cover lets the coupon's
        ' white background show through.
        Dim bmp As Bitmap = New Bitmap(maxImageSize.Width, maxImageSize.Height)
        Using bmpGraphics As Graphics = Graphics.FromImage(bmp)
            For i As Integer = 0 To data.ModuleMatrix.Count - 1
                For j As Integer = 0 To data.ModuleMatrix(i).Count - 1
                    ' The outer index i sets the X position and the inner index j the Y position
                    ' of each cell.
                    Dim moduleRect = New Rectangle(CInt(i * scale), CInt(j * scale), CInt(scale), CInt(scale))
                    ' A True module is painted black, a False one white.
                    Dim cellColor As Color = If(data.ModuleMatrix.Item(i).Item(j), Color.Black, Color.White)
                    bmpGraphics.FillRectangle(New SolidBrush(cellColor), moduleRect)
                Next
            Next
        End Using


        ' DrawImage at a point scales by the DPI ratio: the small bitmap carries screen DPI,
        ' typically 96, and the coupon Graphics is 300 dpi, so 75 pixels come out at about 75 x
        ' 300 / 96 = 234 pixels on the coupon.
        g.DrawImage(bmp, li.DataTextPoint)

        ' With IncludeChild the resource image is drawn 230 units right of the item's Location and
        ' the label is left out; otherwise the label text is drawn at its own point.
        If li.IncludeChild Then
            Dim bank As Bitmap = New Bitmap(My.Resources.PAYCTA)
            g.DrawImage(New Bitmap(bank, New Size(72, 72)), New Point(li.Location.X + 230, li.Location.Y))
        Else
            g.DrawString(li.LabelText, li.LabelFont, Brushes.Black, li.LabelTextPoint)
        End If
    End Sub
#End Region

End Class
