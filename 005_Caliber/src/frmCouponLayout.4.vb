' Lets the user design a payment coupon layout: toggle which fields appear, drag them on a scaled
' preview, edit their properties, and switch between coupon sizes and saved layouts. The
' checkboxes set Show or IncludeChild on the layout item fields. The mouse handlers hit-test
' curCoupon's LayoutItems, converting preview pixels to layout coordinates through f and
' screenFactor, which Resize keeps current. curLI is shared state: hovering sets it, dragging
' moves it and the context menu edits it. bIsLoading must be set while the form is filled in code,
' so the checkbox and size handlers skip their layout side effects, and nearly every change ends
' in DrawCoupon(False).
Imports System.Drawing.Drawing2D
Imports Methods = AlmeVo.Globals
Imports Paths = AlmeVo.Paths
Imports SharedObjects
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Linq
Imports Caliber.Base.Extensions

Partial Public Class frmCouponLayout
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared by every field checkbox and branching on sender, so each box maps to one layout item
    ''' field; a new box needs an entry both in Handles and in the If chain below.
    ''' </summary>
    Private Sub chkSequenceNumber_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chkSequenceNumber.CheckedChanged _
        , chkAccountNumber.CheckedChanged, chkAmountDue.CheckedChanged, chkDueDate.CheckedChanged, chkLateAmount.CheckedChanged _
        , chkLateDate.CheckedChanged, chkMailingAddress.CheckedChanged, chkUnitAddress.CheckedChanged, chkMakeCheckPayableTo.CheckedChanged, chkOCRLine.CheckedChanged, chkQRCode.CheckedChanged _
        , chkRemitAddress.CheckedChanged, chkARCCheck21.CheckedChanged, chkNote.CheckedChanged _
        , chkMailingIncludeOwnerName.CheckedChanged, chkUnitIncludeOwnerName.CheckedChanged, chkLockboxAccountNumber.CheckedChanged _
        , chkStubAccountNum.CheckedChanged, chkStubAmount.CheckedChanged, chkStubAmountPaidLn.CheckedChanged, chkStubCheckNumLin.CheckedChanged _
        , chkStubClientName.CheckedChanged, chkStubDueDate.CheckedChanged, chkStubSequenceNumber.CheckedChanged _
        , chkIncludeCTAImage.CheckedChanged
        ' Account number and lockbox account number exclude each other. This runs before the
        ' loading guard, so when ResetForm checks chkAccountNumber the lockbox box is still
        ' cleared.
        If sender Is chkAccountNumber Then
            If chkAccountNumber.Checked Then chkLockboxAccountNumber.Checked = False
        ElseIf sender Is chkLockboxAccountNumber Then
            If chkLockboxAccountNumber.Checked Then chkAccountNumber.Checked = False
        End If
        ' Layout item fields are used beyond this point, and ResetForm has set several of them to
        ' Nothing while loading, so returning here keeps the Show assignments below from hitting a
        ' null reference.
        If bIsLoading = True Then Exit Sub 'don't update anything if the form setup is still loading
        ' Only a box being turned on is tested: at most two of the mailing, unit and remit
        ' addresses may be on at once. If the new one would make three, it is switched back off
        ' and the handler returns without redrawing.
        If (sender Is chkRemitAddress Or sender Is chkUnitAddress Or sender Is chkMailingAddress) AndAlso CType(sender, ControlsLib.TGCheckBox).Checked Then
            If sender Is chkRemitAddress Then
                If chkUnitAddress.Checked And chkMailingAddress.Checked Then
                    MsgBox("You may only include two of the three available address types (mailing, unit or remit).")
                    CType(sender, ControlsLib.TGCheckBox).Checked = False
                    Return
                End If
            ElseIf sender Is chkUnitAddress Then
                If chkRemitAddress.Checked And chkMailingAddress.Checked Then
                    MsgBox("You may only include two of the three available address types (mailing, unit or remit).")
                    CType(sender, ControlsLib.TGCheckBox).Checked = False
                    Return
                End If
            ElseIf sender Is chkMailingAddress Then
                If chkUnitAddress.Checked And chkRemitAddress.Checked Then
                    MsgBox("You may only include two of the three available address types (mailing, unit or remit).")
                    CType(sender, ControlsLib.TGCheckBox).Checked = False
                    Return
                End If
            End If
        End If

        ' Each field box drives its layout item's Show flag; the preview only changes when
        ' DrawCoupon runs at the end.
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
            'set the enabled state of the include owner name checkbox
            If chkMailingAddress.Checked Then
                chkMailingIncludeOwnerName.Enabled = True
            Else
                ' Turning the address off also unchecks the owner-name box, so no owner-name
                ' setting is left on for a hidden address.
                chkMailingIncludeOwnerName.Enabled = False
                chkMailingIncludeOwnerName.Checked = False
            End If
        ElseIf sender Is chkUnitAddress Then
            liUnitAddress.Show = chkUnitAddress.Checked
            'set the enabled state of the include owner name checkbox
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
            If chkMailingIncludeOwnerName.Checked = True Then
                liMailingAddress.IncludeChild = True
            Else
                liMailingAddress.IncludeChild = False
            End If
            liMailingAddress.CalculateRectangleHiRes(mPnl, mGraphics)
        ElseIf sender Is chkUnitIncludeOwnerName Then
            If chkUnitIncludeOwnerName.Checked = True Then
                liUnitAddress.IncludeChild = True
            Else
                liUnitAddress.IncludeChild = False
            End If
            liUnitAddress.CalculateRectangleHiRes(mPnl, mGraphics)
        ElseIf sender Is chkQRCode Then
            liQRCode.Show = chkQRCode.Checked
            ' While the QR code is shown, its child follows the CTA image box. Hiding the QR code
            ' disables and clears that box.
            If chkQRCode.Checked Then
                chkIncludeCTAImage.Enabled = True
                liQRCode.IncludeChild = chkIncludeCTAImage.Checked
            Else
                chkIncludeCTAImage.Enabled = False
                chkIncludeCTAImage.Checked = False
            End If
        ElseIf sender Is chkIncludeCTAImage Then
            If chkIncludeCTAImage.Checked Then
                liQRCode.IncludeChild = True
            Else
                liQRCode.IncludeChild = False
            End If
            ' As with the owner-name options, a change to the CTA image recomputes the QR item's
            ' rectangle.
            liQRCode.CalculateRectangleHiRes(mPnl, mGraphics)
        End If

        ' Every path that passes the loading guard and the address rule ends here, so one repaint
        ' covers all field changes.
        DrawCoupon(False)
    End Sub

    ''' <summary>
    ''' Starts a drag on a left press. The first shown, non-QR item under the cursor is copied into
    ''' a bordered panel that follows the mouse until MouseUp writes the new position back.
    ''' </summary>
    Private Sub pbCoupon_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles pbCoupon.MouseDown
        Dim i As Integer
        Dim bIsFold As Boolean

        If e.Button = Windows.Forms.MouseButtons.Left Then
            bMouseIsDown = True
            startMousePoint = New Point(e.X, e.Y)

            If Not (curCoupon Is Nothing) Then
                i = 0
                bIsFold = False
                ' Stub items are hit-tested only when the SmallWithStub size is selected; for
                ' other sizes they are skipped.
                If CType(cboCoupDimensions.SelectedItem, ComboObj).ID = AlmeVo.Enums.CouponSizes.SmallWithStub Then bIsFold = True

                For Each oLI As Common_Objects.LayoutItem In curCoupon.LayoutItems
                    If bIsFold Or (Not bIsFold And Not oLI.IsStubItem) Then
                        ' Mouse pixels are scaled into layout units. Resize sets screenFactor to
                        ' layout width / picture width / f, so e.X * f * screenFactor equals e.X *
                        ' layout width / picture width; a layout 2800 wide shown 700 pixels wide
                        ' maps e.X = 100 to 400. i stays 0, so each item's first rectangle is
                        ' tested, and QR code items are never dragged.
                        If oLI.Rectangle(i).Contains(Convert.ToInt32(e.X * f * screenFactor), Convert.ToInt32(e.Y * f * screenFactor)) And
                             oLI.Show = True And Not oLI.ItemType = Common_Objects.LayoutItem.LayoutItemTypes.QRCode Then
                            curLI = oLI

                            movPanel = New Panel
                            movPanel.Tag = curLI
                            ' The item's rectangle is converted back into screen pixels by
                            ' dividing by f and screenFactor. The panel is one pixel wider and
                            ' taller than the snapshot bitmap, which leaves room for the border
                            ' drawn in movPanel_Paint.
                            movPanel.Size = New Size(Convert.ToInt32((curLI.Rectangle(i).Width / f / screenFactor) + 1), Convert.ToInt32((curLI.Rectangle(i).Height / f / screenFactor) + 1))
                            movPanel.Location = New Point(Convert.ToInt32(curLI.Rectangle(i).Left / f / screenFactor), Convert.ToInt32(curLI.Rectangle(i).Top / f / screenFactor))
                            curLI.Bmp = New Bitmap(movPanel.Width - 1, movPanel.Height - 1)
                            Dim g As Graphics = Graphics.FromImage(curLI.Bmp)

                            ' The item's rectangle is the source rectangle in image pixels, so
                            ' this snapshot relies on pbCoupon.Image sharing the layout items'
                            ' coordinates; the crop is scaled down into the bitmap.
                            g.DrawImage(pbCoupon.Image, New Rectangle(0, 0, movPanel.Width - 1, movPanel.Height - 1), curLI.Rectangle(i), GraphicsUnit.Pixel)
                            g.Dispose()

                            movPanel.Refresh()
                            ' As a child of pbCoupon the panel sits over the preview. Exit For
                            ' means the first matching item in LayoutItems wins where items
                            ' overlap.
                            pbCoupon.Controls.Add(movPanel)
                            movPanel.BringToFront()
                            Exit For
                        End If
                    End If
                Next oLI
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has two jobs. During a drag it moves the panel; otherwise it tracks the item under the
    ''' cursor as curLI and shows that item's position.
    ''' </summary>
    Private Sub pbCoupon_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles pbCoupon.MouseMove
        Dim iPanelNum As Integer = 0
        Dim bIsFold As Boolean = False
        If Not cboCoupDimensions.SelectedItem Is Nothing Then
            If CType(cboCoupDimensions.SelectedItem, ComboObj).ID = AlmeVo.Enums.CouponSizes.SmallWithStub Then bIsFold = True
        End If

        ' Both the pressed flag and a live panel are required, so a press that hit no item moves
        ' nothing and falls through to hover tracking.
        If bMouseIsDown And Not movPanel Is Nothing Then
            ' The panel position is the item's stored Location in screen pixels minus how far the
            ' mouse has moved since MouseDown, so error never accumulates. For example, Location.X
            ' 800 at a ratio of 4 gives 200; a press at 210 with the cursor now at 230 puts the
            ' panel at 220.
            movPanel.Location = New Point(Convert.ToInt32((CType(movPanel.Tag, Common_Objects.LayoutItem).Location(iPanelNum).X) / f / screenFactor) - (startMousePoint.X - e.X),
                                          Convert.ToInt32((CType(movPanel.Tag, Common_Objects.LayoutItem).Location(iPanelNum).Y) / f / screenFactor) - (startMousePoint.Y - e.Y))
            movPanel.Refresh()


            ' The labels show the panel position converted back to layout units, the same value
            ' MouseUp will store.
            lblPosLeft.Text = Convert.ToInt32(movPanel.Location.X * f * screenFactor)
            lblPosTop.Text = Convert.ToInt32(movPanel.Location.Y * f * screenFactor)
        Else
            If Not (curCoupon Is Nothing) Then
                For Each oLI As Common_Objects.LayoutItem In curCoupon.LayoutItems
                    If bIsFold Or (Not bIsFold And Not oLI.IsStubItem) Then
                        ' Uses the same scaling as MouseDown but, unlike it, includes QR code
                        ' items, so they can still become curLI for the Properties dialog.
                        If oLI.Rectangle(0).Contains(Convert.ToInt32(e.X * f * screenFactor), Convert.ToInt32(e.Y * f * screenFactor)) And
                            oLI.Show = True And oLI IsNot curLI Then
                            curLI = oLI
                            bIn = True
                            If oLI.ItemType = Common_Objects.LayoutItem.LayoutItemTypes.QRCode Then
                                Label4.Text = "centered"
                                ' QR items are placed by their distance from the bottom rather
                                ' than by Left/Top. Choose is one-based, so FromBottomUnits 0, 1
                                ' and 2 give the in., mm and px suffixes.
                                Label7.Text = CStr(oLI.FromBottom & " " & Choose(oLI.FromBottomUnits + 1, "in.", "mm", "px")) & " from bottom"
                                lblPosLeft.Text = ""
                                lblPosTop.Text = ""
                            Else
                                Label4.Text = "Left:"
                                Label7.Text = "Top:"
                                lblPosLeft.Text = curLI.Location.X
                                lblPosTop.Text = curLI.Location.Y
                            End If
                            DrawCoupon(False)

                            ' Returning right after a change means the preview is redrawn once per
                            ' change of item, not on every mouse move.
                            Return
                        ElseIf oLI.Rectangle(0).Contains(Convert.ToInt32(e.X * f * screenFactor), Convert.ToInt32(e.Y * f * screenFactor)) And
                            oLI.Show = True And oLI Is curLI Then
                            ' The cursor is still over the current item, so nothing needs
                            ' updating.
                            Return
                        End If
                    End If
                Next oLI
                ' Over no shown item, curLI is cleared, which also stops the context menu from
                ' opening. The redraw runs only when there was a current item to clear.
                If Not curLI Is Nothing Then
                    curLI = Nothing
                    lblPosLeft.Text = ""
                    lblPosTop.Text = ""

                    DrawCoupon(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends a drag. The panel's screen location is converted to layout units and stored as the
    ''' item's Location, the rectangle is recomputed and the preview redrawn, and then the panel and
    ''' snapshot bitmap are released.
    ''' </summary>
    Private Sub pbCoupon_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles pbCoupon.MouseUp
        If Not movPanel Is Nothing Then
            pbCoupon.Controls.Remove(movPanel)
            curLI.Location = New Point(Convert.ToInt32(movPanel.Location.X * f * screenFactor), Convert.ToInt32(movPanel.Location.Y * f * screenFactor))

            curLI.CalculateRectangleHiRes(mPnl, mGraphics)
            DrawCoupon(False)

            movPanel.Dispose()
            If curLI.Bmp IsNot Nothing Then
                curLI.Bmp.Dispose()
                curLI.Bmp = Nothing
            End If
            movPanel = Nothing
        End If
        ' Cleared on every button release, including presses that hit no item.
        bMouseIsDown = False
    End Sub

    ''' <summary>
    ''' Draws the snapshot taken at MouseDown with a black outline. curLI.Bmp stays available
    ''' because MouseMove does not reassign curLI during a drag, and MouseUp disposes the bitmap
    ''' only after removing the panel.
    ''' </summary>
    Private Sub movPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) _
     Handles movPanel.Paint
        e.Graphics.DrawImage(curLI.Bmp, 0, 0)
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, movPanel.Width - 1, movPanel.Height - 1)
    End Sub

    ''' <summary>
    ''' The menu opens only over an item, since hovering sets curLI and leaving every item clears
    ''' it.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles ContextMenuStrip1.Opening
        If curLI Is Nothing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) _
    Handles PropertiesToolStripMenuItem.Click
        If Not curLI Is Nothing Then
            ' The dialog is built for the item's type and prefilled from the item; nothing on the
            ' item changes unless the dialog returns OK.
            Dim oForm As New frmLayoutItemProperties(curLI.ItemType)
            With oForm
                CType(.txtLabelText, MemoEdit).Text = curLI.LabelText
                .lblLabelFont.Font = curLI.LabelFont
                .lblDataFont.Font = curLI.DataFont
                CType(.txtLeft, TextEdit).Text = curLI.Location.X
                CType(.txtTop, TextEdit).Text = curLI.Location.Y
                ' Only QR items use FromBottom and FromBottomUnits; MouseMove reads the same unit
                ' index for its suffix.
                If curLI.ItemType = Common_Objects.LayoutItem.LayoutItemTypes.QRCode Then
                    CType(.nudOCR, SpinEdit).Value = curLI.FromBottom
                    CType(.cboOCR, ComboBoxEdit).SelectedIndex = curLI.FromBottomUnits
                End If
            End With
            If oForm.ShowDialog() = DialogResult.OK Then
                With oForm
                    curLI.LabelText = CType(.txtLabelText, MemoEdit).Text
                    curLI.LabelFont = .lblLabelFont.Font
                    curLI.DataFont = .lblDataFont.Font
                    ' QR items keep their Location and get no rectangle recalculation, since they
                    ' are placed by distance from the bottom. Other items take the typed Left/Top,
                    ' converted implicitly from the text, and get a fresh rectangle.
                    If curLI.ItemType = Common_Objects.LayoutItem.LayoutItemTypes.QRCode Then
                        curLI.FromBottom = CType(.nudOCR, SpinEdit).Value
                        curLI.FromBottomUnits = CType(.cboOCR, ComboBoxEdit).SelectedIndex
                    Else
                        curLI.Location = New Point(CType(.txtLeft, TextEdit).Text, CType(.txtTop, TextEdit).Text)
                        curLI.CalculateRectangleHiRes(mPnl, mGraphics)
                    End If
                End With
                DrawCoupon(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the non-stub items sideways by the width the stub size adds, then sets the form size
    ''' for the chosen coupon size.
    ''' </summary>
    Private Sub cboDimensions_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboCoupDimensions.SelectedIndexChanged
        Dim cs As AlmeVo.Enums.CouponSizes
        Dim i As Integer
        If Not cboCoupDimensions.SelectedItem Is Nothing Then
            cs = CType(cboCoupDimensions.SelectedItem, ComboObj).ID
            ' No shift while bIsLoading is set; only the size bookkeeping and form sizing below
            ' run.
            If Not bIsLoading Then
                i = 0
                ' i is the extra width of SmallWithStub over Small; widths of 3000 and 2400, for
                ' example, give a shift of 600.
                i = mSmallWithStubSize.Width - mSmallSize.Width
                'adjust the location of the various folds
                If Not mCurCouponSize = AlmeVo.Enums.CouponSizes.SmallWithStub And Not mCurCouponSize = 3 Then
                    If cs = AlmeVo.Enums.CouponSizes.SmallWithStub AndAlso Not curCoupon Is Nothing Then
                        For Each oLI As Common_Objects.LayoutItem In curCoupon.LayoutItems
                            If oLI.IsStubItem = False Then
                                oLI.Location = New Point(oLI.Location.X + i, oLI.Location.Y)
                                oLI.SetRectangle(oLI.Rectangle.X + i, oLI.Rectangle.Y, oLI.Rectangle.Width, oLI.Rectangle.Height)
                                oLI.CalculateRectangleHiRes(mPnl, mGraphics)
                            End If
                        Next oLI
                    End If
                ElseIf mCurCouponSize = AlmeVo.Enums.CouponSizes.SmallWithStub AndAlso (cs = AlmeVo.Enums.CouponSizes.Small Or cs = AlmeVo.Enums.CouponSizes.Large) AndAlso Not curCoupon Is Nothing Then
                    For Each oLI As Common_Objects.LayoutItem In curCoupon.LayoutItems
                        If oLI.IsStubItem = False Then
                            oLI.Location = New Point(oLI.Location.X - i, oLI.Location.Y)
                            oLI.SetRectangle(oLI.Rectangle.X - i, oLI.Rectangle.Y, oLI.Rectangle.Width, oLI.Rectangle.Height)
                            oLI.CalculateRectangleHiRes(mPnl, mGraphics)
                        End If
                    Next oLI
                End If
            End If
            ' mCurCouponSize holds the previous size for the next change, so it is updated whether
            ' or not a shift happened.
            mCurCouponSize = cs
            pnlStub.Visible = False
            ' Setting Me.Size raises Resize when the size actually changes, and Resize resizes
            ' pbCoupon, recomputes screenFactor and redraws.
            Select Case cs
                Case AlmeVo.Enums.CouponSizes.Small
                    Me.Size = New Size(741, 498)
                Case AlmeVo.Enums.CouponSizes.Large
                    Me.Size = New Size(935, 520)
                Case AlmeVo.Enums.CouponSizes.SmallWithStub
                    Me.Size = New Size(935, 602)
                    pnlStub.Visible = True
            End Select
        End If
    End Sub


    Private Sub frmCouponLayout_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) _
     Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmCouponLayout_Resize(sender As Object, e As EventArgs) _
    Handles Me.Resize

        ' pbCoupon takes the form width less 226 pixels and keeps the layout's aspect ratio.
        ' screenFactor makes screen pixel * f * screenFactor give layout units: a 935-wide form
        ' gives a 709-pixel preview, and with a layout 2836 wide the ratio is 4, so screenFactor
        ' is 4 / f.
        If Not cboCoupDimensions.SelectedItem Is Nothing Then
            Select Case CType(cboCoupDimensions.SelectedItem, ComboObj).ID
                Case AlmeVo.Enums.CouponSizes.Small
                    pbCoupon.Width = Me.Width - 226
                    pbCoupon.Height = (pbCoupon.Width * mSmallSize.Height) / mSmallSize.Width
                    screenFactor = (mSmallSize.Width / pbCoupon.Width) / Convert.ToDouble(f)
                Case AlmeVo.Enums.CouponSizes.Large
                    pbCoupon.Width = Me.Width - 226
                    pbCoupon.Height = (pbCoupon.Width * mLargeSize.Height) / mLargeSize.Width
                    screenFactor = (mLargeSize.Width / pbCoupon.Width) / Convert.ToDouble(f)
                Case AlmeVo.Enums.CouponSizes.SmallWithStub
                    pbCoupon.Width = Me.Width - 226
                    pbCoupon.Height = (pbCoupon.Width * mSmallWithStubSize.Height) / mSmallWithStubSize.Width
                    screenFactor = (mSmallWithStubSize.Width / pbCoupon.Width) / Convert.ToDouble(f)
            End Select

            DrawCoupon(False)
        End If

    End Sub

    ''' <summary>
    ''' Undoes any sideways shift from the size combo first, then holds bIsLoading while the chosen
    ''' entry is created or loaded, and redraws the preview at the end.
    ''' </summary>
    Private Sub cboCouponSettings_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboCouponSettings.SelectedIndexChanged
        'use this as a template for the save to button in the case of a new record
        Dim i As Integer

        ' This shifts by the same width difference as cboDimensions_SelectedIndexChanged but in
        ' the opposite direction. Items go back to the offsets of curCoupon's stored size before
        ' another layout is loaded. Stub items are not shifted here, matching that handler.
        If Not cboCoupDimensions.SelectedItem Is Nothing AndAlso Not curCoupon Is Nothing _
        AndAlso curCoupon.CouponDimensions <> CType(cboCoupDimensions.SelectedItem, ComboObj).ID Then
            i = 0
            ' If the combo shows SmallWithStub and the stored size does not, items move left by i.
            ' If the stored size is SmallWithStub and the combo shows another size, they move
            ' right by i.
            i = mSmallWithStubSize.Width - mSmallSize.Width
            'adjust the location of the various folds
            If CType(cboCoupDimensions.SelectedItem, ComboObj).ID = AlmeVo.Enums.CouponSizes.SmallWithStub Then
                For Each oLI As Common_Objects.LayoutItem In curCoupon.LayoutItems
                    If oLI.IsStubItem = False Then
                        oLI.Location = New Point(oLI.Location.X - i, oLI.Location.Y)
                        oLI.SetRectangle(oLI.Rectangle.X - i, oLI.Rectangle.Y, oLI.Rectangle.Width, oLI.Rectangle.Height)
                        oLI.CalculateRectangleHiRes(mPnl, mGraphics)
                    End If
                Next oLI
            ElseIf curCoupon.CouponDimensions = AlmeVo.Enums.CouponSizes.SmallWithStub Then
                For Each oLI As Common_Objects.LayoutItem In curCoupon.LayoutItems
                    If oLI.IsStubItem = False Then
                        oLI.Location = New Point(oLI.Location.X + i, oLI.Location.Y)
                        oLI.SetRectangle(oLI.Rectangle.X + i, oLI.Rectangle.Y, oLI.Rectangle.Width, oLI.Rectangle.Height)
                        oLI.CalculateRectangleHiRes(mPnl, mGraphics)
                    End If
                Next oLI
            End If
        End If

        ' Set before anything is loaded, so the checkbox and size handlers skip their layout
        ' changes while the form is filled.
        bIsLoading = True

        If Not cboCouponSettings.SelectedItem Is Nothing Then
            ' A string entry in the list leads to creating a new layout, not loading an existing
            ' CouponSetting.
            If TypeOf (cboCouponSettings.SelectedItem) Is String Then
                Dim sInputName As String = ""
                sInputName = InputBox("Please enter a name for the new coupon layout.", "Add Coupon Layout")
                ' An empty name, which InputBox also returns on Cancel, creates nothing and clears
                ' the selection.
                If Not sInputName = "" Then
                    'valid coupon entry create a new coupon
                    curCoupon = New Common_Objects.CouponSetting
                    curCoupon.Name = sInputName
                    ' The new layout is added to the list and saved at once. If Save fails, the
                    ' message is shown and the handler stops with bIsLoading cleared.
                    cboCouponSettings.Items.Add(curCoupon)
                    Dim errMsg As String = ""
                    If Not curCoupon.Save(errMsg) Then
                        MsgBox(errMsg, MsgBoxStyle.Exclamation, Methods.gBrandName)
                        bIsLoading = False
                        Return
                    End If
                    ResetForm()
                    ' Finds the new object in the list by reference and selects it.
                    For j As Integer = 0 To cboCouponSettings.Items.Count - 1
                        If cboCouponSettings.Items.Item(j) Is curCoupon Then
                            cboCouponSettings.SelectedIndex = j
                            Exit For
                        End If
                    Next j
                Else
                    cboCouponSettings.SelectedIndex = -1
                End If
            ElseIf TypeOf (cboCouponSettings.SelectedItem) Is Common_Objects.CouponSetting Then
                curCoupon = CType(cboCouponSettings.SelectedItem, Common_Objects.CouponSetting)
                ' Layout items are loaded only the first time. A layout loaded earlier keeps its
                ' in-memory items, including unsaved edits, because the list holds that same
                ' object.
                If curCoupon.LayoutItems.Count = 0 Then
                    curCoupon.LoadLayoutItems()
                End If
            End If
            LoadThisSetting()
        Else
            ' With nothing selected, the form returns to its defaults and no layout is current.
            ResetForm()
            curCoupon = Nothing
        End If
        bIsLoading = False
        DrawCoupon(False)
    End Sub

    ''' <summary>
    ''' Restores every field checkbox to its default with bIsLoading set, so none of the changes
    ''' reach the layout items it clears to Nothing. The size combo returns to its first entry.
    ''' </summary>
    Private Sub ResetForm()
        bIsLoading = True
        chkDefault.Checked = False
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

        ' Most main and stub fields default to on. Mailing and unit address, note, QR code and CTA
        ' image default to off, which also keeps within the two-of-three address rule.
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
        chkQRCode.Checked = False
        chkIncludeCTAImage.Checked = False
        bIsLoading = False
    End Sub

End Class
