' Shows how an AR transaction's amount was paid down over time, on a horizontal timeline running
' from its posting date to today. LoadData reads the applied-payment rows from a stored procedure
' and folds them into one DateItems per distinct date, each carrying a running open balance.
' SetObjectStates maps those dates to pixel positions and groups them into coloured TimeSpanObject
' segments by how much was still open. The panel's paint handler draws the segments, dots and
' rotated labels, and it records each label's hit rectangle. The right-click handler uses those
' rectangles to open a detail dialog and pass a chosen transaction ID back through
' SelectedARTRansaction.
Imports DevExpress.Utils
Imports SharedObjects
Imports Common_Objects
Imports AlmeVo
Imports ThemeTools
Imports Caliber.Functions
Imports Caliber.Globals

Public Class FrmApplicationTimeline
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' One drawn segment of the timeline between two dates, coloured by its AppStates; StartPoint
    ''' and EndPoint are its pixel ends, recomputed by SetObjectStates whenever the panel is
    ''' resized.
    ''' </summary>
    Private Class TimeSpanObject
        ''' <summary>
        ''' How much of the transaction was open over a segment: the whole amount, part of it, or
        ''' none of it.
        ''' </summary>
        Public Enum AppStates
            Unapplied = 0
            PartialApplied = 1
            FullyApplied = 2
        End Enum

        Private mStartPoint As Point
        Private mEndPoint As Point
        Private mStartDate As Date
        Private mEndDate As Date
        Private mAppState As AppStates
        Public Property StartDate() As Date
            Get
                Return mStartDate
            End Get
            Set(value As Date)
                mStartDate = value
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return mEndDate
            End Get
            Set(value As Date)
                mEndDate = value
            End Set
        End Property


        Public Property Appstate() As AppStates
            Get
                Return mAppState
            End Get
            Set(value As AppStates)
                mAppState = value
            End Set
        End Property

        Public Property StartPoint() As Point
            Get
                Return mStartPoint
            End Get
            Set(value As Point)
                mStartPoint = value
            End Set
        End Property

        Public Property EndPoint() As Point
            Get
                Return mEndPoint
            End Get
            Set(value As Point)
                mEndPoint = value
            End Set
        End Property


    End Class

    ''' <summary>
    ''' One point on the timeline per distinct date, holding the net amount applied that day, the
    ''' balance left open after it, and the source rows that make up that net amount.
    ''' </summary>
    Private Class DateItems
        Implements IComparable
        Private mDate As Date
        Private mAppliedAmount As Decimal
        Private mOpenAmount As Decimal
        Private mARAppliedItems As ArrayList
        Private mARReversedItems As ArrayList
        Private mTimeLinePoint As Point
        ''' <summary>
        ''' Hit area of this date's label, set only while painting, so right-clicks only find
        ''' anything after the first paint.
        ''' </summary>
        Private mRect As Rectangle
        ''' <summary>
        ''' Zero doubles as "not yet computed" for the lazy total below.
        ''' </summary>
        Private mTotalReversed As Decimal = 0

        Public Property MyRectangle() As Rectangle
            Get
                Return mRect
            End Get
            Set(value As Rectangle)
                mRect = value
            End Set
        End Property


        Public Property TimelineDate As Date
            Get
                Return mDate
            End Get
            Set(value As Date)
                mDate = value
            End Set
        End Property

        Public Property TimelinePoint() As Point
            Get
                Return mTimeLinePoint
            End Get
            Set(value As Point)
                mTimeLinePoint = value
            End Set
        End Property
        Public Property AppliedAmount() As Decimal
            Get
                Return mAppliedAmount
            End Get
            Set(value As Decimal)
                mAppliedAmount = value
            End Set
        End Property

        Public Property OpenAmount() As Decimal
            Get
                Return mOpenAmount
            End Get
            Set(value As Decimal)
                mOpenAmount = value
            End Set
        End Property

        Public ReadOnly Property AppliedItems() As ArrayList
            Get
                If mARAppliedItems Is Nothing Then
                    mARAppliedItems = New ArrayList
                End If
                Return mARAppliedItems
            End Get
        End Property

        Public ReadOnly Property ReversedItems() As ArrayList
            Get
                If mARReversedItems Is Nothing Then
                    mARReversedItems = New ArrayList
                End If
                Return mARReversedItems
            End Get
        End Property
        ''' <summary>
        ''' Sum of the absolute amounts of the rows reversed on this date. It is cached on first
        ''' read, but a total that really is zero is summed again on every read.
        ''' </summary>
        Public ReadOnly Property TotalReversed As Decimal
            Get
                If mTotalReversed = 0 Then
                    For Each ard As DataRow In ReversedItems
                        mTotalReversed += Math.Abs(xNullFunctions.decNull(ard("Amount")))
                    Next
                End If
                Return mTotalReversed
            End Get
        End Property
        ''' <summary>
        ''' Orders items by TimelineDate; the CType throws if obj is not a DateItems.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Return Date.Compare(TimelineDate, CType(obj, DateItems).TimelineDate)
        End Function
    End Class

    ''' <summary>
    ''' Left end of the timeline, set to the transaction's posting date in the constructor.
    ''' </summary>
    Private mStartDate As DateTime
    ''' <summary>
    ''' Right end of the timeline, fixed to today when the form is created.
    ''' </summary>
    Private mEndDate As Date = Date.Today
    ''' <summary>
    ''' Horizontal pixels per day between the two ends, set by SetObjectStates.
    ''' </summary>
    Private mDayIncrement As Decimal = 0
    Private mStartPoint As Point
    Private mEndPoint As Point
    Private mART As ARTransaction
    Private mFont As Font
    Private bFont As Font
    ''' <summary>
    ''' Distinct dates (posting date, today, application and reversal dates) sorted ascending; one
    ''' DateItems is built per entry.
    ''' </summary>
    Private mArImportantDates As ArrayList
    ''' <summary>
    ''' DateItems in date order. It stays Nothing if loading fails, and both painting and span
    ''' building check for that.
    ''' </summary>
    Private mARDateItems As ArrayList
    ''' <summary>
    ''' Coloured segments rebuilt from mARDateItems by SetObjectStates.
    ''' </summary>
    Private mTimeSpans As New ArrayList

    ''' <summary>
    ''' Transaction ID picked in the detail dialog; zero until a pick is confirmed.
    ''' </summary>
    Private mSelectedARTID As Integer = 0
    ''' <summary>
    ''' LoadData must run before SetObjectStates, because the span and point layout is built from
    ''' the loaded date items.
    ''' </summary>
    Public Sub New(art As ARTransaction, wid As Integer, loc As Point)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon
        ' The form is made 40 pixels narrower than the given width and moved 40 pixels left of the
        ' given location.
        Width = wid - 40
        Location = New Point(loc.X - 40, loc.Y)
        mART = art
        mStartDate = art.PostingDate


        mFont = New Font("calibri", 11.0)
        ' Bold copy of the label font, used for open balances and for sizing hit rectangles.
        bFont = New Font(mFont.FontFamily, mFont.Size, FontStyle.Bold)
        LoadData()
        SetObjectStates()

    End Sub
    ''' <summary>
    ''' Builds mARDateItems from the stored procedure's rows. A date item's net applied amount is
    ''' the sum of rows applied that day, minus the rows reversed that day. For example, with an
    ''' amount of 100, 60 applied on day 5 and reversed on day 10: day 5 has applied 60, open 40,
    ''' and day 10 has applied -60, open 100.
    ''' </summary>
    Private Sub LoadData()
        Try
            Dim parms() As OleDb.OleDbParameter = New ArrayList From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mART.ID, "@ARTransactionID")
            }.ToArray(GetType(OleDb.OleDbParameter))

            Dim ds As New DataSet
            Dim strError As String = ""
            ' On failure the error is shown and mARDateItems is left Nothing, so the panel draws
            ' only its white background.
            If DT.ExecuteSPFill("[GetAppliedPaymentsTimeline]", parms, "AP", ds, strError) = False Then
                MsgBox(strError, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            ' Posting date and today are always included so the timeline has both ends even with
            ' no payments.
            mArImportantDates = New ArrayList
            mArImportantDates.Add(mART.PostingDate)
            mArImportantDates.Add(Date.Today)
            For Each dr As DataRow In ds.Tables("AP").Rows
                ' Contains keeps each date only once, so repeated application dates collapse into
                ' one item.
                If Not mArImportantDates.Contains(xNullFunctions.dNull(dr("ApplicationDate"))) Then
                    mArImportantDates.Add(xNullFunctions.dNull(dr("ApplicationDate")))
                End If
                ' Reversed rows add their reversal date as a separate point, where their amount is
                ' taken back off.
                If xNullFunctions.bNull(dr("Reversed")) Then
                    If Not mArImportantDates.Contains(xNullFunctions.dNull(dr("ReversalDate"))) Then
                        mArImportantDates.Add(xNullFunctions.dNull(dr("ReversalDate")))
                    End If
                End If
            Next
            ' Sorting is needed because the running open balance below depends on processing dates
            ' in order.
            mArImportantDates.Sort()
            mARDateItems = New ArrayList
            ' The balance is tracked as a positive figure whatever the sign of the transaction
            ' amount.
            Dim openamount As Decimal = Math.Abs(mART.Amount)
            For Each d As Date In mArImportantDates
                Dim di As New DateItems
                di.TimelineDate = d
                ' Starts from the balance carried from the previous date, before this date's net
                ' applied amount is taken off.
                di.OpenAmount = openamount

                For Each apr As DataRow In ds.Tables("AP").Select("ApplicationDate = '" & d & "'")
                    di.AppliedAmount += xNullFunctions.decNull(apr("Amount"))
                    di.AppliedItems.Add(apr)
                Next
                ' A reversed row counts twice: as applied on its ApplicationDate and as subtracted
                ' here on its ReversalDate.
                For Each rev As DataRow In ds.Tables("AP").Select("Reversed = 1 AND ReversalDate = '" & d & "'")
                    di.AppliedAmount -= xNullFunctions.decNull(rev("Amount"))
                    di.ReversedItems.Add(rev)
                Next
                di.OpenAmount -= di.AppliedAmount
                ' Carries this date's closing balance forward so the next date starts from it.
                openamount -= di.AppliedAmount
                mARDateItems.Add(di)
            Next
        Catch exAll As Exception
            ' Any exception also leaves mARDateItems in whatever state it reached, which may be
            ' Nothing or partially filled.
            MsgBox(exAll.Message, MsgBoxStyle.Information, gBrandName)

        End Try
    End Sub

    ''' <summary>
    ''' Draws text rotated about its own origin and then moved to (x, y). At 270 degrees the text
    ''' runs upward from the point, with its top edge toward the left.
    ''' </summary>
    Private Sub DrawRotatedTextAt(gr As Graphics, angle As Decimal, txt As String, x As Integer, y As Integer, fnt As Font, br As Brush, ByRef di As DateItems)
        ' Reset the Graphics object's transformation matrix.
        gr.ResetTransform()

        ' Rotate.
        gr.RotateTransform(angle)

        ' Translate to the desired position. Be sure to append the
        ' rotation so it doesn't get lost.
        gr.TranslateTransform(x, y, Drawing2D.MatrixOrder.Append)

        ' Draw the text at the origin.
        gr.DrawString(txt, fnt, br, 0, 0)

        ' Reset the Graphics object's transformation matrix.
        gr.ResetTransform()
    End Sub

    ''' <summary>
    ''' Set only when the user confirms a transaction in the detail dialog; the form then closes
    ''' with DialogResult.Yes for the caller to read this value.
    ''' </summary>
    Public Property SelectedARTRansaction As Integer
        Get
            Return mSelectedARTID
        End Get
        Set(value As Integer)
            mSelectedARTID = value
        End Set
    End Property

    Private Sub FrmARTRansactionDetail_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' On a right click, every date whose label rectangle contains the click opens a detail dialog
    ''' listing both its applied and its reversed rows.
    ''' </summary>
    Private Sub pnlTimeline_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlTimeline.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            For Each di As DateItems In mARDateItems
                If di.MyRectangle.Contains(e.X, e.Y) Then
                    Dim barts As New ArrayList
                    For Each apr As DataRow In di.AppliedItems
                        barts.Add(apr)
                    Next
                    For Each apr As DataRow In di.ReversedItems
                        barts.Add(apr)
                    Next
                    Dim frm As New FrmARTRansactionDetail(barts)
                    If frm.ShowDialog = DialogResult.OK Then
                        mSelectedARTID = frm.SelectedARTransactionID
                        ' Setting DialogResult closes this form and tells the caller a transaction
                        ' was chosen.
                        DialogResult = DialogResult.Yes
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws segments first and then dots and labels on top of them. Exceptions are swallowed so a
    ''' bad paint leaves a partial drawing instead of an error.
    ''' </summary>
    Private Sub pnlTimeline_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTimeline.Paint
        Try
            e.Graphics.FillRectangle(Brushes.White, pnlTimeline.ClientRectangle)
            If mARDateItems Is Nothing Then Exit Sub
            Dim mypen As New Pen(Brushes.Red, 2)

            Dim s As SizeF = e.Graphics.MeasureString("ABC", mFont)
            ' Half a text line's height; subtracting it from X centres the rotated label over the
            ' dot.
            Dim lendelta As Decimal = s.Height / 2
            For Each ts As TimeSpanObject In mTimeSpans
                ' Pens.Black is a shared system pen and must not be disposed, which is why only
                ' the pens created here are disposed.
                Dim p As Pen = Pens.Black
                Select Case ts.Appstate
                    Case TimeSpanObject.AppStates.FullyApplied
                        p = New Pen(Brushes.DarkGreen, 3)
                    Case TimeSpanObject.AppStates.PartialApplied
                        p = New Pen(Brushes.DarkRed, 3)
                    Case TimeSpanObject.AppStates.Unapplied
                        p = New Pen(Brushes.Black, 1)
                End Select
                e.Graphics.DrawLine(p, ts.StartPoint, ts.EndPoint)
                If p IsNot Pens.Black Then p.Dispose()
            Next


            For Each di As DateItems In mARDateItems
                ' A 6×6 dot centred on the date's position.
                e.Graphics.FillEllipse(Brushes.Red, di.TimelinePoint.X - 3, di.TimelinePoint.Y - 3, 6, 6)
                e.Graphics.DrawEllipse(Pens.DarkRed, di.TimelinePoint.X - 3, di.TimelinePoint.Y - 3, 6, 6)

                ' If the date's reversals cancel or exceed its applications, only the reversed
                ' total is shown, in red. If reversals and positive applications are both present,
                ' both figures are shown; otherwise only the applied figure is shown.
                If di.TotalReversed > 0 And di.AppliedAmount <= 0 Then
                    DrawRotatedTextAt(e.Graphics, 270, " - " & di.TimelineDate.ToShortDateString & ", Reversed: " & FormatCurrency(di.TotalReversed), di.TimelinePoint.X - lendelta, di.TimelinePoint.Y, mFont, Brushes.Red, di)
                ElseIf di.TotalReversed > 0 And di.AppliedAmount <> 0 Then
                    DrawRotatedTextAt(e.Graphics, 270, " - " & di.TimelineDate.ToShortDateString & ", Applied: " & FormatCurrency(di.AppliedAmount) & ", Reversed: " & FormatCurrency(di.TotalReversed), di.TimelinePoint.X - lendelta, di.TimelinePoint.Y, mFont, Brushes.Black, di)
                Else
                    DrawRotatedTextAt(e.Graphics, 270, " - " & di.TimelineDate.ToShortDateString & ", Applied: " & FormatCurrency(di.AppliedAmount), di.TimelinePoint.X - lendelta, di.TimelinePoint.Y, mFont, Brushes.Black, di)
                End If
                Dim s1 As SizeF = e.Graphics.MeasureString(FormatCurrency(di.OpenAmount), bFont)
                ' The open balance runs upward below the line, starting its width plus 12 pixels
                ' under the dot so its end sits 12 pixels below the timeline.
                DrawRotatedTextAt(e.Graphics, 270, FormatCurrency(di.OpenAmount), di.TimelinePoint.X - s1.Height / 2, di.TimelinePoint.Y + s1.Width + 12, bFont, Brushes.Black, di)
                ' Measured from the longest possible label in bold, so the hit rectangle covers
                ' any of the three label variants above.
                s1 = e.Graphics.MeasureString(di.TimelineDate.ToShortDateString & ", Applied: " & FormatCurrency(di.AppliedAmount) & ", Reversed: " & FormatCurrency(di.TotalReversed), bFont)
                ' The rectangle stands upright above the dot, matching where the upward-running
                ' label was drawn.
                di.MyRectangle = New Rectangle(di.TimelinePoint.X - s1.Height / 2, di.TimelinePoint.Y - s1.Width, s1.Height, s1.Width)
            Next
            mypen.Dispose()
        Catch exAll As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Positions are pixel-based, so every resize rebuilds spans and points from the panel's new
    ''' size.
    ''' </summary>
    Private Sub pnlTimeline_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTimeline.Resize
        SetObjectStates()
    End Sub

    Private Sub SetObjectStates()
        If mART IsNot Nothing Then

            ' The timeline sits two thirds of the way down the panel, with 12-pixel margins at
            ' each side.
            mStartPoint = New Point(12, pnlTimeline.Height * 0.6666666666666666)
            mEndPoint = New Point(pnlTimeline.Width - 12, mStartPoint.Y)

            ' Math.Max keeps the divisor at least 1 when the posting date is today. For example, a
            ' 612-pixel panel gives 588 pixels, and 30 days between the ends give 19.6 pixels per
            ' day.
            mDayIncrement = (mEndPoint.X - mStartPoint.X) / Math.Max(1L, DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, mStartDate, mEndDate))


            If mARDateItems IsNot Nothing Then
                mTimeSpans = New ArrayList
                ' The first span always starts at the posting date as Unapplied.
                Dim ts As New TimeSpanObject
                ts.StartDate = mART.PostingDate
                ts.Appstate = TimeSpanObject.AppStates.Unapplied
                ' A span is closed at a date only when that date's open balance moves into a
                ' different state, and the new span takes its state from that balance. With amount
                ' 100 and open balances of 100, 40, 100 and 100, the spans are Unapplied,
                ' PartialApplied, then Unapplied through today.
                For Each di As DateItems In mARDateItems
                    Select Case ts.Appstate
                        Case TimeSpanObject.AppStates.FullyApplied
                            ' Any remaining balance ends a fully applied span.
                            If di.OpenAmount <> 0 Then
                                ts.EndDate = di.TimelineDate
                                mTimeSpans.Add(ts)
                                ts = New TimeSpanObject
                                ts.StartDate = di.TimelineDate
                                If di.OpenAmount = 0 Then
                                    ts.Appstate = TimeSpanObject.AppStates.FullyApplied
                                ElseIf di.OpenAmount = Math.Abs(mART.Amount) Then
                                    ts.Appstate = TimeSpanObject.AppStates.Unapplied
                                Else
                                    ts.Appstate = TimeSpanObject.AppStates.PartialApplied
                                End If
                            End If
                        Case TimeSpanObject.AppStates.PartialApplied
                            ' A partial span ends when the balance reaches zero or returns to the
                            ' full amount.
                            If di.OpenAmount = 0 Or di.OpenAmount = Math.Abs(mART.Amount) Then
                                ts.EndDate = di.TimelineDate
                                mTimeSpans.Add(ts)
                                ts = New TimeSpanObject
                                ts.StartDate = di.TimelineDate
                                If di.OpenAmount = 0 Then
                                    ts.Appstate = TimeSpanObject.AppStates.FullyApplied
                                ElseIf di.OpenAmount = Math.Abs(mART.Amount) Then
                                    ts.Appstate = TimeSpanObject.AppStates.Unapplied
                                Else
                                    ts.Appstate = TimeSpanObject.AppStates.PartialApplied
                                End If
                            End If
                        Case TimeSpanObject.AppStates.Unapplied
                            ' An unapplied span ends as soon as the balance differs from the full
                            ' amount.
                            If di.OpenAmount = 0 Or di.OpenAmount <> Math.Abs(mART.Amount) Then
                                ts.EndDate = di.TimelineDate
                                mTimeSpans.Add(ts)
                                ts = New TimeSpanObject
                                ts.StartDate = di.TimelineDate
                                If di.OpenAmount = 0 Then
                                    ts.Appstate = TimeSpanObject.AppStates.FullyApplied
                                ElseIf di.OpenAmount = Math.Abs(mART.Amount) Then
                                    ts.Appstate = TimeSpanObject.AppStates.Unapplied
                                Else
                                    ts.Appstate = TimeSpanObject.AppStates.PartialApplied
                                End If
                            End If
                    End Select


                    ' X is the number of days from the posting date times pixels per day,
                    ' converted to whole pixels.
                    di.TimelinePoint = New Point(mStartPoint.X + Math.Abs(DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, di.TimelineDate, mStartDate)) * mDayIncrement, mStartPoint.Y)
                Next
                If ts IsNot Nothing Then
                    ' The span still open after the last date runs to the right end of the
                    ' timeline.
                    ts.EndDate = mEndDate
                    mTimeSpans.Add(ts)
                End If
            End If

            ' This loop also runs when no data was loaded, in which case it repositions whatever
            ' spans are already in the list.
            For Each ts As TimeSpanObject In mTimeSpans
                ts.StartPoint = New Point(mStartPoint.X + Math.Abs(DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, ts.StartDate, mStartDate)) * mDayIncrement, mStartPoint.Y)
                ts.EndPoint = New Point(mStartPoint.X + Math.Abs(DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, ts.EndDate, mStartDate)) * mDayIncrement, mStartPoint.Y)
            Next
        End If
    End Sub

End Class
