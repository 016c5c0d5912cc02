' Renders an on-screen preview of a payment coupon, runs test prints of it and stores per-printer
' position offsets. DrawCoupon builds a new bitmap sized to the chosen coupon dimension and draws
' each ticked item from its layout item. It shrinks address blocks to fit the room beside them,
' positions the OCR line from the bottom edge, and then swaps the bitmap into pbCoupon. The
' up/down and right/left spinners are shared state: selecting a printer loads them from the
' database and redraws the preview. The test print then applies them and the save button writes
' them back. The test print route depends on the selected printer entry: a PDF export of the
' preview bitmap, an RTF template render, or the normal print dialog.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO
Imports Caliber.Common_Objects
Imports Caliber.Common_Objects.LayoutItem
Imports CaliberPrinting
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Partial Public Class frmCouponLayout
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"

#End Region

#Region "Draw Coupon"

    ''' <summary>
    ''' Builds the coupon preview in a fresh bitmap and leaves it in both bmpCoupon and pbCoupon;
    ''' btnTest reads bmpCoupon after calling this with True. A new Bitmap starts fully transparent,
    ''' so bTestPDF adds a white fill to give the exported image an opaque background, while the
    ''' on-screen preview is drawn without it.
    ''' </summary>
    Private Sub DrawCoupon(Optional bTestPDF As Boolean = False)

        ' Without a size there is nothing to size the bitmap from, so the previous preview stays
        ' as it is.
        If cboCoupDimensions.SelectedItem Is Nothing Then Exit Sub


        Dim nCouponWidth As Integer
        Dim nCouponHeight As Integer
        ' Passed to every LabelTextPoint and DataTextPoint call below; it stays 0, so every item
        ' is drawn at its first stored position.
        Dim nSelectedLayout As Integer = 0
        ' Only these three sizes set a width and height; any other ID leaves both at zero for the
        ' Bitmap constructor.
        Select Case CType(CType(cboCoupDimensions.SelectedItem, ComboObj).ID, Enums.CouponSizes)
            Case Enums.CouponSizes.SmallCoupon
                nCouponWidth = mSmallSize.Width
                nCouponHeight = mSmallSize.Height
            Case Enums.CouponSizes.LargeCoupon
                nCouponWidth = mLargeSize.Width
                nCouponHeight = mLargeSize.Height
            Case Enums.CouponSizes.SmallCouponWithStub
                nCouponWidth = mSmallWithStubSize.Width
                nCouponHeight = mSmallWithStubSize.Height
        End Select


        ' The old image is kept until pbCoupon points at the new one, so the picture box never
        ' holds a disposed image.
        Dim bmpOld As Image = bmpCoupon
        bmpCoupon = New Bitmap(nCouponWidth, nCouponHeight)
        ' Text drawn on this bitmap in point-sized fonts is scaled by this resolution, so the
        ' preview's text size follows res rather than the screen's DPI.
        bmpCoupon.SetResolution(res, res)
        Dim g As Graphics = Graphics.FromImage(bmpCoupon)
        Dim f_Small As New Font("Arial", 9, FontStyle.Regular)
        Dim f_Header As New Font("Arial", 7, FontStyle.Regular)
        Dim f_Large As New Font("Arial", 10, FontStyle.Regular)
        Dim oCR As New Font("OCRA", 11.5, FontStyle.Regular)

        If bTestPDF Then
            g.FillRectangle(Brushes.White, New RectangleF(0, 0, bmpCoupon.Width, bmpCoupon.Height))
        End If

        ' Each block draws only when its box is ticked and its layout item exists; label and data
        ' are separate strings at their own points, so either can move without the other.
        If chkSequenceNumber.Checked And liSequenceNumber IsNot Nothing Then
            g.DrawString(liSequenceNumber.LabelText, liSequenceNumber.LabelFont, Brushes.Black, liSequenceNumber.LabelTextPoint(nSelectedLayout))
            g.DrawString(liSequenceNumber.DataText, liSequenceNumber.DataFont, Brushes.Black, liSequenceNumber.DataTextPoint(nSelectedLayout))
        End If
        If chkAccountNumber.Checked And liAccountNumber IsNot Nothing Then
            g.DrawString(liAccountNumber.LabelText, liAccountNumber.LabelFont, Brushes.Black, liAccountNumber.LabelTextPoint(nSelectedLayout))
            g.DrawString(liAccountNumber.DataText, liAccountNumber.DataFont, Brushes.Black, liAccountNumber.DataTextPoint(nSelectedLayout))
        End If
        If chkLockboxAccountNumber.Checked And liLockboxAccountNumber IsNot Nothing Then
            g.DrawString(liLockboxAccountNumber.LabelText, liLockboxAccountNumber.LabelFont, Brushes.Black, liLockboxAccountNumber.LabelTextPoint(nSelectedLayout))
            g.DrawString(liLockboxAccountNumber.DataText, liLockboxAccountNumber.DataFont, Brushes.Black, liLockboxAccountNumber.DataTextPoint(nSelectedLayout))
        End If
        If chkDueDate.Checked And liDueDate IsNot Nothing Then
            g.DrawString(liDueDate.LabelText, liDueDate.LabelFont, Brushes.Black, liDueDate.LabelTextPoint(nSelectedLayout))
            g.DrawString(liDueDate.DataText, liDueDate.DataFont, Brushes.Black, liDueDate.DataTextPoint(nSelectedLayout))
        End If
        If chkAmountDue.Checked And liAmountDue IsNot Nothing Then
            g.DrawString(liAmountDue.LabelText, liAmountDue.LabelFont, Brushes.Black, liAmountDue.LabelTextPoint(nSelectedLayout))
            g.DrawString(liAmountDue.DataText, liAmountDue.DataFont, Brushes.Black, liAmountDue.DataTextPoint(nSelectedLayout))
        End If
        If chkMakeCheckPayableTo.Checked And liMakeCheckPayableTo IsNot Nothing Then
            g.DrawString(liMakeCheckPayableTo.LabelText, liMakeCheckPayableTo.LabelFont, Brushes.Black, liMakeCheckPayableTo.LabelTextPoint(nSelectedLayout))
            g.DrawString(liMakeCheckPayableTo.DataText, liMakeCheckPayableTo.DataFont, Brushes.Black, liMakeCheckPayableTo.DataTextPoint(nSelectedLayout))
        End If
        If chkLateDate.Checked And liLateDate IsNot Nothing Then
            g.DrawString(liLateDate.LabelText, liLateDate.LabelFont, Brushes.Black, liLateDate.LabelTextPoint(nSelectedLayout))
            g.DrawString(liLateDate.DataText, liLateDate.DataFont, Brushes.Black, liLateDate.DataTextPoint(nSelectedLayout))
        End If
        If chkLateAmount.Checked And liLateAmount IsNot Nothing Then
            g.DrawString(liLateAmount.LabelText, liLateAmount.LabelFont, Brushes.Black, liLateAmount.LabelTextPoint(nSelectedLayout))
            g.DrawString(liLateAmount.DataText, liLateAmount.DataFont, Brushes.Black, liLateAmount.DataTextPoint(nSelectedLayout))
        End If
        If chkARCCheck21.Checked And liARCCheck21 IsNot Nothing Then
            g.DrawString(liARCCheck21.LabelText, liARCCheck21.LabelFont, Brushes.Black, liARCCheck21.LabelTextPoint(nSelectedLayout))
            g.DrawString(liARCCheck21.DataText, liARCCheck21.DataFont, Brushes.Black, liARCCheck21.DataTextPoint(nSelectedLayout))
        End If

        If chkRemitAddress.Checked And liLockboxAddr IsNot Nothing Then
            g.DrawString(liLockboxAddr.LabelText, liLockboxAddr.LabelFont, Brushes.Black, liLockboxAddr.LabelTextPoint(nSelectedLayout))
            g.DrawString(liLockboxAddr.DataText, liLockboxAddr.DataFont, Brushes.Black, liLockboxAddr.DataTextPoint(nSelectedLayout))
        End If
        ' Read once for AvailableWidth; when no coupon is loaded it is Nothing and address blocks
        ' get the room up to the coupon's right edge.
        Dim aLayoutItems As ArrayList = If(curCoupon Is Nothing, Nothing, curCoupon.LayoutItems)
        If chkUnitAddress.Checked And liUnitAddress IsNot Nothing Then
            ' Ticking the include-owner box prepends a fixed sample owner name as an extra first
            ' line, so the preview shows the space the block takes with a name.
            Dim s = CStr(IIf(chkUnitIncludeOwnerName.Checked, "Joe Blow" & vbCrLf & liUnitAddress.DataText, liUnitAddress.DataText))
            g.DrawString(liUnitAddress.LabelText, liUnitAddress.LabelFont, Brushes.Black, liUnitAddress.LabelTextPoint(nSelectedLayout))
            ' Unlike the plain items, address data goes through DrawTextFitted, so a long line
            ' shrinks to end before the next item on its right.
            DrawTextFitted(g, s, liUnitAddress.DataFont, liUnitAddress.DataTextPoint(nSelectedLayout), AvailableWidth(aLayoutItems, liUnitAddress, nCouponWidth))
        End If
        If chkMailingAddress.Checked And liMailingAddress IsNot Nothing Then
            Dim s = CStr(IIf(chkMailingIncludeOwnerName.Checked, "Joe Blow" & vbCrLf & liMailingAddress.DataText, liMailingAddress.DataText))
            g.DrawString(liMailingAddress.LabelText, liMailingAddress.LabelFont, Brushes.Black, liMailingAddress.LabelTextPoint(nSelectedLayout))
            DrawTextFitted(g, s, liMailingAddress.DataFont, liMailingAddress.DataTextPoint(nSelectedLayout), AvailableWidth(aLayoutItems, liMailingAddress, nCouponWidth))
        End If

        If chkNote.Checked And liNote IsNot Nothing Then
            g.DrawString(liNote.LabelText, liNote.LabelFont, Brushes.Black, liNote.LabelTextPoint(nSelectedLayout))
            g.DrawString(liNote.DataText, liNote.DataFont, Brushes.Black, liNote.DataTextPoint(nSelectedLayout))
        End If

        If chkQRCode.Checked And liQRCode IsNot Nothing Then
            ' The QR image is drawn by the coupon object from this layout item and a default URL
            ' from QRGenerator.
            curCoupon.DrawQrCode(g, liQRCode, QRGenerator.GetDefaultQrUrl(gMgmtCO.CustomerID, 10000))
        End If

        ' Stub items are drawn only on the stub size. nWidth is the stub's width less 30 pixels:
        ' for example, a 1000-pixel stub coupon and a 700-pixel small coupon give 270.
        If CType(cboCoupDimensions.SelectedItem, ComboObj).ID = Enums.CouponSizes.SmallCouponWithStub Then
            Dim nWidth As Integer = mSmallWithStubSize.Width - mSmallSize.Width - 30

            If chkStubAccountNum.Checked And liStubAccountNum IsNot Nothing Then
                With liStubAccountNum
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    ' The account number data follows its label on the same line, 2 pixels past
                    ' the measured label width, with no box to clip it.
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Point(CInt(.LabelTextPoint.X + g.MeasureString(.LabelText, .LabelFont).Width + 2), .LabelTextPoint.Y))
                End With
            End If
            If chkStubAmount.Checked And liStubAmount IsNot Nothing Then
                With liStubAmount
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    ' sz keeps the label's width but takes one line of the data font as its
                    ' height. The data then sits in a one-line box that starts 2 pixels after the
                    ' label and is nWidth minus the label width wide, so longer text is cut off.
                    ' Example: nWidth 270 and a label 90 wide give a box 180 wide.
                    Dim sz As SizeF = g.MeasureString(.LabelText, .LabelFont)
                    sz.Height = g.MeasureString("abc", .DataFont).Height
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Rectangle(CInt(.LabelTextPoint.X + sz.Width + 2), .LabelTextPoint.Y, CInt(nWidth - sz.Width), CInt(sz.Height)))
                End With
            End If
            If chkStubAmountPaidLn.Checked And liStubAmountPaidLn IsNot Nothing Then
                With liStubAmountPaidLn
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    Dim sz As SizeF = g.MeasureString(.LabelText, .LabelFont)
                    sz.Height = g.MeasureString("abc", .DataFont).Height
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Rectangle(CInt(.LabelTextPoint.X + sz.Width + 2), .LabelTextPoint.Y, CInt(nWidth - sz.Width), CInt(sz.Height)))
                End With
            End If
            If chkStubCheckNumLin.Checked And liStubCheckNumLin IsNot Nothing Then
                With liStubCheckNumLin
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    Dim sz As SizeF = g.MeasureString(.LabelText, .LabelFont)
                    sz.Height = g.MeasureString("abc", .DataFont).Height
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Rectangle(CInt(.LabelTextPoint.X + sz.Width + 2), .LabelTextPoint.Y, CInt(nWidth - sz.Width), CInt(sz.Height)))
                End With
            End If
            If chkStubClientName.Checked And liStubClientName IsNot Nothing Then
                With liStubClientName
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    Dim sz As SizeF = g.MeasureString(.LabelText, .LabelFont)
                    sz.Height = g.MeasureString("abc", .DataFont).Height
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Rectangle(CInt(.LabelTextPoint.X + sz.Width + 2), .LabelTextPoint.Y, CInt(nWidth - sz.Width), CInt(sz.Height)))
                End With
            End If
            If chkStubDueDate.Checked And liStubDueDate IsNot Nothing Then
                With liStubDueDate
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    Dim sz As SizeF = g.MeasureString(.LabelText, .LabelFont)
                    sz.Height = g.MeasureString("abc", .DataFont).Height
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Rectangle(CInt(.LabelTextPoint.X + sz.Width + 2), .LabelTextPoint.Y, CInt(nWidth - sz.Width), CInt(sz.Height)))
                End With
            End If
            If chkStubSequenceNumber.Checked And liStubSequenceNumber IsNot Nothing Then
                With liStubSequenceNumber
                    g.DrawString(.LabelText, .LabelFont, Brushes.Black, .LabelTextPoint(nSelectedLayout))
                    Dim sz As SizeF = g.MeasureString(.LabelText, .LabelFont)
                    sz.Height = g.MeasureString("abc", .DataFont).Height
                    g.DrawString(.DataText, .DataFont, Brushes.Black, New Rectangle(CInt(.LabelTextPoint.X + sz.Width + 2), .LabelTextPoint.Y, CInt(nWidth - sz.Width), CInt(sz.Height)))
                End With
            End If
        End If


        ' The OCR line ignores its stored points. It is centred across the part of the coupon
        ' right of any stub, and Location.Y is its distance up from the bottom edge.
        If chkOCRLine.Checked And liOCRLine IsNot Nothing Then
            Dim nStartX As Integer
            If CType(cboCoupDimensions.SelectedItem, ComboObj).ID = Enums.CouponSizes.SmallCouponWithStub Then
                nStartX = mSmallWithStubSize.Width - mSmallSize.Width
            Else
                nStartX = 0
            End If
            ' h and l are one-line heights of the data and label fonts, measured on a single
            ' character.
            Dim h = CInt(g.MeasureString("O", liOCRLine.DataFont, 100).Height)
            Dim l = CInt(g.MeasureString("O", liOCRLine.LabelFont, 100).Height)
            Dim w = CInt(g.MeasureString(liOCRLine.DataText, liOCRLine.DataFont, bmpCoupon.Width - nStartX).Width)
            Dim x0 = CInt((bmpCoupon.Width - nStartX - w) / 2) + nStartX
            ' Counting from the bottom: height 400, Location.Y 20 and h 15 put the data at 365.
            ' The label sits LineSpacing plus its own height above it, so spacing 5 and l 12 put
            ' it at 348.
            Dim yData = bmpCoupon.Height - liOCRLine.Location.Y - h
            Dim yLabel = yData - liOCRLine.LineSpacing - l
            ' Stores where the data was actually drawn, so the selection outline below matches the
            ' computed position rather than the stored one.
            liOCRLine.SetRectangle(x0, yData, w, h)
            g.DrawString(liOCRLine.LabelText, liOCRLine.LabelFont, Brushes.Black, x0, yLabel)
            g.DrawString(liOCRLine.DataText, liOCRLine.DataFont, Brushes.Black, x0, yData)
        End If


        ' The selected item is outlined in 3-pixel blue on the bitmap itself. The PDF test export
        ' redraws without clearing curLI, so the outline appears there too.
        If curLI IsNot Nothing Then
            Using pnSel As New Pen(Color.Blue, 3)
                g.DrawRectangle(pnSel, curLI.Rectangle)
            End Using
        End If

        ' The graphics object and fonts are released only after drawing ends, and the old image
        ' only after the swap.
        pbCoupon.Image = bmpCoupon
        g.Dispose()
        f_Small.Dispose()
        f_Header.Dispose()
        f_Large.Dispose()
        oCR.Dispose()
        If bmpOld IsNot Nothing Then bmpOld.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Setting DialogResult closes a modally shown form and reports Cancel to its caller.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' The selected printer entry picks the route: two named entries produce files, and anything
    ''' else, including no selection, falls through to the print dialog.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        If cboPrinters.SelectedItem IsNot Nothing Then
            If sNull(cboPrinters.SelectedItem, AlmeVo.Enums.NullReturnStyle.Zero) = "PDF System Output" Then
                Dim st As New Statements
                Dim fn As String = ""
                Dim err As String = ""
                If cboCoupDimensions.SelectedItem Is Nothing Then
                    MsgBox("Please select a coupon size.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
                ' The preview is redrawn with a white background and saved as BMP bytes. The
                ' spinner offsets are not drawn into the image; they are passed separately to
                ' PrintCouponStatementTest.
                DrawCoupon(True)
                Dim ms As New MemoryStream
                bmpCoupon.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                Dim ba() As Byte = ms.ToArray()
                ms.Flush()
                ms.Close()
                ms.Dispose()
                Dim nCoupType As Enums.CouponSizes = CType(CType(cboCoupDimensions.SelectedItem, ComboObj).ID, Enums.CouponSizes)
                ' On success fn holds the output path and is opened with its default program. Any
                ' error opening it is swallowed, so the test still counts as done.
                If Not st.PrintCouponStatementTest(ba, nudUpDown.Value, nudRightLeft.Value, nCoupType, fn, err) Then
                    MsgBox(err, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                Else
                    Try
                        Process.Start(fn)
                    Catch ex As Exception
                    End Try
                End If
                Exit Sub
            ElseIf sNull(cboPrinters.SelectedItem, AlmeVo.Enums.NullReturnStyle.Zero) = "Template Coupon" Then
                Dim pe As New CaliberPrinting.PrintEngine
                Dim plji As New PrintLetterJobItem
                plji.IsTestPrint = True
                plji.JobItemType = Enums.ObjectTypes.Coupon
                plji.AsOfDate = Date.Today
                Try
                    ' The template lives under the unified user settings folder. If it is missing
                    ' it is written out from this assembly's embedded resource, one byte per
                    ' stream position up to the stream's Length.
                    Dim templateFilePath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Templates\CouponTemplate.rtf"
                    If Not IO.File.Exists(templateFilePath) Then
                        'os file does not exist, create from resources in this assembly
                        Dim st = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".CouponTemplate.rtf")
                        Dim fst As New FileStream(templateFilePath, FileMode.CreateNew)
                        For i As Integer = 0 To st.Length - 1
                            fst.WriteByte(CByte(st.ReadByte))
                        Next
                        fst.Flush()
                        fst.Close()
                        fst.Dispose()
                        st.Close()
                        st.Dispose()
                        fst = Nothing
                        st = Nothing
                    End If
                    ' Any failure while finding or writing the template is swallowed, and
                    ' TemplateNameForTest is then left unset for the print engine.
                    plji.TemplateNameForTest = templateFilePath
                Catch ex As Exception

                End Try

                Dim josPlijis As New List(Of PrintLetterJobItem)
                josPlijis.Add(plji)
                Dim newError As String = ""
                Dim res As Integer
                Dim resH As Integer
                ' The pixel offsets from the spinners are converted to twips through this form's
                ' graphics, horizontal and vertical separately.
                Using gForm As Graphics = CreateGraphics()
                    res = UtilityClasses.PixelConverter.ConvertPixelsToXTwips(gForm, CInt(nudRightLeft.Value))
                    resH = UtilityClasses.PixelConverter.ConvertPixelsToYTwips(gForm, CInt(nudUpDown.Value))
                End Using
                ' The engine gets True in the fourth argument only when the converted horizontal
                ' offset is nonzero, and gets the vertical offset in twips. Its error text is
                ' shown when generation fails.
                If Not pe.GenerateDocuments(josPlijis, newError, False, res <> 0, resH, 0) Then
                    MsgBox(newError, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                Else
                    ' Each generated document's RTF file is opened if it was written.
                    For Each doc As CaliberPrinting.PrintDocument In pe.Documents
                        Dim fn As String = doc.FilePathRTF
                        If File.Exists(fn) Then
                            Process.Start(fn)
                        End If
                    Next
                End If
                Exit Sub
            Else
                'continue on to transcient test print
            End If

        End If

        ' Whatever printer the dialog returns becomes the print document's settings.
        If pd1.ShowDialog() = DialogResult.OK Then

            doc.PrinterSettings = pd1.PrinterSettings

            Dim bReload As Boolean = False
            If cboPrinters.SelectedItem Is Nothing Then
                bReload = True
            Else
                If pd1.PrinterSettings.PrinterName <> cboPrinters.SelectedItem.ToString Then
                    bReload = True
                End If
            End If
            ' If this changes the combo's selection, its change handler reloads that printer's
            ' stored offsets and redraws the preview before doc.Print runs.
            If bReload Then
                cboPrinters.SelectedItem = pd1.PrinterSettings.PrinterName
            End If

            doc.Print()

        End If

    End Sub

#Region "Printer Adjustments"

    ''' <summary>
    ''' Each change of printer loads that printer's saved offsets and redraws the preview.
    ''' </summary>
    Private Sub cboPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrinters.SelectedIndexChanged

        If cboPrinters.SelectedItem IsNot Nothing Then LoadPrinterSetting(cboPrinters.SelectedItem.ToString())

    End Sub

    ''' <summary>
    ''' Reads the coupon adjustments for one printer. The {0:d} format writes the document type as
    ''' its number ahead of the printer name.
    ''' </summary>
    Private Sub LoadPrinterSetting(ByVal name As String)

        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sSQL As String = ""
        sSQL = String.Format("EXEC GetPrinterAdjustments {0:d}, ", Enums.PrinterSettingsDocTypes.Coupons) & sNull(name)
        DT.SelectFill(sSQL, "PS", ds, sErr)

        ' Both spinners are reset first, so a printer with no saved row gets zero offsets. If
        ' several rows come back, the last one wins.
        nudUpDown.Value = 0
        nudRightLeft.Value = 0
        For Each row As DataRow In ds.Tables("PS").Rows
            nudUpDown.Value = iNull(row("AdjUpDown"), AlmeVo.Enums.NullReturnStyle.Zero)
            nudRightLeft.Value = iNull(row("AdjRightLeft"), AlmeVo.Enums.NullReturnStyle.Zero)
        Next

        ' The redraw is a preview without the white background.
        DrawCoupon(False)

    End Sub

    ''' <summary>
    ''' Saves the current spinner values for the selected printer together with the coupon document
    ''' type, a fixed 0 and the current user's RefID. A confirmation appears only on success, and a
    ''' failure shows nothing.
    ''' </summary>
    Private Sub btnSaveAdjustments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAdjustments.Click

        If cboPrinters.SelectedItem IsNot Nothing Then

            Dim newError As String = ""
            Dim sSQL As String = ""
            sSQL = String.Format("EXEC SavePrinterAdjustments {0:d}, ", Enums.PrinterSettingsDocTypes.Coupons) & sNull(cboPrinters.SelectedItem.ToString) & _
                ", " & iNull(nudUpDown.Value) & _
                ", " & iNull(nudRightLeft.Value) & _
                ", " & iNull(0) & _
                ", " & iNull(gUsr.RefID)

            If DT.ExecuteSQL(sSQL, newError, Nothing) Then
                MsgBox("Your adjustments for this printer have been saved.", MsgBoxStyle.Information, "Settings Saved")
            End If

        End If

    End Sub

#End Region

    ' The room the preview gives an address block: from its text to the nearest shown item that starts
    ' to its right within the block's lines (four text lines), else to the coupon's right edge.
    Private Function AvailableWidth(items As ArrayList, li As LayoutItem, couponWidth As Integer) As Integer
        Dim x As Integer = li.DataTextPoint.X
        Dim right As Integer = couponWidth
        If items IsNot Nothing Then
            ' The search band runs from the item's top down four data-font line heights:
            ' Location.Y 100 with a 15-pixel font gives 100 to 160.
            Dim top As Integer = li.Location.Y, bottom As Integer = top + 4 * li.DataFont.Height
            For Each other As LayoutItem In items
                If other Is li OrElse Not other.Show Then Continue For
                ' Each qualifying item must start right of the text and left of the current limit,
                ' so after the loop right is the leftmost such item.
                If other.Location.X > x AndAlso other.Location.X < right AndAlso other.Location.Y >= top AndAlso other.Location.Y <= bottom Then right = other.Location.X
            Next
        End If
        ' If the text starts at or past the coupon edge the width would be zero or negative. It is
        ' kept at 1 instead, and DrawTextFitted then shrinks the text to its floor.
        Return Math.Max(1, right - x)
    End Function

    ' Draws the text at pt, its font shrunk (down to 6 points) until the widest line fits width.
    Private Sub DrawTextFitted(g As Graphics, s As String, fnt As Font, pt As Point, width As Integer)
        Dim size As Single = fnt.Size
        Dim f As Font = fnt
        ' Each pass drops 0.5 and rebuilds the font with the original family, style and unit.
        ' Intermediate fonts are disposed, but never the caller's. The loop stops once the text
        ' fits or the size is no longer above 6. A 9.25 start therefore ends at 5.75, and text
        ' still too wide at the floor is drawn past the width.
        While size > 6 AndAlso g.MeasureString(s, f).Width > width
            size -= 0.5F
            If f IsNot fnt Then f.Dispose()
            f = New Font(fnt.FontFamily, size, fnt.Style, fnt.Unit)
        End While
        g.DrawString(s, f, Brushes.Black, pt)
        If f IsNot fnt Then f.Dispose()
    End Sub

End Class
