''' <summary>
''' Shows delinquency fees as a checklist panel. Setting Fees sizes the panel and records one
''' checkbox rectangle per fee. Paint draws each row's checked or unchecked bitmap with the fee name
''' and amount. A click inside a checkbox rectangle toggles that fee's Selected flag and raises
''' ItemCheckChanged. Fees must be set before the panel paints or is clicked, because both loops
''' read the lists it fills.
''' </summary>
Public Class DelinquencyFeePopup
    Inherits Panel

    Public Event ItemCheckChanged()
    Private mARFees As ArrayList
    Private mARCheckRects As ArrayList
    Private mItemHeight As Integer = 18
    Private mChecked As Bitmap
    Private mUnChecked As Bitmap
    Private mFont As New Font("Tahoma", 8.25, FontStyle.Regular)
    Public Sub New(ByVal bChecked As Bitmap, ByVal bUnchecked As Bitmap)
        mChecked = bChecked
        mUnChecked = bUnchecked
    End Sub

    Public Property Fees() As ArrayList
        Get
            Return mARFees
        End Get
        Set(ByVal Value As ArrayList)
            mARFees = Value
            mARCheckRects = New ArrayList
            'Autoheight for the amount of fees
            Dim iHeight As Integer = mARFees.Count * mItemHeight + 2
            ' For example, 3 fees give 3 * 18 + 2 = 56 pixels.
            Me.Height = iHeight

            'Autowidth for the longest phrase
            Dim iWidth As Integer = 0
            ' The 1x1 bitmap exists only to supply a Graphics for measuring text before the panel
            ' is shown.
            Dim bmp As New Bitmap(1, 1)
            Dim g As Graphics = System.Drawing.Graphics.FromImage(bmp)

            Dim fee As PostableDelinquencyFee
            Dim iY As Integer = 2
            For Each fee In mARFees
                ' The extra 20 matches the x offset where Paint draws the text.
                iWidth = Math.Max(iWidth, g.MeasureString(fee.FeeTypeName & " " & FormatCurrency(fee.FeeAmount, 2), mFont).Width + 20)
                ' Rectangles are added in fee order, so index i here matches fee i in the click
                ' handler.
                mARCheckRects.Add(New Rectangle(2, iY, mChecked.Width, mChecked.Height))
                iY += mItemHeight
            Next
            g.Dispose()
            bmp.Dispose()
            Me.Width = iWidth
        End Set
    End Property

    Private Sub DelinquencyFeePopup_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Dim i As Integer
        For i = 0 To mARCheckRects.Count - 1
            ' Only the checkbox image area toggles a fee; clicks on the text do nothing.
            If CType(mARCheckRects(i), Rectangle).Contains(e.X, e.Y) Then
                'Toggle
                CType(mARFees(i), PostableDelinquencyFee).Selected = Not CType(mARFees(i), PostableDelinquencyFee).Selected
                Me.Invalidate(mARCheckRects(i))
                RaiseEvent ItemCheckChanged()
                ' Update repaints the invalidated checkbox at once.
                Me.Update()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub DelinquencyFeePopup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.FillRectangle(Brushes.LightGoldenrodYellow, Me.ClientRectangle)

        ' The minus 1 keeps the right and bottom border lines inside the client area.
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1))
        Dim fee As PostableDelinquencyFee
        Dim iY As Integer = 2
        For Each fee In mARFees
            If fee.Selected Then
                e.Graphics.DrawImage(mChecked, New Point(2, iY))
            Else
                e.Graphics.DrawImage(mUnChecked, New Point(2, iY))
            End If
            'Draw text
            e.Graphics.DrawString(fee.FeeTypeName & " " & FormatCurrency(fee.FeeAmount, 2), mFont, Brushes.Black, 20, iY)
            iY += mItemHeight
        Next
    End Sub
End Class
