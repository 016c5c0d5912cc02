''' <summary>
''' Renders a deposit slip into a 1050 x 2550 bitmap and prints three copies of it on a page through
''' a PrintDocument whose PrintPage handler is wired in the constructor. Callers first set the
''' account and routing numbers, batch, date, name, item list and grand totals through the
''' properties. They then either read DepositSlipBitmap or call PrintDoc; each PrintPage redraws the
''' slip from the current fields. DrawDepositSlip lays out the header lines, a ruled item grid and a
''' bottom band, places the MICR glyphs through DrawMICRLine and GetImageIndex, then turns the image
''' 180 degrees. Offsets from SetAdjustments or LoadPrinterSettings shift every printed copy.
''' </summary>
Public Class DepositSlipPrinting

    Private largeSize As New Size(2550, 1050)

    ''' <summary>
    ''' Dots per inch stamped on the slip bitmap and on each MICR glyph; at 304, the 2550-pixel side
    ''' measures about 8.39 inches.
    ''' </summary>
    Private res As Integer = 304

    ''' <summary>
    ''' Replaced by a new bitmap on every DrawDepositSlip call and Nothing until the first one, so
    ''' SetResolution needs a prior draw.
    ''' </summary>
    Private mBMPDepositSlip As System.Drawing.Bitmap
    Private doc As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Glyph source for the MICR line; GetImageIndex returns indices 0 to 14, so the list must hold
    ''' at least 15 images.
    ''' </summary>
    Private imgL As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Starts as Tahoma from the constructor, but DrawDepositSlip disposes it and makes Arial 9
    ''' before drawing, so header text is always Arial.
    ''' </summary>
    Private mFont As Drawing.Font
    Private mItemFont As Drawing.Font

    ''' <summary>
    ''' Offsets added to every copy's position in PrintPage, set directly by SetAdjustments or read
    ''' per printer by LoadPrinterSettings.
    ''' </summary>
    Private mUpDown As Integer = 0
    Private mLeftRight As Integer = 0
    Private mMicrSkew As Integer = 0

    Private mDepositRoutingNumber As String = ""
    Private mDepositAccountNumber As String = ""
    Private mBatchNumber As String = ""
    Private mClientLegalName As String = "BribeLia"
    ''' <summary>
    ''' Defaults to today when the caller never sets a date.
    ''' </summary>
    Private mDepositDate As Object = DateTime.Today
    Private mARListItems As System.Collections.ArrayList

    ''' <summary>
    ''' Index of the next item to draw; DrawDepositSlip resets it to 0 and advances it once per
    ''' drawn row.
    ''' </summary>
    Private mCurListItemIndex As Integer = 0
    ''' <summary>
    ''' Chooses between the grand-totals rows and two grey blank bands at the bottom of the slip.
    ''' </summary>
    Private mFinalPage As Boolean = False

    ''' <summary>
    ''' Printed only when mFinalPage is True, and taken as set by the caller rather than summed from
    ''' the drawn rows.
    ''' </summary>
    Private mGrandTotalAmount As Decimal = 0
    Private mGrandTotalCount As Integer = 0

    ''' <summary>
    ''' Hooking PrintPage here routes each PrintDoc call through doc_PrintPage.
    ''' </summary>
    Public Sub New(img As Windows.Forms.ImageList)
        mFont = New Drawing.Font("Tahoma", 8.25, FontStyle.Regular)
        imgL = img
        AddHandler doc.PrintPage, AddressOf doc_PrintPage
    End Sub

    Public Property DepositSlipItems As System.Collections.ArrayList
        Get
            ' Creates an empty list on first read, so callers can Add items through this property
            ' without assigning a list first.
            If (mARListItems Is Nothing) Then mARListItems = New System.Collections.ArrayList
            Return mARListItems
        End Get
        Set(value As System.Collections.ArrayList)
            mARListItems = value
        End Set
    End Property

    Public Property DepositRoutingNumber As String
        Get
            Return mDepositRoutingNumber
        End Get
        Set(value As String)
            mDepositRoutingNumber = value
        End Set
    End Property
    Public Property DepositAccountNumber As String
        Get
            Return mDepositAccountNumber
        End Get
        Set(value As String)
            mDepositAccountNumber = value
        End Set
    End Property

    Public Property FinalPage As Boolean
        Get
            Return mFinalPage
        End Get
        Set(value As Boolean)
            mFinalPage = value
        End Set
    End Property

    Public Property BatchNumber As String
        Get
            Return mBatchNumber
        End Get
        Set(value As String)
            mBatchNumber = value
            ' Left-pads with zeros to at least eight characters, so "123" becomes "00000123";
            ' longer values are kept whole.
            While mBatchNumber.Length < 8
                mBatchNumber = "0" & mBatchNumber
            End While
        End Set
    End Property

    Public Property ClientLegalName As String
        Get
            Return mClientLegalName
        End Get
        Set(value As String)
            mClientLegalName = value
        End Set
    End Property

    Public Property DepositDate As DateTime
        Get
            Return mDepositDate
        End Get
        Set(value As DateTime)
            mDepositDate = value
        End Set
    End Property

    ''' <summary>
    ''' The printer must be assigned before the offset lookup, because LoadPrinterSettings keys its
    ''' query on doc.PrinterSettings.PrinterName; with livePrinting False the current offsets stay.
    ''' </summary>
    Public Sub SetPrinter(ps As Drawing.Printing.PrinterSettings, livePrinting As Boolean)
        doc.PrinterSettings = ps
        If livePrinting = True Then LoadPrinterSettings()
    End Sub

    ''' <summary>
    ''' Sets both offsets directly; a later LoadPrinterSettings call replaces them with the stored
    ''' values.
    ''' </summary>
    Public Sub SetAdjustments(rl As Integer, ud As Integer)
        mLeftRight = rl
        mUpDown = ud
    End Sub

    Public Sub LoadPrinterSettings()
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim err As String = ""

        ' {0:d} writes the document-type enum as its integer value, and the printer name is
        ' appended through the null helper.
        sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, ", AlmeVo.Enums.PrinterSettingsDocTypes.DepositSlip) _
            & AlmeVo.xNullFunctions.sNull(doc.PrinterSettings.PrinterName, 1)
        ' On a failed query the user sees the error and the offsets keep their current values,
        ' since the reset below is skipped.
        If Not (Globals.DT.SelectFill(sSQL, "PS", ds, err)) Then
            MsgBox(err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Zeroing first means a printer with no stored row prints without offsets instead of
        ' keeping the previous printer's.
        mUpDown = 0
        mLeftRight = 0
        mMicrSkew = 0
        ' If several rows come back, the values of the last row are the ones kept.
        For Each myrow As DataRow In ds.Tables("PS").Rows
            mUpDown = AlmeVo.xNullFunctions.iNull(myrow("AdjUpDown"), 0)
            mLeftRight = AlmeVo.xNullFunctions.iNull(myrow("AdjRightLeft"), 0)
            mMicrSkew = AlmeVo.xNullFunctions.iNull(myrow("AdjMICRSkew"), 0)
        Next
    End Sub

    ''' <summary>
    ''' Redraws the slip at the current resolution and stamps three copies down one page, starting
    ''' 48 hundredths of an inch from the top.
    ''' </summary>
    Private Sub doc_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)

        Dim left As Integer = 0
        Dim top As Integer = 48

        'Draw 3 depost slips
        DrawDepositSlip(True)

        ' After this turn the image is 2550 x 1050 pixels. At 304 DPI that is about 345 hundredths
        ' of an inch tall, so the 351 step leaves a small gap between copies. Each copy is drawn
        ' at that size (its pixels at its resolution, in the page's hundredths of an inch). mUpDown moves the
        ' page X and mLeftRight moves the page Y because the slip lies sideways.
        mBMPDepositSlip.RotateFlip(RotateFlipType.Rotate90FlipNone)
        ' Width is 2550 * 100 / 304, about 839 hundredths of an inch; dividing by the bitmap's own
        ' resolution keeps each copy's physical size whatever the printer's DPI.
        Dim slipSize As New Drawing.SizeF(mBMPDepositSlip.Width * 100.0F / mBMPDepositSlip.HorizontalResolution, mBMPDepositSlip.Height * 100.0F / mBMPDepositSlip.VerticalResolution)
        e.Graphics.DrawImage(mBMPDepositSlip, New Drawing.RectangleF(New Drawing.PointF(left + mUpDown, top + mLeftRight), slipSize))
        ' The copies start at 48, 399 and 750, so the third ends near 1095 hundredths of an inch.
        top += 351
        e.Graphics.DrawImage(mBMPDepositSlip, New Drawing.RectangleF(New Drawing.PointF(left + mUpDown, top + mLeftRight), slipSize))
        top += 351
        e.Graphics.DrawImage(mBMPDepositSlip, New Drawing.RectangleF(New Drawing.PointF(left + mUpDown, top + mLeftRight), slipSize))
        left = 0
    End Sub

    ''' <summary>
    ''' Changes the DPI for later draws and restamps the bitmap already drawn; the Single is
    ''' converted to the Integer field, so 300.6 becomes 301.
    ''' </summary>
    Public Sub SetResolution(sres As Single)
        res = sres
        Me.mBMPDepositSlip.SetResolution(res, res)
    End Sub

    Public ReadOnly Property DepositSlipBitmap As System.Drawing.Bitmap
        Get
            ' Draws only on first access; later reads return the last drawn bitmap even if
            ' properties have changed since.
            If mBMPDepositSlip Is Nothing Then DrawDepositSlip(False)
            Return mBMPDepositSlip
        End Get
    End Property

    Public Sub PrintDoc()
        doc.Print()
    End Sub

    ''' <summary>
    ''' Builds a fresh bitmap in this order: header lines, grid box, MICR glyphs, column rules, item
    ''' rows, bottom band, then a 180-degree turn. Any error is shown in a message box instead of
    ''' thrown, and the Graphics is released in every case.
    ''' </summary>
    Public Sub DrawDepositSlip(bPrinting As Boolean)
        Dim h As Decimal
        Dim ts As Integer
        Dim g As Graphics = Nothing

        Try
            If mFont IsNot Nothing Then mFont.Dispose()
            mFont = New Drawing.Font("Arial", 9, FontStyle.Regular)
            ' Laid out portrait, 1050 wide by 2550 tall; PrintPage turns it 90 degrees so it
            ' prints 2550 wide.
            mBMPDepositSlip = New Drawing.Bitmap(1050, 2550)
            mBMPDepositSlip.SetResolution(res, res)

            If mBMPDepositSlip Is Nothing Then Exit Sub
            g = Graphics.FromImage(mBMPDepositSlip)

            Dim gridPen As New System.Drawing.Pen(Brushes.Black, 2)

            Dim x As Decimal = 80
            Dim y As Decimal = 60

            ' Line pitch is the measured font height plus 4 pixels, so header spacing follows the
            ' font and the bitmap's resolution.
            h = g.MeasureString("ABCDEFG", mFont).Height + 4

            Dim BoxWidth As Integer
            ' Two blank line pitches of top margin come before the first header line.
            y += (2 * h)

            g.DrawString("Entity: " & Me.mClientLegalName, mFont, Brushes.Black, x, y)

            y += h

            g.DrawString("Date: " & Me.mDepositDate.toshortDateString, mFont, Brushes.Black, x, y)

            y += h
            g.DrawString("Account # " & mDepositAccountNumber, mFont, Brushes.Black, x, y)

            y += h
            g.DrawString("Batch: " & mBatchNumber, mFont, Brushes.Black, x, y)

            y += h

            BoxWidth = 80
            Dim d2Width As Integer = 300
            Dim cnWidth As Integer = 200
            Dim AmtWidth As Integer = 300
            y += 8
            Dim dpHeight As Integer
            ' The grid ends 458 pixels above the bitmap's bottom edge, leaving room for the bottom
            ' band; the next assignments turn this height into the grid's absolute bottom Y used
            ' by the ruling and the item loop.
            dpHeight = Me.mBMPDepositSlip.Height - (y + 458)
            ' Columns total 80 + 300 + 200 + 300 = 880 pixels, so the grid spans x 80 to 960
            ' within the 1050-pixel width.
            g.DrawRectangle(gridPen, New Rectangle(x, y, BoxWidth + d2Width + cnWidth + AmtWidth, dpHeight))
            dpHeight = y + dpHeight
            Dim xLeftMargin As Integer = x
            Dim xRightMargin As Integer = x + BoxWidth + d2Width + cnWidth + AmtWidth

            DrawMICRLine(g, y)


            ' Draw the Line Items


            'draws top box with three sections
            x += BoxWidth
            ' Column dividers fall at x 160, 460, 660 and 960.
            g.DrawLine(gridPen, New Point(x, y), New Point(x, dpHeight))
            x += d2Width
            g.DrawLine(gridPen, New Point(x, y), New Point(x, dpHeight))
            x += cnWidth
            g.DrawLine(gridPen, New Point(x, y), New Point(x, dpHeight))
            x += AmtWidth
            g.DrawLine(gridPen, New Point(x, y), New Point(x, dpHeight))

            ' Row pitch in pixels; rules repeat every 52 pixels until they reach the grid bottom,
            ' and the first row holds the column headings.
            Dim curHeight As Decimal = 52
            Dim yStart As Integer = y
            y += curHeight
            While y < (dpHeight)
                g.DrawLine(gridPen, New Point(xLeftMargin, y), New Point(xRightMargin, y))
                y += curHeight
            End While


            If mItemFont IsNot Nothing Then mItemFont.Dispose()
            mItemFont = New Drawing.Font("Arial", 8, FontStyle.Regular)
            ' Text sits above a rule: each string is drawn ss.Height + 2 pixels above the current
            ' y, starting with the first rule at yStart + 52.
            y = yStart + curHeight
            x = xLeftMargin
            ts = 1
            ' Starting at 0 means each draw lists items from the first one.
            mCurListItemIndex = 0
            Dim s As String = "#"
            Dim ss = g.MeasureString(s, mItemFont)
            ' Centers the heading in its column as x + width/2 - textWidth/2; for "#" the column
            ' centre is 80 + 40 = 120.
            g.DrawString(s, mItemFont, Brushes.Black, New Point(x + BoxWidth / 2 - ss.Width / 2, y - ss.Height - 2))

            x += BoxWidth
            s = "Desc"
            ss = g.MeasureString(s, mItemFont)
            g.DrawString(s, mItemFont, Brushes.Black, New Point(x + d2Width / 2 - ss.Width / 2, y - ss.Height - 2))

            x += d2Width
            s = "Check #"
            ss = g.MeasureString(s, mItemFont)
            g.DrawString(s, mItemFont, Brushes.Black, New Point(x + cnWidth / 2 - ss.Width / 2, y - ss.Height - 2))

            x += cnWidth
            s = "Amount"
            ss = g.MeasureString(s, mItemFont)
            g.DrawString(s, mItemFont, Brushes.Black, New Point(x + AmtWidth / 2 - ss.Width / 2, y - ss.Height - 2))

            y += curHeight
            Dim tAmt As Decimal = 0
            Dim cnt As Integer = 0
            For i = mCurListItemIndex To mARListItems.Count - 1
                x = xLeftMargin
                ' Stops once the row would fall below the grid bottom; remaining items are not
                ' drawn on this slip.
                If y > (dpHeight) Then Exit For

                Dim depItem As DepositSlipItem = CType(mARListItems.Item(i), DepositSlipItem)

                s = ts.ToString
                ss = g.MeasureString(s, mItemFont)
                g.DrawString(s, mItemFont, Brushes.Black, New Point(x + BoxWidth / 2 - ss.Width / 2, y - ss.Height - 2))

                x += BoxWidth
                s = depItem.Description
                ss = g.MeasureString(s, mItemFont)

                ' Drops one trailing character at a time until the text fits the 300-pixel column,
                ' with no ellipsis added.
                If ss.Width > d2Width Then
                    While ss.Width > d2Width
                        s = s.Substring(0, s.Length - 1)
                        ss = g.MeasureString(s, mItemFont)
                    End While
                End If
                g.DrawString(s, mItemFont, Brushes.Black, New Point(x, y - ss.Height - 2))

                x += d2Width
                s = depItem.CheckNumber
                ss = g.MeasureString(s, mItemFont)

                ' Same trimming as the description, against the 200-pixel check-number column.
                If ss.Width > cnWidth Then
                    While ss.Width > cnWidth
                        s = s.Substring(0, s.Length - 1)
                        ss = g.MeasureString(s, mItemFont)
                    End While
                End If
                g.DrawString(s, mItemFont, Brushes.Black, New Point(x, y - ss.Height - 2))

                x += cnWidth

                ' Two decimals in the current regional format, right-aligned 16 pixels inside the
                ' grid's right edge; 1234.5 prints as 1,234.50 under US settings.
                s = FormatNumber(depItem.Amount, 2).ToString
                ss = g.MeasureString(s, mItemFont)
                g.DrawString(s, mItemFont, Brushes.Black, New Point((xRightMargin - 16) - ss.Width, y - ss.Height - 2))

                tAmt += depItem.Amount

                cnt += 1
                y += curHeight
                mCurListItemIndex += 1
                ts += 1
            Next

            'draws the bottom section of the depositslip
            y = dpHeight
            Dim fGtF As Drawing.Font
            ' The final page prints two bold rows, with the label at the left margin and the value
            ' flush right; the others fill the same two bands grey.
            If mFinalPage Then
                fGtF = New Drawing.Font("Arial", 11, FontStyle.Bold)
                ss = g.MeasureString("Total Items: ", fGtF)
                g.DrawString("Total Items: ", fGtF, Brushes.Black, New Point(xLeftMargin, y + 1))
                ss = g.MeasureString(GrandTotalCount.ToString, fGtF)
                g.DrawString(GrandTotalCount.ToString, fGtF, Brushes.Black, New Point(xRightMargin - ss.Width, y + 1))
                ' The box starts after the first two columns, at x 80 + 80 + 300 = 460, and spans
                ' the check and amount columns, 500 pixels wide.
                g.DrawRectangle(gridPen, New Rectangle(xLeftMargin + BoxWidth + d2Width, y, cnWidth + AmtWidth, ss.Height + 2))
                y += ss.Height + 2
                ss = g.MeasureString("Total Amount: ", fGtF)
                g.DrawString("Total Amount: ", fGtF, Brushes.Black, New Point(xLeftMargin, y + 1))
                ss = g.MeasureString(FormatNumber(GrandTotalAmount, 2).ToString, fGtF)
                g.DrawString(FormatNumber(GrandTotalAmount, 2).ToString, fGtF, Brushes.Black, New Point(xRightMargin - ss.Width, y + 1))
                g.DrawRectangle(gridPen, New Rectangle(xLeftMargin + BoxWidth + d2Width, y, cnWidth + AmtWidth, ss.Height + 2))

            Else
                fGtF = New Drawing.Font("Arial", 11, FontStyle.Bold)
                ss = g.MeasureString("Total Items: ", fGtF)
                ' Band height is taken from the bold font, so grey bands match the height of the
                ' totals rows on the final page.
                g.FillRectangle(Brushes.LightGray, New Rectangle(xLeftMargin, y, BoxWidth + d2Width + cnWidth + AmtWidth, ss.Height + 2))
                g.DrawRectangle(gridPen, New Rectangle(xLeftMargin, y, BoxWidth + d2Width + cnWidth + AmtWidth, ss.Height + 2))
                y += ss.Height + 2
                g.FillRectangle(Brushes.LightGray, New Rectangle(xLeftMargin, y, BoxWidth + d2Width + cnWidth + AmtWidth, ss.Height + 2))
                g.DrawRectangle(gridPen, New Rectangle(xLeftMargin, y, BoxWidth + d2Width + cnWidth + AmtWidth, ss.Height + 2))
            End If
            fGtF.Dispose()
            gridPen.Dispose()

            ' PrintPage adds its own 90-degree turn, giving 270 degrees in all; it redraws first,
            ' so the turns never stack across pages.
            mBMPDepositSlip.RotateFlip(RotateFlipType.Rotate180FlipNone)

        Catch ex As Exception
            ' The error is shown and swallowed, so the bitmap may be left partly drawn.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            If g IsNot Nothing Then g.Dispose()
        End Try

    End Sub

    Public Property GrandTotalAmount As Decimal
        Get
            Return mGrandTotalAmount
        End Get
        Set(value As Decimal)
            mGrandTotalAmount = value
        End Set
    End Property

    Public Property GrandTotalCount As Integer
        Get
            Return mGrandTotalCount
        End Get
        Set(value As Integer)
            mGrandTotalCount = value
        End Set
    End Property

    ''' <summary>
    ''' Draws the MICR string as a vertical column of image-list glyphs at x 24, centered on the
    ''' bitmap's height. When only one of routing or account is set, the other becomes nine zeros
    ''' and is written back to its field. When both are empty, the built-in string is used.
    ''' </summary>
    Private Sub DrawMICRLine(ByRef g As Graphics, ByVal yStart As Integer)
        ' Draw MICR Line
        Dim tString As String = "A463209944A 105695855902C"
        If Me.mDepositAccountNumber <> "" Or Me.mDepositRoutingNumber <> "" Then
            If Me.mDepositAccountNumber = "" Then mDepositAccountNumber = "000000000"
            If Me.mDepositRoutingNumber = "" Then mDepositRoutingNumber = "000000000"
            tString = "A" & Me.mDepositRoutingNumber & "A " & Me.mDepositAccountNumber & "C"
        End If

        Dim x As Integer = Me.mBMPDepositSlip.Width - 94
        Dim y As Integer = Me.mBMPDepositSlip.Height - 110
        x = 24
        y = yStart
        ' With the 25-character built-in string and height 2550, y starts at 1275 - 475 = 800;
        ' each glyph moves down 38 before drawing, so glyphs land from 838 to 1750.
        y = mBMPDepositSlip.Height / 2
        y -= 38 * tString.Length / 2

        For i = 0 To tString.Length - 1
            Dim sindex As Integer = GetImageIndex(tString.Substring(i, 1))

            y += 38
            ' Each glyph is copied, given the slip's DPI so DrawImage does not rescale it, and
            ' turned 90 degrees to match the sideways layout.
            Using srcImage As Image = imgL.Images(sindex)
                Dim mImage38x38 As New Bitmap(srcImage)
                mImage38x38.SetResolution(Me.res, Me.res)
                mImage38x38.RotateFlip(RotateFlipType.Rotate90FlipNone)
                g.DrawImage(mImage38x38, x, y)
                mImage38x38.Dispose()
            End Using
        Next

    End Sub

    ''' <summary>
    ''' Digits map to indices 0-9, A-D to 10-13 and a space to 14; any other character leaves retVal
    ''' at 0 and draws the zero glyph.
    ''' </summary>
    Private Function GetImageIndex(ByVal str As String) As Integer
        Dim retVal As Integer
        Select Case str
            Case "0"
                retVal = CType(str, Integer)
            Case "1"
                retVal = CType(str, Integer)
            Case "2"
                retVal = CType(str, Integer)
            Case "3"
                retVal = CType(str, Integer)
            Case "4"
                retVal = CType(str, Integer)
            Case "5"
                retVal = CType(str, Integer)
            Case "6"
                retVal = CType(str, Integer)
            Case "7"
                retVal = CType(str, Integer)
            Case "8"
                retVal = CType(str, Integer)
            Case "9"
                retVal = CType(str, Integer)
            Case "A"
                retVal = 10
            Case "B"
                retVal = 11
            Case "C"
                retVal = 12
            Case "D"
                retVal = 13
            Case " "
                retVal = 14
        End Select

        Return retVal
    End Function

End Class

''' <summary>
''' Holds one row of the slip: description, check number and amount, read by DrawDepositSlip from
''' the DepositSlipItems list.
''' </summary>
Public Class DepositSlipItem
    Public Sub New()

    End Sub
    Public Sub New(sDesc As String, sCheckNum As String, dAmount As Decimal)

        mDesc = sDesc
        mCheckNum = sCheckNum
        mAmount = dAmount
    End Sub
    Private mDesc As String = ""
    Public Property Description As String
        Get
            Return mDesc
        End Get
        Set(value As String)
            mDesc = value
        End Set
    End Property

    Private mCheckNum As String = ""
    Public Property CheckNumber As String
        Get
            Return mCheckNum
        End Get
        Set(value As String)
            mCheckNum = value
        End Set
    End Property

    Private mAmount As Decimal = 0
    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property

End Class
