' Draws one reconciliation entry as a boxed card on a Graphics surface. SizeRectangle measures the
' cleared date, amount and check number labels to set the card's size at the origin. Paint fills
' and outlines that rectangle and writes the same labels in two rows, so ReconItem must be set
' before either call and any repositioning of Rec belongs between them. When the entry is matched,
' Paint also draws a red circled X in the lower-right corner and records its bounds in XRect.
Imports Common_Objects

Public Class RecItem
    Public Enum MatchTypes
        Matched
        Unmatched
    End Enum

    Private mFont As New Font("tahoma", 8.25, FontStyle.Regular)
    Private mBrush As Brush = Brushes.Black
    Private mBackColorBrush As Brush = Brushes.AliceBlue

    Private mSelected As Boolean = False
    Private mRec As Rectangle

    Private mType As MatchTypes = MatchTypes.Unmatched
    Private mGLTransactionID As Integer = 0
    Private mBankRecItemID As Integer = 0
    Private mRecItem As AutoRecItem

    ''' <summary>
    ''' The getter creates an empty list whenever the field is Nothing, even after the setter
    ''' assigns Nothing, so reads never return Nothing.
    ''' </summary>
    Private mPotentialGLIDs As ArrayList = Nothing
    ''' <summary>
    ''' Stays empty until a matched Paint and keeps its last bounds if MatchType later becomes
    ''' Unmatched, since only the matched branch of Paint assigns it.
    ''' </summary>
    Private mXRect As Rectangle = Rectangle.Empty

    Public Property ReconItem As AutoRecItem
        Get
            Return mRecItem
        End Get
        Set(ByVal value As AutoRecItem)
            mRecItem = value
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property

    Public Property MatchType As MatchTypes
        Get
            Return mType
        End Get
        Set(ByVal value As MatchTypes)
            mType = value
        End Set
    End Property

    Public Property GLID As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal value As Integer)
            mGLTransactionID = value
        End Set
    End Property

    Public Property PotentialGLIDs As ArrayList
        Get
            If mPotentialGLIDs Is Nothing Then
                mPotentialGLIDs = New ArrayList()
            End If

            Return mPotentialGLIDs
        End Get
        Set(ByVal value As ArrayList)
            mPotentialGLIDs = value
        End Set
    End Property

    Public Property BankRecItemID As Integer
        Get
            Return mBankRecItemID
        End Get
        Set(ByVal value As Integer)
            mBankRecItemID = value
        End Set
    End Property

    Public Property Rec As Rectangle
        Get
            Return mRec
        End Get
        Set(value As Rectangle)
            mRec = value
        End Set
    End Property

    Public Property XRect As Rectangle
        Get
            Return mXRect
        End Get
        Set(value As Rectangle)
            mXRect = value
        End Set
    End Property

    Public Property BackColorBrush As Brush
        Get
            Return mBackColorBrush
        End Get
        Set(value As Brush)
            mBackColorBrush = value
        End Set
    End Property

    ''' <summary>
    ''' Any exception is swallowed, so with no ReconItem the background and outline are drawn but no
    ''' text appears.
    ''' </summary>
    Public Function Paint(ByVal g As Graphics) As Boolean
        Dim lX As Integer
        Dim lY As Integer
        Dim lBackBrush As Brush
        Dim lForeBrush As Brush
        Dim lPen As Pen

        Try
            lForeBrush = mBrush

            ' Text starts 2 pixels in from the left edge and 4 pixels down from the top.
            lX = mRec.Left + 2
            lY = mRec.Top + 4

            If mSelected = True Then
                lBackBrush = Brushes.DarkBlue
                lForeBrush = Brushes.WhiteSmoke
                lPen = Pens.WhiteSmoke
            Else
                lBackBrush = mBackColorBrush
                lForeBrush = mBrush
                lPen = Pens.Black
            End If

            g.FillRectangle(lBackBrush, mRec)
            ' Shrinking by one pixel keeps the outline inside the filled area, because
            ' DrawRectangle covers width plus one and height plus one pixels.
            g.DrawRectangle(lPen, New Rectangle(mRec.X, mRec.Y, mRec.Width - 1, mRec.Height - 1))

            Dim lSize As SizeF = g.MeasureString("Cleared Date: " & mRecItem.ClearedDate.ToShortDateString(), mFont)
            g.DrawString("Cleared Date: " & mRecItem.ClearedDate.ToShortDateString(), mFont, lForeBrush, New Rectangle(lX, lY, lSize.Width + 2, lSize.Height))

            ' The amount follows the cleared date on the same row, 2 pixels after the measured
            ' date text.
            lX += (lSize.Width + 2)

            lSize = g.MeasureString("Amount: " & Functions.FormatCurrency(mRecItem.CheckAmount, 2, , , , "$"), mFont)
            g.DrawString("Amount: " & Functions.FormatCurrency(mRecItem.CheckAmount, 2, , , , "$"), mFont, lForeBrush, New Rectangle(lX, lY, lSize.Width + 2, lSize.Height))

            ' The check number starts a second row at the left inset, dropped by the height of the
            ' amount text.
            lX = mRec.Left + 2
            lY = lY + lSize.Height

            lSize = g.MeasureString("Check #: " & mRecItem.CheckNumber, mFont)
            g.DrawString("Check #: " & mRecItem.CheckNumber, mFont, lForeBrush, New Rectangle(lX, lY, lSize.Width + 2, lSize.Height))

            lX += lSize.Width + 2

            If mType = MatchTypes.Matched Then
                ' A 14-pixel circle offset 20 pixels from the right and bottom edges, so Rec
                ' (0,0,200,40) gives XRect (180,20,14,14).
                mXRect = New Rectangle(mRec.X + mRec.Width - 20, mRec.Y + mRec.Height - 20, 14, 14)
                g.FillEllipse(Brushes.Red, mXRect)
                Using lXPen As New Pen(Brushes.White, 2.0)
                    ' Both diagonals are inset 2 pixels from the circle's bounds to form the X.
                    g.DrawLine(lXPen, New Point(mXRect.Left + 2, mXRect.Top + 2), New Point(mXRect.Right - 2, mXRect.Bottom - 2))
                    g.DrawLine(lXPen, New Point(mXRect.Right - 2, mXRect.Top + 2), New Point(mXRect.Left + 2, mXRect.Bottom - 2))
                End Using
                ' The circle's outline is white on the dark blue selected background and navy
                ' otherwise.
                g.DrawEllipse(IIf(mSelected, Pens.White, Pens.Navy), mXRect)
            End If
        Catch ex As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' Width is the wider of the first row (date plus amount, each with 2 pixels) and the check
    ''' text plus 2, then 8 more; dates 100 and amount 80 give 184, a 60-pixel check keeps 184,
    ''' final 192.
    ''' </summary>
    Public Sub SizeRectangle(ByVal g As Graphics)
        Try
            Dim lWidth As Integer = 0
            Dim lHeight As Integer = 0
            Dim lSize As SizeF = g.MeasureString("Cleared Date: " & mRecItem.ClearedDate.ToShortDateString(), mFont)
            lWidth += (lSize.Width + 2)
            lHeight = lSize.Height

            lSize = g.MeasureString("Amount: " & Functions.FormatCurrency(mRecItem.CheckAmount, 2, , , , "$"), mFont)

            lWidth += (lSize.Width + 2)
            ' Height counts only the date and amount text, plus 8 pixels, matching the two rows
            ' Paint draws.
            lHeight = lHeight + lSize.Height

            lSize = g.MeasureString("Check #: " & mRecItem.CheckNumber, mFont)
            lWidth = Math.Max(lSize.Width + 2, lWidth)

            lWidth += 8

            ' Placed at the origin, so Rec must be moved after sizing and before painting.
            mRec = New Rectangle(0, 0, lWidth, lHeight + 8)
        Catch ex As System.Exception
        End Try
    End Sub
End Class
