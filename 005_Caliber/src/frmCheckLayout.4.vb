' Renders a check layout as a bitmap, both for on-screen preview and for printing, using fixed
' text and pixel positions tuned by form controls and offset fields. DrawCheck chooses the canvas
' size, then draws each element in turn onto one Graphics object. It stores each element's bounds
' in a shared rect field and outlines the one equal to curRect. Near the end it calls DrawMICRLine
' on the same Graphics, then swaps the finished image into pbCheck. When bPrinting is true and
' chkQBStock is checked, the header, caption, second signature line and MICR line are skipped, and
' several fields shift downward.
Imports Common_Objects

Partial Public Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Procedures"
    ''' <summary>
    ''' Builds a new bitmap and draws every element in a fixed order. Order matters: the void-after
    ''' text reads rectAmountText, which is set earlier in the same call.
    ''' </summary>
    Private Sub DrawCheck(ByVal bPrinting As Boolean)
        ' Holds on to the previous bitmap so it can be disposed once the new one is shown. It is
        ' still the image in pbCheck at this point.
        Dim oldBmp As Image = bmpCheck
        ' - Sets up the dimensions of the canvas based on the selected check size
        If cboDimensions.SelectedIndex = 0 Then
            ' The canvas is 300 pixels per inch, so 8.5 x 3.5 inches gives 2550 x 1050. Index 1
            ' gives 2550 x 1100. SetResolution only changes the DPI metadata, not the pixel count.
            bmpCheck = New Bitmap(CInt(8.5 * 300), CInt(3.5 * 300))
            bmpCheck.SetResolution(res, res)
        ElseIf cboDimensions.SelectedIndex = 1 Then
            bmpCheck = New Bitmap(CInt(8.5 * 300), 1100)
            bmpCheck.SetResolution(res, res)
        End If

        ' With no size selected (index -1) no new bitmap is made, and drawing goes onto the
        ' existing bitmap. If none exists yet, nothing is drawn.
        If Not bmpCheck Is Nothing Then
            ' - Creates a graphics object so I can draw things
            Dim g As Graphics = Graphics.FromImage(bmpCheck)
            Dim curX As Integer
            Dim curY As Integer
            Dim lineSpacing As Integer = 42
            ' - For the taller check size, positions are shifted by 15 pixels
            Dim vertOffset As Integer = Math.Max(0, cboDimensions.SelectedIndex) * 15

            ' ** Clears the area
            g.FillRectangle(Brushes.White, New Rectangle(0, 0, bmpCheck.Width, bmpCheck.Height))

            ' *** Draws the top right display -- date, check #, logo, etc. ***
            '' -- Logo --
            curX = 600
            ' nudRATop is the vertical anchor for the whole name/phone/address block. Later lines
            ' in the block are placed relative to it.
            curY = nudRATop.Value

            ' Uses a non-short-circuit Or. The block is drawn for every preview, and when printing
            ' it is drawn only if chkQBStock is unchecked.
            If Not bPrinting Or Not chkQBStock.Checked Then
                If chkLogo.Checked Then
                    ' The logo's left edge is 75 pixels left of nudRALeft.
                    g.DrawImage(breLogo, nudRALeft.Value - 75, curY)
                    ' -- Right-align whatever's underneath the logo -- 
                    curX = 600 - (150 - Me.nudRALeft.Value)
                Else
                    curX = nudRALeft.Value
                End If

                '' -- Client's name, address, phone number --
                Dim maxWidth As Integer = Math.Max(Math.Max(g.MeasureString("Maple Grove Community Association", fntClientName, bmpCheck.Width).Width, g.MeasureString("480-555-0142", fntClientPhone, bmpCheck.Width).Width), g.MeasureString("100 Example Way", fntClientAddress, bmpCheck.Width).Width)
                ' All three start at curX. In the non-centred branch below, only tmpX is reset, so
                ' the second and third address lines stay at curX.
                Dim tmpX As Integer = curX
                Dim tmpX2 As Integer = curX
                Dim tmpX3 As Integer = curX

                ' -- Name --
                If chkName.Checked Then
                    If chkJustifyCenter.Checked Then
                        ' Centres each line inside the widest of the three measured strings. For
                        ' example, if maxWidth is 600 and this text is 300 wide, it starts 150
                        ' pixels right of curX.
                        tmpX = curX + ((maxWidth - g.MeasureString("Maple Grove Community Association", fntClientName, bmpCheck.Width).Width) / 2)
                    Else
                        tmpX = curX
                    End If

                    ' Each element's bounds are saved in a field. The curRect comparison that
                    ' follows depends on that field being current for this draw.
                    rectClientName = New Rectangle(tmpX, curY, g.MeasureString("Maple Grove Community Association", fntClientName, bmpCheck.Width).Width, g.MeasureString("Maple Grove Community Association", fntClientName, bmpCheck.Height).Height)
                    g.DrawString("Maple Grove Community Association", fntClientName, Brushes.Black, tmpX, curY)

                    ' Outlines the element whose rectangle equals curRect with a 4-pixel blue
                    ' border. This marks the selected element on the canvas.
                    If curRect = rectClientName Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectClientName.Left, rectClientName.Top, rectClientName.Width, rectClientName.Height)

                    ' For both index 0 and index 1 this works out to nudRATop + 55: 70 - 15 or 55
                    ' - 0. When the name is hidden, the phone is drawn at nudRATop itself.
                    curY = nudRATop.Value + (IIf(cboDimensions.SelectedIndex > 0, 70, 55)) - vertOffset
                End If

                '' -- Phone --
                If chkPhone.Checked Then
                    If chkJustifyCenter.Checked Then
                        tmpX = curX + ((maxWidth - g.MeasureString("480-555-0142", fntClientPhone, bmpCheck.Width).Width) / 2)
                    Else
                        tmpX = curX
                    End If

                    rectClientPhone = New Rectangle(tmpX, curY, g.MeasureString("480-555-0142", fntClientPhone, bmpCheck.Width).Width, g.MeasureString("480-555-0142", fntClientPhone, bmpCheck.Height).Height)
                    g.DrawString("480-555-0142", fntClientPhone, Brushes.Black, tmpX, curY)

                    If curRect = rectClientPhone Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectClientPhone.Left, rectClientPhone.Top, rectClientPhone.Width, rectClientPhone.Height)
                    ' Each following line moves down by the 42-pixel lineSpacing.
                    curY += lineSpacing
                End If

                '' ---- Address ----
                ' -- Line 1 --
                If chkJustifyCenter.Checked Then
                    ' Centring measures all three address lines, so each is centred on its own
                    ' width.
                    tmpX = curX + ((maxWidth - g.MeasureString("100 Example Way", fntClientAddress, bmpCheck.Width).Width) / 2)
                    tmpX2 = curX + ((maxWidth - g.MeasureString("Suite 200", fntClientAddress, bmpCheck.Width).Width) / 2)
                    tmpX3 = curX + ((maxWidth - g.MeasureString("Anytown, ST  00000-0000", fntClientAddress, bmpCheck.Width).Width) / 2)
                Else
                    tmpX = curX
                End If

                ' The height covers three lines. Each measured line height is trimmed by 4 pixels,
                ' then multiplied by 3.
                rectClientAddress = New Rectangle(tmpX, curY, g.MeasureString("100 Example Way", fntClientAddress, bmpCheck.Width).Width, (g.MeasureString("100 Example Way", fntClientAddress, bmpCheck.Height).Height - 4) * 3)

                g.DrawString("100 Example Way", fntClientAddress, Brushes.Black, tmpX, curY)
                g.DrawString("Suite 200", fntClientAddress, Brushes.Black, tmpX2, curY + lineSpacing)
                g.DrawString("Anytown, ST  00000-0000", fntClientAddress, Brushes.Black, tmpX3, curY + (2 * lineSpacing))

                If curRect = rectClientAddress Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectClientAddress.Left, rectClientAddress.Top, rectClientAddress.Width, rectClientAddress.Height)

                ' - Right column: Check # -- 
                curX = 1540
                ' Gives 75 for the short size and 60 for the tall size.
                curY = 75 - vertOffset

                g.DrawString("DalviTec", New Font("Arial", 7, FontStyle.Regular), Brushes.Black, curX, curY)
                g.DrawString("91-575/1221", New Font("Arial", 7, FontStyle.Regular), Brushes.Black, curX + 25, curY + (1 * lineSpacing))

                ' Right-aligns the check number against a 75-pixel right margin. The same width -
                ' 75 - textWidth formula is used for the date, amount and written amount.
                curX = bmpCheck.Width - 75 - g.MeasureString("001234", fntCheckNumber, bmpCheck.Width).Width
                rectCheckNumber = New Rectangle(curX, curY, g.MeasureString("001234", fntCheckNumber, bmpCheck.Width).Width, g.MeasureString("001234", fntCheckNumber, bmpCheck.Height).Height)
                g.DrawString("001234", fntCheckNumber, Brushes.DarkRed, curX, curY)

                If curRect = rectCheckNumber Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectCheckNumber.Left, rectCheckNumber.Top, rectCheckNumber.Width, rectCheckNumber.Height)
            End If

            ' - Drawin' the date -- 
            curY = IIf(cboDimensions.SelectedIndex > 0, 190, 245) - vertOffset + IIf(bPrinting And chkQBStock.Checked, 17, 0)
            ' The text is today's date in long form, so its width and therefore its x position
            ' change with the month name.
            curX = bmpCheck.Width - 75 - g.MeasureString(Format(Today, "MMMM dd, yyyy"), fntDate, bmpCheck.Width).Width
            rectDate = New Rectangle(curX, curY, g.MeasureString(Format(Today, "MMMM dd, yyyy"), fntDate, bmpCheck.Width).Width, g.MeasureString(Format(Today, "MMMM dd, yyyy"), fntDate, bmpCheck.Height).Height)
            g.DrawString(Format(Today, "MMMM dd, yyyy"), fntDate, Brushes.Black, curX, curY)

            If curRect = rectDate Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectDate.Left, rectDate.Top, rectDate.Width, rectDate.Height)

            ' *** Drawin' the addressee ***
            If Not bPrinting Or Not chkQBStock.Checked Then
                curX = 75
                ' The caption uses 385 for index 0 and 345 (330 + 15) for index 1. Here vertOffset
                ' is added, whereas the header subtracts it.
                curY = IIf(cboDimensions.SelectedIndex > 0, 330, 385) + vertOffset

                g.DrawString("PAY TO THE", New Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, curX, curY)
                g.DrawString("ORDER OF", New Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, curX, curY + (1 * lineSpacing))
            End If

            ' mAddresseeLeftRight shifts the payee right. mAddresseeUpDown is negated, so a
            ' positive value moves the payee up.
            curX = 380 + mAddresseeLeftRight
            curY = IIf(cboDimensions.SelectedIndex > 0, 330, 385) + vertOffset + (mAddresseeUpDown * -1)
            ' The width comes from whichever casing is drawn, but the height always comes from the
            ' mixed-case text.
            rectAddressee = New Rectangle(curX, curY, g.MeasureString(IIf(chkPayeeUpperCase.Checked, "ACME PLUMBING, L.L.C.", "Acme Plumbing, L.L.C."), fntAddressee, bmpCheck.Width).Width, g.MeasureString("Acme Plumbing, L.L.C.", fntAddressee, bmpCheck.Height).Height)
            g.DrawString(IIf(chkPayeeUpperCase.Checked, "ACME PLUMBING, L.L.C.", "Acme Plumbing, L.L.C."), fntAddressee, Brushes.Black, curX, curY)

            If curRect = rectAddressee Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectAddressee.Left, rectAddressee.Top, rectAddressee.Width, rectAddressee.Height)

            ' *** Drawin' the numeric amount of money ***
            curX = bmpCheck.Width - 75 - g.MeasureString("$4,123.98", fntAmount, bmpCheck.Width).Width
            ' Sits on the same baseline as the payee. It drops by 32 pixels when printing with
            ' chkQBStock checked.
            curY = IIf(cboDimensions.SelectedIndex > 0, 330, 385) + vertOffset + IIf(bPrinting And chkQBStock.Checked, 32, 0)
            rectAmount = New Rectangle(curX, curY, g.MeasureString("$4,123.98", fntAmount, bmpCheck.Width).Width, g.MeasureString("$4,123.98", fntAmount, bmpCheck.Height).Height)
            g.DrawString("$4,123.98", fntAmount, Brushes.Black, curX, curY)

            If curRect = rectAmount Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectAmount.Left, rectAmount.Top, rectAmount.Width, rectAmount.Height)

            ' *** Drawin' the written amount of money in words ***
            curY = IIf(cboDimensions.SelectedIndex > 0, 455, 510) + vertOffset + (mWrittenAmountUpDown * -1)
            ' When printing with chkQBStock checked, the DOLLARS suffix is dropped and the line is
            ' pulled 175 pixels further left. mWrittenAmountLeftRight is then added as a manual
            ' horizontal nudge.
            curX = bmpCheck.Width - 75 - IIf(bPrinting And chkQBStock.Checked, 175, 0) - g.MeasureString("FOUR THOUSAND ONE HUNDRED TWENTY THREE and 98/100 * * * * * * * * " & IIf(bPrinting And chkQBStock.Checked, "", "DOLLARS"), fntAmountText, bmpCheck.Width).Width + mWrittenAmountLeftRight
            rectAmountText = New Rectangle(curX, curY, g.MeasureString("FOUR THOUSAND ONE HUNDRED TWENTY THREE and 98/100 * * * * * * * * " & IIf(bPrinting And chkQBStock.Checked, "", "DOLLARS"), fntAmountText, bmpCheck.Width).Width, g.MeasureString("FOUR THOUSAND ONE HUNDRED TWENTY THREE and 98/100 * * * * * * * * " & IIf(bPrinting And chkQBStock.Checked, "", "DOLLARS"), fntAmountText, bmpCheck.Width).Height)
            g.DrawString("FOUR THOUSAND ONE HUNDRED TWENTY THREE and 98/100 * * * * * * * * " & IIf(bPrinting And chkQBStock.Checked, "", "DOLLARS"), fntAmountText, Brushes.Black, curX, curY)

            If curRect = rectAmountText Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectAmountText.Left, rectAmountText.Top, rectAmountText.Width, rectAmountText.Height)

            ' *** Drawin' the "Mail To" address ***
            If chkAddress.Checked Then
                ' The four mailing lines are 50 pixels apart, which is wider than lineSpacing.
                curX = 300
                curY = 600 + vertOffset
                ' The height covers four lines, each measured height minus 4.
                rectMailingAddress = New Rectangle(curX, curY, g.MeasureString("11234 N. McAllister St.", fntMailingAddress, bmpCheck.Width).Width, (g.MeasureString("11234 N. McAllister St.", fntMailingAddress, bmpCheck.Height).Height - 4) * 4)

                g.DrawString("Acme Plumbing, L.L.C.", fntMailingAddress, Brushes.Black, curX, curY)
                g.DrawString("11234 N. McAllister St.", fntMailingAddress, Brushes.Black, curX, curY + 50)
                g.DrawString("Suite 240", fntMailingAddress, Brushes.Black, curX, curY + 100)
                g.DrawString("Chandler, AZ  85123", fntMailingAddress, Brushes.Black, curX, curY + 150)

                If curRect = rectMailingAddress Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectMailingAddress.Left, rectMailingAddress.Top, rectMailingAddress.Width, rectMailingAddress.Height)
            End If

            ' *** Drawin' the Memo field ***
            curX = 75
            ' The memo is placed at 820 + vertOffset, plus 42 pixels when printing with chkQBStock
            ' checked.
            curY = 820 + vertOffset + IIf(bPrinting And chkQBStock.Checked, 42, 0)
            If chkMemo.Checked Then
                ' The prefix is seven spaces when printing or when chkQBStock is unchecked. MEMO:
                ' appears only in a preview with chkQBStock checked. The spaces keep the invoice
                ' text at the same x either way.
                rectMemo = New Rectangle(curX, curY, g.MeasureString(IIf(bPrinting Or Not chkQBStock.Checked, "       ", "MEMO:  ") & "Invoice# 1234-56789", fntMemo, bmpCheck.Width).Width, g.MeasureString(IIf(bPrinting Or Not chkQBStock.Checked, "       ", "MEMO:  ") & "Invoice# 1234-56789", fntMemo, bmpCheck.Height).Height)
                g.DrawString(IIf(bPrinting Or Not chkQBStock.Checked, "       ", "MEMO:  ") & "Invoice# 1234-56789", fntMemo, Brushes.Black, curX, curY)

                If curRect = rectMemo Then g.DrawRectangle(New Pen(Color.Blue, 4.0!), rectMemo.Left, rectMemo.Top, rectMemo.Width, rectMemo.Height)
            End If

            ' *** Draws the void after statement ***

            If chkVoidAfter.Checked Then
                Dim sVoidAfterText As String = "**Void After 90 Days**"

                ' An empty mVoidAfterText keeps the default wording.
                If mVoidAfterText <> "" Then
                    sVoidAfterText = mVoidAfterText
                End If

                Dim fnt As Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                ' Right-aligns the void text with the right edge of the written-amount rectangle
                ' from this same draw.
                curX = rectAmountText.Right - g.MeasureString(sVoidAfterText, fnt).Width
                curY = rectAmountText.Bottom + 4
                ' The final y is the bottom of the written amount plus 4, plus one lineSpacing
                ' (42).
                g.DrawString(sVoidAfterText, fnt, Brushes.Black, curX, curY + (1 * lineSpacing))
            End If
            ' *** Drawin' the upper signature ***
            curX = 1980
            ' Both signatures and the upper line drop by 75 pixels when printing with chkQBStock
            ' checked.
            curY = 565 + vertOffset + IIf(bPrinting And chkQBStock.Checked, 75, 0)
            If chkUpperSig.Checked Then g.DrawImage(sigjd, curX, curY)

            ' *** Drawin' the lower signature ***
            curX = 1800
            curY = 775 + vertOffset + IIf(bPrinting And chkQBStock.Checked, 75, 0)
            If chkLowerSig.Checked Then g.DrawImage(sigmw, curX, curY)

            ' *** Drawin' the top signature line under the upper signature ***
            curY = 710 + vertOffset + IIf(bPrinting And chkQBStock.Checked, 75, 0)
            ' Signature lines run from x = 1530 to the 75-pixel right margin.
            If chkUpperSigLine.Checked Then g.DrawLine(New Pen(Color.DarkGray, 3.0!), 1530, curY, bmpCheck.Width - 75, curY)

            ' *** Drawin' the second signature line and the MICR code stuff ***
            If Not bPrinting Or Not chkQBStock.Checked Then
                curY = 855 + vertOffset
                If chkLowerSigLine.Checked Then g.DrawLine(New Pen(Color.DarkGray, 3.0!), 1530, curY, bmpCheck.Width - 75, curY)

                ' *** Drawin' the MICR code stuff ***
                DrawMICRLine(g)
            End If

            ' *** Shows the calibration points ***
            If tsbShowCalibrationPoints.Checked Then
                Dim lineLengh As Integer = 40
                ' The marks sit 4.25 inches from the right edge and 3 inches from the bottom, at
                ' res pixels per inch. With res at 300 on the 2550 x 1050 canvas this is 2550 -
                ' 1275 + 14 = 1289, and 1050 - 900 = 150.
                Dim calibX As Integer = bmpCheck.Width - (4.25 * res) + 14
                Dim calibY As Integer = bmpCheck.Height - (3 * res)

                ' -- 4.25" mark --
                ' - Horizontal
                g.DrawLine(New Pen(Brushes.Blue, 2), calibX - lineLengh, calibY, calibX + lineLengh, calibY)

                ' - Vertical
                g.DrawLine(New Pen(Brushes.Blue, 2), calibX, calibY - lineLengh, calibX, calibY + lineLengh)

                ' - Label
                g.DrawString("4.25""", New Font("Arial", 6, FontStyle.Regular), Brushes.Blue, calibX + lineLengh + 10, calibY - 12)

                ' -- 3.0" mark -- 
                ' - Horizontal
                g.DrawLine(New Pen(Brushes.Blue, 2), calibX + lineLengh + 90, calibY, calibX + (3 * lineLengh) + 90, calibY)

                ' - Arrow-head -> 
                Dim p As Point = New Point(calibX + (3 * lineLengh) + 90, calibY)
                ' Draws a triangle whose tip is at p, with a base 20 pixels back and 20 pixels
                ' tall, so the horizontal line reads as an arrow.
                g.FillPolygon(Brushes.Blue, {p, New Point(p.X - 20, calibY - 10), New Point(p.X - 20, calibY + 10)})

                ' - Label
                g.DrawString("3.0""", New Font("Arial", 6, FontStyle.Regular), Brushes.Blue, calibX - 20, calibY + lineLengh + 10)

                ' -- 2.0" mark --
                ' - Vertical 
                g.DrawLine(New Pen(Brushes.Blue, 2), calibX, calibY + lineLengh + 50, calibX, calibY + (3 * lineLengh) + 50)

                ' - Arrow-head
                p = New Point(calibX, calibY + (3 * lineLengh) + 50)
                ' The same triangle, rotated to point down at the end of the vertical line.
                g.FillPolygon(Brushes.Blue, {p, New Point(calibX - 10, p.Y - 20), New Point(calibX + 10, p.Y - 20)})

            End If

            ' The Graphics object is released before the bitmap is handed to the picture box.
            g.Dispose()

            pbCheck.Image = bmpCheck
            ' The identity check stops the bitmap from being disposed when no new one was made
            ' (index -1), since it would still be the displayed image.
            If oldBmp IsNot Nothing AndAlso oldBmp IsNot bmpCheck Then oldBmp.Dispose()
            ' Repaints the three panels after the image changes.
            pnlTop.Refresh()
            pnlMiddle.Refresh()
            pnlBottom.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Draws the right-aligned MICR line along the bottom of bmpCheck using micrFont. It draws onto
    ''' the caller's Graphics and does not dispose it.
    ''' </summary>
    Private Sub DrawMICRLine(ByRef g As Graphics)
        ' - Constructs a string with chunks of MICR code in the correct location
        Dim showAmount As String = "C001234C A122105757A 000123456789C      B0000412398B"
        Dim noShowAmount As String = "C001234C A122105757A 000123456789C                  "
        Dim s As String = IIf(chkShowAmount.Checked, showAmount, noShowAmount)

        ' - Finds the starting point of the line for right alignment. The font should naturally space the characters
        '   so everything falls into place and we don't have to line them up manually.
        Dim spot As Integer = bmpCheck.Width - 94 - (s.Length * 38)
        ' The baseline is 110 pixels above the bottom: 940 for the short size and 990 for the tall
        ' size.
        Dim ht As Integer = bmpCheck.Height - 110

        g.DrawString(s, micrFont, Brushes.Black, spot, ht)

        ' - Strikes the line a second time, offset slightly, so it prints darker
        If (Not cboCheckSettings.SelectedItem Is Nothing AndAlso TypeOf cboCheckSettings.SelectedItem Is CheckSetting AndAlso DirectCast(cboCheckSettings.SelectedItem, CheckSetting).DoubleStrikeMICR) Then
            g.DrawString(s, micrFont, Brushes.Black, spot + 1, ht + 1)
        End If
    End Sub
#End Region

End Class
