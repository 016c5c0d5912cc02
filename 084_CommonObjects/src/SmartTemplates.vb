' Each LayoutItem is one positioned text or code element on a coupon layout. It is loaded from a
' DataRow, measured with a throwaway panel's Graphics, and saved back through the
' SaveCouponLayoutItem stored procedure. After reading its columns, the constructor handles two
' cases: OCR lines get their Location from the FromBottom distance, and every other item has its
' label and data text measured to set the label point, data point and bounding rectangle that
' drawing code reads later. The shared helpers work as a chain when drawing: AvailableWidth finds
' how far text may run before reaching a neighbour, FitFont shrinks the font to that width, and
' DrawTextFitted draws with it. MailingMatrixItem holds a template ID with mail and email flags
' parsed from a comma-separated row.
Imports System.Drawing
Imports System.Windows.Forms
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports AlmeVo
Public Class LayoutItem
    Public Enum LayoutItemTypes
        SequenceNumber
        AccountNumber
        DueDate
        AmountDue
        LateDate
        LateAmount
        MakeCheckPayableTo
        OwnerName
        ARCCheck21
        LockboxAddr
        OCRLine
        LockboxAccountNumber
        MailingAddress
        LotAddress
        StubAccountNum
        StubAmount
        StubAmountPaidLn
        StubCheckNumLine
        StubClientName
        StubDueDate
        StubSequenceNum
        CouponNote
        QRCode
        ' Names the 005 (Caliber) files use.
        HorizontalOcrLine = OCRLine
        LateAmountDue = LateAmount
        LateDueDate = LateDate
        LockboxAcctNumber = LockboxAccountNumber
        LockboxAddress = LockboxAddr
        Note = CouponNote
        StubAmountPaidLine = StubAmountPaidLn
        StubSequenceNumber = StubSequenceNum
        UnitAddress = LotAddress
        ' The name the layout item form (005) uses.
        OCR = OCRLine
    End Enum
    Public Enum Justification
        Left
        Center
        Right
    End Enum
    Public Enum FromBottomUnitsOfMeasure
        Inches
        Millimeters
        Pixels
    End Enum
    ''' <summary>
    ''' Location, rectangle and text points are kept in the high-resolution unit space set by res
    ''' below, not in screen pixels.
    ''' </summary>
    Private mLayoutID As Integer
    Private mCouponSettingID As Integer
    Private mItemType As LayoutItemTypes
    Private mLoc As Point
    Private mShow As Boolean = True
    Private mLabelText As String
    Private mDataText As String
    Private mLabelFont As Font
    Private mDataFont As Font
    Private mJustified As Justification
    Private mLineSpacing As Integer
    Private mFromBottom As Decimal
    Private mFromBottomUnits As FromBottomUnitsOfMeasure
    Private mRect As New Rectangle(0, 0, 0, 0)
    Private mLabelTextPoint As Point
    Private mDataTextPoint As Point
    ''' <summary>
    ''' f converts widths measured on the screen Graphics into the 300-unit space: 300 / 96 = 3.125,
    ''' so 100 measured units become about 312 layout units.
    ''' </summary>
    Private res As Integer = 300
    Private f As Decimal = res / 96
    ''' <summary>
    ''' Nothing shown here fills TextArray or Bmp; they are only carried through their properties.
    ''' </summary>
    Private mTextArray As New ArrayList
    Private mBmp As Bitmap
    Private mIncludeChild As Boolean = False

    ''' <summary>
    ''' Stub items are the Stub* members. AvailableWidth uses this test so stub and non-stub items
    ''' never limit each other's width, and both rectangle methods use it to lay stub items out on
    ''' one line.
    ''' </summary>
    Public Function IsStubItem() As Boolean
        Select Case mItemType
            Case LayoutItemTypes.StubAccountNum, LayoutItemTypes.StubAmount, LayoutItemTypes.StubAmountPaidLn, LayoutItemTypes.StubCheckNumLine, LayoutItemTypes.StubClientName, LayoutItemTypes.StubDueDate, LayoutItemTypes.StubSequenceNum
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Tuning values for AvailableWidth and FitFont. Point sizes apply to fonts; gutter, margin and
    ''' minimum width are in canvas units.
    ''' </summary>
    Private Const FIT_MIN_PTS As Single = 5.0F
    Private Const FIT_STEP_PTS As Single = 0.5F
    Private Const FIT_GUTTER As Integer = 30
    Private Const FIT_MARGIN As Integer = 30
    Private Const FIT_MIN_W As Integer = 300

    Public Property LayoutID As Integer
        Get
            Return mLayoutID
        End Get
        Set(value As Integer)
            mLayoutID = value
        End Set
    End Property
    Public Property CouponSettingID As Integer
        Get
            Return mCouponSettingID
        End Get
        Set(value As Integer)
            mCouponSettingID = value
        End Set
    End Property
    Public Property Location As Point
        Get
            Return mLoc
        End Get
        Set(value As Point)
            mLoc = value
        End Set
    End Property
    ''' <summary>
    ''' The Offset overloads shift only X, so the same item can be placed at a horizontal offset
    ''' without changing its stored position. Rectangle and the text points follow the same pattern.
    ''' </summary>
    Public ReadOnly Property Location(Offset As Integer) As Point
        Get
            Return New Point(mLoc.X + Offset, mLoc.Y)
        End Get
    End Property

    Public Property Rectangle As Rectangle
        Get
            Return mRect
        End Get
        Set(value As Rectangle)
            mRect = value
        End Set
    End Property
    Public ReadOnly Property Rectangle(Offset As Integer) As Rectangle
        Get
            Return New Rectangle(mRect.X + Offset, mRect.Y, mRect.Width, mRect.Height)
        End Get
    End Property
    Public Property Show() As Boolean
        Get
            Return mShow
        End Get
        Set(value As Boolean)
            mShow = value
        End Set
    End Property
    Public Property ItemType() As LayoutItemTypes
        Get
            Return mItemType
        End Get
        Set(value As LayoutItemTypes)
            mItemType = value
        End Set
    End Property
    Public Property LabelText() As String
        Get
            Dim s As String
            If mLabelText = "" Then
            End If
            s = mLabelText
            Return s
        End Get
        Set(value As String)
            mLabelText = value
        End Set
    End Property
    Public Property DataText() As String
        Get
            Return mDataText
        End Get
        Set(value As String)
            mDataText = value
        End Set
    End Property

    Public Property LabelFont() As Font
        Get
            Return mLabelFont
        End Get
        Set(value As Font)
            mLabelFont = value
        End Set
    End Property
    Public Property DataFont() As Font
        Get
            Return mDataFont
        End Get
        Set(value As Font)
            mDataFont = value
        End Set
    End Property
    Public Property Justified() As Justification
        Get
            Return mJustified
        End Get
        Set(value As Justification)
            mJustified = value
        End Set
    End Property
    Public Property LineSpacing() As Integer
        Get
            Return mLineSpacing
        End Get
        Set(value As Integer)
            mLineSpacing = value
        End Set
    End Property
    Public Property TextArray() As ArrayList
        Get
            Return mTextArray
        End Get
        Set(value As ArrayList)
            mTextArray = value
        End Set
    End Property
    Public Property Bmp() As Bitmap
        Get
            Return mBmp
        End Get
        Set(value As Bitmap)
            mBmp = value
        End Set
    End Property
    Public Property FromBottom() As Decimal
        Get
            Return mFromBottom
        End Get
        Set(value As Decimal)
            mFromBottom = value
            ' Changing the distance or its unit at once rewrites Location, and X is reset to 0 in
            ' the process.
            CalculateLocation()

        End Set
    End Property
    Public Property FromBottomUnits() As FromBottomUnitsOfMeasure
        Get
            Return mFromBottomUnits
        End Get
        Set(value As FromBottomUnitsOfMeasure)
            mFromBottomUnits = value
            CalculateLocation()
        End Set
    End Property
    Public Property IncludeChild() As Boolean
        Get
            Return mIncludeChild
        End Get
        Set(value As Boolean)
            mIncludeChild = value
        End Set
    End Property
    Public ReadOnly Property LabelTextPoint() As Point
        Get
            Return mLabelTextPoint
        End Get
    End Property
    Public ReadOnly Property DataTextPoint() As Point
        Get
            Return mDataTextPoint
        End Get
    End Property
    Public ReadOnly Property LabelTextPoint(Offset As Integer) As Point
        Get
            Return New Point(mLabelTextPoint.X + Offset, mLabelTextPoint.Y)
        End Get
    End Property
    Public ReadOnly Property DataTextPoint(Offset As Integer) As Point
        Get
            Return New Point(mDataTextPoint.X + Offset, mDataTextPoint.Y)
        End Get
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Columns are read through the null helpers with 0 as the default. Fonts are rebuilt from
    ''' stored name, size and style columns, and ItemType and Justified are cast straight from the
    ''' stored integers.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mLayoutID = iNull(dr("CouponLayoutID"), 0, True)
        mCouponSettingID = iNull(dr("CouponSettingID"), 0, True)
        mItemType = iNull(dr("ItemType"), 0, True)
        mLoc = New Point(iNull(dr("LocX"), 0, True), iNull(dr("LocY"), 0, True))
        mShow = bNull(dr("Show"), 0, True)
        mLabelText = sNull(dr("LabelText"), 0, True)
        mDataText = sNull(dr("DataText"), 0, True)
        mLabelFont = New Font(sNull(dr("LabelFontName"), 0, True).ToString, CSng(decNull(dr("LabelFontSize"), 0, True, Nothing)), CType(iNull(dr("LabelFontStyle"), 0, True), FontStyle))
        mDataFont = New Font(sNull(dr("DataFontName"), 0, True).ToString, CSng(decNull(dr("DataFontSize"), 0, True, Nothing)), CType(iNull(dr("DataFontStyle"), 0, True), FontStyle))
        mJustified = iNull(dr("Justified"), 0, True)
        mLineSpacing = iNull(dr("LineSpacing"), 0, True)
        mFromBottom = decNull(dr("FromBottom"), 0, True, Nothing)
        mFromBottomUnits = iNull(dr("FromBottomUnits"), 0, True)
        ' A blank ItemTag is written back into the caller's DataRow as "False" before parsing, so
        ' the row itself is changed by construction.
        If sNull(dr("ItemTag"), 0, True) = "" Then
            dr("ItemTag") = "False"
        End If

        ' ItemTag holds "TRUE" or blank when saved (see GetItemTagValue). Any value the helper
        ' reads as true turns on IncludeChild, which changes QR and address sizing.
        If bNull(sNull(dr("ItemTag"), 0, True), 0, True) Then
            mIncludeChild = True
        Else
            mIncludeChild = False
        End If

        ' The panel exists only to supply a Graphics for MeasureString. Both are disposed once
        ' measuring ends.
        Dim p As New Panel
        Dim g As Graphics
        g = p.CreateGraphics
        ' OCR lines are placed from their FromBottom distance and get no measured rectangle here.
        ' Every other type keeps its stored LocX/LocY and has its rectangle and text points
        ' computed.
        If mItemType = LayoutItemTypes.OCRLine Then
            CalculateLocation()
        Else
            CalculateRectangleHiRes(p, g)
        End If
        g.Dispose()
        p.Dispose()
        GCwrap.Collect()
    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim params As New ArrayList
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mLayoutID, "@CouponLayoutID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCouponSettingID, "@CouponSettingID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemType, "@ItemType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mLoc.X, "@LocX", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mLoc.Y, "@LocY", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mShow, "@Show", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mLabelText, "@LabelText", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mDataText, "@DataText", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mLabelFont.FontFamily.Name, "@LabelFontFamily", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Single, mLabelFont.Size, "@LabelFontSize", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mLabelFont.Style, "@LabelFontStyle", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDataFont.FontFamily.Name, "@DataFontFamily", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Single, mDataFont.Size, "@DataFontSize", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDataFont.Style, "@DataFontStyle", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mJustified, "@Justified", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mLineSpacing, "@LineSpacing", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Single, mFromBottom, "@FromBottom", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mFromBottomUnits, "@FromBottomUnits", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, GetItemTagValue(), "@ItemTag", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Dim p() As OleDb.OleDbParameter = params.ToArray(GetType(OleDb.OleDbParameter))
        Return p
    End Function

    ''' <summary>
    ''' Non-child items save an empty string. The constructor turns that blank back into "False" on
    ''' reload.
    ''' </summary>
    Private Function GetItemTagValue() As String
        Dim s As String = ""
        If mIncludeChild Then s = "TRUE"
        Return s
    End Function
    ''' <summary>
    ''' Text is measured on the screen Graphics and scaled by f into layout units, and the scaled
    ''' values feed the text points and the rectangle. Location stays unscaled because it is already
    ''' in layout units.
    ''' </summary>
    Public Sub CalculateRectangleHiRes(ByRef pnl As Panel, ByRef g As Graphics)
        Dim lw, dw As Single '' label width and data width
        Dim jl, jd As Integer
        Dim lh As Single
        If mLabelText <> "" Then
            ' A QR code with IncludeChild ignores its label entirely, so only the code's
            ' placeholder size sets the box.
            If ItemType = LayoutItemTypes.QRCode And IncludeChild = True Then
                lw = 0
                lh = 0
            Else
                lw = g.MeasureString(mLabelText, mLabelFont, 3000).Width
                lh = g.MeasureString(mLabelText, mLabelFont, 3000).Height
            End If
        Else
            lw = 0
            lh = 0
        End If
        Dim dhhh As Single
        If mDataText <> "" Then
            dw = g.MeasureString(mDataText, mDataFont, 3000).Width
            dhhh = g.MeasureString(mDataText, mDataFont, 3000).Height
        ElseIf ItemType = LayoutItemTypes.QRCode Then
            dw = IIf(mIncludeChild, 150, 75)
            dhhh = 75
        Else
            dw = 0
            dhhh = 0
        End If

        Dim W, H As Integer
        W = 0
        H = 0

        ' The wider of label and data sets the column. The narrower one is shifted inside it by
        ' justification. For example, label 100 and data 60, centred, puts data at X + (40 / 2) ×
        ' 3.125 = X + 62.5, about 62 after integer rounding.
        If lw >= dw Then
            jl = mLoc.X
            Select Case mJustified
                Case Justification.Left
                    jd = mLoc.X
                Case Justification.Center
                    jd = ((lw - dw) / 2) * f + mLoc.X
                Case Justification.Right
                    jd = mLoc.X + (lw - dw) * f
            End Select
        Else
            jd = mLoc.X
            Select Case mJustified
                Case Justification.Left
                    jl = mLoc.X
                Case Justification.Center
                    jl = ((dw - lw) / 2) * f + mLoc.X
                Case Justification.Right
                    jl = mLoc.X + (dw - lw) * f
            End Select
        End If
        mLabelTextPoint = New Point(jl, mLoc.Y)
        ' Data sits below the label by label height plus LineSpacing. Both are scaled, because
        ' LineSpacing is added before multiplying by f.
        mDataTextPoint = New Point(jd, mLoc.Y + (lh + mLineSpacing) * f)

        W = Math.Max(lw, dw)
        H = CInt(lh + mLineSpacing + dhhh)
        ' Address blocks with child content get 18 extra units of height before scaling.
        If (mItemType = LayoutItemTypes.MailingAddress Or mItemType = LayoutItemTypes.LotAddress) And mIncludeChild = True Then
            H += 18
        ElseIf IsStubItem() And mItemType <> LayoutItemTypes.StubClientName Then
            W = CInt((lw + dw))
            H = CInt(lh)
        End If

        mRect = New Rectangle(mLoc.X, mLoc.Y, CInt(W * f), CInt(H * f))
    End Sub
    ''' <summary>
    ''' This variant mirrors the high-resolution one but keeps everything in measured screen units,
    ''' with no f scaling. It has no QR placeholder and no QR label suppression, and it measures
    ''' widths against 850 and heights against 1000.
    ''' </summary>
    Public Sub CalculateRectangleLowRes(ByRef pnl As Panel, ByRef g As Graphics)
        Dim lw, dw As Single '' label width and data width
        Dim jl, jd As Integer
        Dim lh As Single
        If mLabelText <> "" Then
            lw = g.MeasureString(mLabelText, mLabelFont, 850).Width
            lh = g.MeasureString(mLabelText, mLabelFont, 1000).Height
        Else
            lw = 0
            lh = 0
        End If
        Dim dhhh As Single
        If mDataText <> "" Then
            dw = g.MeasureString(mDataText, mDataFont, 850).Width
            dhhh = g.MeasureString(mDataText, mDataFont, 1000).Height
        Else
            dw = 0
            dhhh = 0
        End If

        Dim W, H As Integer
        W = 0
        H = 0

        If lw >= dw Then
            jl = mLoc.X
            Select Case mJustified
                Case Justification.Left
                    jd = mLoc.X
                Case Justification.Center
                    jd = ((lw - dw) / 2) + mLoc.X
                Case Justification.Right
                    jd = mLoc.X + (lw - dw)
            End Select
        Else
            jd = mLoc.X
            Select Case mJustified
                Case Justification.Left
                    jl = mLoc.X
                Case Justification.Center
                    jl = ((dw - lw) / 2) + mLoc.X
                Case Justification.Right
                    jl = mLoc.X + (dw - lw)
            End Select
        End If
        mLabelTextPoint = New Point(jl, mLoc.Y)
        mDataTextPoint = New Point(jd, mLoc.Y + (lh + mLineSpacing))

        W = Math.Max(lw, dw)
        H = CInt(lh + mLineSpacing + dhhh)
        If (mItemType = LayoutItemTypes.MailingAddress Or mItemType = LayoutItemTypes.LotAddress) And mIncludeChild = True Then
            H += 18
        ElseIf IsStubItem() And mItemType <> LayoutItemTypes.StubClientName Then
            W = CInt((lw + dw))
            H = CInt(lh)
        End If

        mRect = New Rectangle(mLoc.X, mLoc.Y, W, H)
    End Sub

    ''' <summary>
    ''' This sets the rectangle directly and overrides any measured one until the next Calculate
    ''' call.
    ''' </summary>
    Public Sub SetRectangle(x As Integer, y As Integer, w As Integer, h As Integer)
        mRect = New Rectangle(x, y, w, h)
    End Sub

    ''' <summary>
    ''' The distance becomes a Y in 300-per-inch units: 1.5 inches gives 450, 10 millimetres gives
    ''' 11.811 × 10, about 118, and pixels are used as-is. A zero or negative distance leaves the
    ''' location at (0, 0).
    ''' </summary>
    Private Sub CalculateLocation()
        Dim x, y As Integer
        x = 0
        y = 0
        If mFromBottom > 0 Then
            Select Case mFromBottomUnits
                Case FromBottomUnitsOfMeasure.Inches
                    y = Convert.ToInt32(300 * mFromBottom)
                Case FromBottomUnitsOfMeasure.Millimeters
                    ' The Decimal product is converted to Integer implicitly here, not through
                    ' Convert.ToInt32.
                    y = (11.811 * mFromBottom)
                Case FromBottomUnitsOfMeasure.Pixels
                    y = Convert.ToInt32(mFromBottom)
            End Select
        End If
        mLoc = New Point(x, y)
    End Sub
    ''' <summary>
    ''' On a failed save the error is shown in a message box and also left in eMsg for the caller.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim p() As OleDb.OleDbParameter = LoadDBParams()
        If Not Globals.DT.ExecuteSP("SaveCouponLayoutItem", p, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' Only an item without an ID takes the output @NewID, so a first save assigns the ID and
        ' later saves keep it.
        If mLayoutID <= 0 Then
            mLayoutID = iNull(p(p.Length - 1).Value, 0, True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Computes how wide the text can be before crossing a sibling panel
    ''' that overlaps this item vertically and is positioned to the right.
    ''' If no siblings are in the way, returns the canvas width minus margins.
    ''' </summary>
    ''' <param name="items">All items on the canvas</param>
    ''' <param name="subject">The item being resized</param>
    ''' <param name="canvasW">Canvas width</param>
    ''' <returns>Available text width</returns>
    Public Shared Function AvailableWidth(items As ArrayList,
                                          subject As LayoutItem,
                                          canvasW As Integer) As Integer

        ' The margin comes off the canvas edge before any siblings are checked. With a 2550
        ' canvas, the right limit starts at 2520.
        Dim designCanvasW As Integer = canvasW
        Dim maxX As Integer = designCanvasW - FIT_MARGIN
        If items Is Nothing OrElse subject Is Nothing Then
            Return Math.Max(maxX, 0)
        End If

        ' The subject's vertical band runs from Y to Y plus its rectangle height. Math.Max keeps a
        ' zero-height rectangle one unit tall so it can still overlap.
        Dim subY As Integer = subject.Location.Y
        Dim subYH As Integer = subY + Math.Max(subject.Rectangle.Height, 1)

        ' Walk siblings -- find nearest panel in the same row to the right
        For Each li As LayoutItem In items
            ' Hidden items, OCR lines and the subject itself never limit the width.
            If li Is subject OrElse Not li.Show OrElse li.ItemType = LayoutItem.LayoutItemTypes.OCRLine Then Continue For
            ' Skip stub items if subject is stub, and vice versa
            If li.IsStubItem <> subject.IsStubItem Then Continue For

            ' Only siblings starting to the right and overlapping the band count. Example: subject
            ' at X 100, Y 500, height 60, and a sibling at X 1200, Y 520: the limit drops to 1200
            ' − 30 = 1170, so the width is 1070.
            If li.Location.X > subject.Location.X Then
                Dim liY As Integer = li.Location.Y
                Dim liYH As Integer = liY + Math.Max(li.Rectangle.Height, 1)
                If liY < subYH AndAlso liYH > subY Then
                    If li.Location.X - FIT_GUTTER < maxX Then
                        maxX = li.Location.X - FIT_GUTTER
                    End If
                End If
            End If
        Next

        Dim W As Integer = maxX - subject.Location.X
        ' When a close neighbour leaves under 300 units, the neighbour is ignored and the full
        ' canvas width is used instead. A sibling at X 350 would leave 220, so the result becomes
        ' 2550 − 30 − 100 = 2420.
        If W < FIT_MIN_W Then
            W = designCanvasW - FIT_MARGIN - subject.Location.X
        End If
        Return Math.Max(W, 0)
    End Function

    ''' <summary>
    ''' Returns the largest font, shrinking baseFont in FIT_STEP_PTS steps,
    ''' that fits txt into maxW.  Never goes below FIT_MIN_PTS.
    ''' A shrunken font is a NEW instance - caller owns it.
    ''' If baseFont already fits, baseFont itself is returned.
    ''' </summary>
    Public Shared Function FitFont(ByRef g As Graphics,
                                   txt As String,
                                   baseFont As Font,
                                   maxW As Integer) As Font

        ' Missing inputs, empty text or no room all return the base font unchanged, so callers can
        ' always compare the result with baseFont to decide whether to dispose it.
        If g Is Nothing OrElse baseFont Is Nothing OrElse txt Is Nothing Then
            Return baseFont
        End If

        If txt = "" OrElse maxW <= 0 Then
            Return baseFont
        End If

        ' Widest line - handles CR, LF and CRLF line breaks
        Dim maxLineW As Single = WidestLineWidth(g, txt, baseFont)
        If maxLineW <= maxW Then Return baseFont

        ' Shrink one step at a time until we fit or hit the minimum
        Dim sz As Single = baseFont.Size
        Dim result As Font = Nothing

        ' Starting at 12 pt, this tries 11.5, 11, 10.5 and so on, disposing each rejected
        ' candidate before the next. If even 5 pt is too wide, the 5 pt font is returned anyway.
        Do While sz > FIT_MIN_PTS
            sz -= FIT_STEP_PTS
            If sz < FIT_MIN_PTS Then sz = FIT_MIN_PTS

            If result IsNot Nothing Then result.Dispose()
            result = New Font(baseFont.FontFamily, sz, baseFont.Style)

            If WidestLineWidth(g, txt, result) <= maxW Then Exit Do
        Loop

        ' A base font already at or below 5 pt never enters the loop, so result stays Nothing and
        ' baseFont is returned even though it is too wide.
        Return If(result Is Nothing, baseFont, result)
    End Function

    ''' <summary>
    ''' Convenience wrapper: fits baseFont to maxW (via FitFont), then draws
    ''' txt at pt using DrawString.  A shrunken font is disposed here;
    ''' baseFont stays with the caller.
    ''' </summary>
    Public Shared Sub DrawTextFitted(ByRef g As Graphics,
                                      txt As String,
                                      baseFont As Font,
                                      pt As Point,
                                      maxW As Integer)
        If g Is Nothing OrElse baseFont Is Nothing OrElse txt Is Nothing Then Return

        ' The fit test is repeated here, so text that already fits is drawn unclipped at its
        ' point, with wrapping allowed.
        If txt = "" OrElse maxW <= 0 OrElse
           WidestLineWidth(g, txt, baseFont) <= maxW Then
            ' Free path: no shrink needed
            g.DrawString(txt, baseFont, Brushes.Black, pt)
            Return
        End If

        Dim f As Font = FitFont(g, txt, baseFont, maxW)
        ' NoWrap with ellipsis trimming clips text that is still too wide at the minimum size
        ' instead of letting it spill past maxW.
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Trimming = StringTrimming.EllipsisCharacter

        ' Box height from the text measured at the fitted font
        Dim lineH As Single = g.MeasureString(txt, f, New SizeF(CSng(maxW), 32767), sf).Height
        g.DrawString(txt, f, Brushes.Black,
                     New RectangleF(CSng(pt.X), CSng(pt.Y), CSng(maxW), lineH + 2), sf)
        sf.Dispose()
        ' Only a font created by FitFont is disposed here. The caller's base font is left alone.
        If f IsNot baseFont Then f.Dispose()
    End Sub

    ''' <summary>Returns the pixel width of the widest line in txt under fnt.</summary>
    Private Shared Function WidestLineWidth(ByRef g As Graphics,
                                             txt As String,
                                             fnt As Font) As Single
        Dim maxW As Single = 0
        ' CRLF and lone CR are normalised to LF so every line break style splits into the same
        ' lines. Empty lines are skipped and add no width.
        For Each line As String In txt.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
            If line <> "" Then
                Dim lw As Single = g.MeasureString(line, fnt).Width
                If lw > maxW Then maxW = lw
            End If
        Next
        Return maxW
    End Function
End Class
''' <summary>
''' Represents a single template entry with its Mail and Email flags.
''' </summary>
Public Class MailingMatrixItem
    Private mTemplateID As Integer
    Private mMail As Boolean
    Private mEmail As Boolean
    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property
    Public Property Mail As Boolean
        Get
            Return mMail
        End Get
        Set(value As Boolean)
            mMail = value
        End Set
    End Property
    Public Property Email As Boolean
        Get
            Return mEmail
        End Get
        Set(value As Boolean)
            mEmail = value
        End Set
    End Property
    Public Sub New()
    End Sub
    ''' <summary>Parse from CSV row: "TemplateID,isMail,isEmail"</summary>
    Public Sub New(str As String)
        ' Only a row with exactly three parts is used. Any other shape leaves ID 0 and both flags
        ' False. Values convert implicitly, so "12,True,False" gives 12, True and False, and a
        ' part that won't convert throws an InvalidCastException.
        Dim parts() As String = str.Split(",")
        If parts.Length = 3 Then
            mTemplateID = parts(0)
            mMail = parts(1)
            mEmail = parts(2)
        End If

    End Sub
End Class
