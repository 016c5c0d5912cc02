' Lets the user resize or remove the plat image, toggle what the view shows, export the view as a
' JPEG, switch the mapping type and close with a prompt to save. Resizing scales every mapped
' polygon by the same ratios as the image, so the shapes stay over the same places on the plat.
' Resize and remove both set bImageChanged and enable the save button and menu item; on closing,
' an enabled save button is what triggers the save prompt. mPlatImage and mBaseImage are shared by
' all of these handlers, which dispose them and set them to Nothing when they are released.
Imports AlmeVo.Enums
Imports Common_Objects
Imports System.Drawing.Imaging

Partial Public Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

    ''' <summary>
    ''' MappingTypeChanged points this at the current group's list for the chosen mapping type.
    ''' </summary>
    Private curAR As New ArrayList
    Private mCurrRec As Rectangle = Rectangle.Empty
    Private mMappingType As MappingTypes = MappingTypes.Units
    Private mSortBy As SortTypes = SortTypes.LotNumber
    Private bClearing As Boolean = False
    Private bHasMappings As Boolean = False
    Private bMouseIsDown As Boolean = False
    Private bIsMapping As Boolean = False
    Private mShapeStyle As ShapeStyles = ShapeStyles.Rectangle
    Private bSettingShapeSize As Boolean = False
    Private bShowImage As Boolean = True
    Private bShowPolys As Boolean = True
    Private bShowOutlines As Boolean = False
    Private bShowText As Boolean = False
    ''' <summary>
    ''' Each colour has alpha 128, so shapes drawn with it are half transparent and the plat still
    ''' shows through.
    ''' </summary>
    Private UnitColor As Color = Color.FromArgb(128, Color.Blue)
    Private CommonAreaColor As Color = Color.FromArgb(128, 0, 255, 0)
    Private UnboundColor As Color = Color.FromArgb(128, Color.Red)
    Private bImageChanged As Boolean = False
    Private bForceClose As Boolean = False
    Private mQuickBoxPen As New Pen(Color.Blue, 1)
    Private mQuickBoxBrush As New SolidBrush(Color.FromArgb(75, Color.DarkOrange))
    Private mQuickDrawing As Boolean = False
    Private mbSettingShapeSize As Boolean = False
    Private mbShapeSet As Boolean = False
    ''' <summary>
    ''' These four lists hold MappedArea objects that belong to no record; scaleData rescales them
    ''' along with the bound ones.
    ''' </summary>
    Private arUnboundUnits As New ArrayList
    Private arUnboundCommonAreas As New ArrayList
    Private arUnboundAssets As New ArrayList
    Private arUnboundSubGroups As New ArrayList
    ''' <summary>
    ''' When set, closing returns DialogResult.OK even if nothing was saved on close.
    ''' </summary>
    Private mNeedToReloadGroup As Boolean = False

#End Region
#Region "Form Events"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' Both width and height must be numeric and greater than zero before anything changes;
    ''' otherwise a message is shown and the image and data are left as they were.
    ''' </summary>
    Private Sub mnuImageResize_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuImageResize.ItemClick
        Dim frm As New frmResize
        Dim thumb As Bitmap, dum As Bitmap.GetThumbnailImageAbort, t As IntPtr

        frm.lblCurHeight.Text = mPlatImage.Height
        frm.lblCurWidth.Text = mPlatImage.Width
        If frm.ShowDialog = DialogResult.OK Then
            If IsNumeric(frm.txtNewWidth.Text) And IsNumeric(frm.txtNewHeight.Text) AndAlso CInt(frm.txtNewWidth.Text) > 0 AndAlso CInt(frm.txtNewHeight.Text) > 0 Then
                dum = Nothing
                ' The new bitmap is made from mBaseImage at the exact size typed in, so the aspect
                ' ratio may change.
                thumb = mBaseImage.GetThumbnailImage(frm.txtNewWidth.Text, frm.txtNewHeight.Text, dum, t)

                'Handle rescaling of all the data
                scaleData(CInt(frm.txtNewWidth.Text) / mPlatImage.Width, CInt(frm.txtNewHeight.Text) / mPlatImage.Height)
                'End Handle Rescaling

                If Not mBaseImage Is Nothing Then mBaseImage.Dispose()
                ' The old base image has just been disposed, so the thumbnail becomes the only
                ' base image kept.
                mBaseImage = thumb
                bImageChanged = True
                tsbSave.Enabled = True
                mnuFileSave.Enabled = True
                DrawPlatMap()
            Else
                MsgBox("The values for new height and width must be numeric and greater than zero. Please try again.", MsgBoxStyle.Exclamation, "Entry Error")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Multiplies each vertex of every mapped polygon by pX and pY and rounds with Convert.ToInt32,
    ''' which rounds halves to even: at 0.5, a vertex at (301, 150) becomes (150, 75). It covers the
    ''' current group's units, common areas and sub-groups, then the four unbound lists. Areas with
    ''' no polygon are skipped.
    ''' </summary>
    Private Sub scaleData(ByVal pX As Decimal, ByVal pY As Decimal)
        Dim curU As Unit, curCA As CommonArea, curG As Group, iCtr As Integer, mpArea As MappedArea

        For Each curU In gCore.CurrentGroup.Units
            If Not curU.MappedArea.Poly Is Nothing Then
                For iCtr = 0 To curU.MappedArea.Poly.Length - 1
                    curU.MappedArea.Poly(iCtr).X = Convert.ToInt32(curU.MappedArea.Poly(iCtr).X * pX)
                    curU.MappedArea.Poly(iCtr).Y = Convert.ToInt32(curU.MappedArea.Poly(iCtr).Y * pY)
                Next
                ' The region is rebuilt from the moved vertices so that it matches the new
                ' polygon.
                curU.MappedArea.UpdateRegion(False)
                ' Only Unchanged areas are switched to Changed; any other state is left as it is.
                If curU.MappedArea.State = ObjectStates.Unchanged Then curU.MappedArea.State = ObjectStates.Changed
            End If
        Next
        For Each curCA In gCore.CurrentGroup.CommonAreas
            If Not curCA.MappedArea.Poly Is Nothing Then
                For iCtr = 0 To curCA.MappedArea.Poly.Length - 1
                    curCA.MappedArea.Poly(iCtr).X = Convert.ToInt32(curCA.MappedArea.Poly(iCtr).X * pX)
                    curCA.MappedArea.Poly(iCtr).Y = Convert.ToInt32(curCA.MappedArea.Poly(iCtr).Y * pY)
                Next
                curCA.MappedArea.UpdateRegion(False)
                If curCA.MappedArea.State = ObjectStates.Unchanged Then curCA.MappedArea.State = ObjectStates.Changed
            End If
        Next
        For Each curG In gCore.CurrentGroup.Groups
            If Not curG.MappedArea.Poly Is Nothing Then
                For iCtr = 0 To curG.MappedArea.Poly.Length - 1
                    curG.MappedArea.Poly(iCtr).X = Convert.ToInt32(curG.MappedArea.Poly(iCtr).X * pX)
                    curG.MappedArea.Poly(iCtr).Y = Convert.ToInt32(curG.MappedArea.Poly(iCtr).Y * pY)
                Next
                curG.MappedArea.UpdateRegion(False)
                If curG.MappedArea.State = ObjectStates.Unchanged Then curG.MappedArea.State = ObjectStates.Changed
            End If
        Next

        'Now let's handle the unbound ones...
        For Each mpArea In Me.arUnboundUnits
            If Not mpArea.Poly Is Nothing Then
                For iCtr = 0 To mpArea.Poly.Length - 1
                    mpArea.Poly(iCtr).X = Convert.ToInt32(mpArea.Poly(iCtr).X * pX)
                    mpArea.Poly(iCtr).Y = Convert.ToInt32(mpArea.Poly(iCtr).Y * pY)
                Next
                mpArea.UpdateRegion(False)
                If mpArea.State = ObjectStates.Unchanged Then mpArea.State = ObjectStates.Changed
            End If
        Next

        For Each mpArea In Me.arUnboundCommonAreas
            If Not mpArea.Poly Is Nothing Then
                For iCtr = 0 To mpArea.Poly.Length - 1
                    mpArea.Poly(iCtr).X = Convert.ToInt32(mpArea.Poly(iCtr).X * pX)
                    mpArea.Poly(iCtr).Y = Convert.ToInt32(mpArea.Poly(iCtr).Y * pY)
                Next
                mpArea.UpdateRegion(False)
                If mpArea.State = ObjectStates.Unchanged Then mpArea.State = ObjectStates.Changed
            End If
        Next

        For Each mpArea In Me.arUnboundAssets
            If Not mpArea.Poly Is Nothing Then
                For iCtr = 0 To mpArea.Poly.Length - 1
                    mpArea.Poly(iCtr).X = Convert.ToInt32(mpArea.Poly(iCtr).X * pX)
                    mpArea.Poly(iCtr).Y = Convert.ToInt32(mpArea.Poly(iCtr).Y * pY)
                Next
                mpArea.UpdateRegion(False)
                If mpArea.State = ObjectStates.Unchanged Then mpArea.State = ObjectStates.Changed
            End If
        Next

        For Each mpArea In Me.arUnboundSubGroups
            If Not mpArea.Poly Is Nothing Then
                For iCtr = 0 To mpArea.Poly.Length - 1
                    mpArea.Poly(iCtr).X = Convert.ToInt32(mpArea.Poly(iCtr).X * pX)
                    mpArea.Poly(iCtr).Y = Convert.ToInt32(mpArea.Poly(iCtr).Y * pY)
                Next
                mpArea.UpdateRegion(False)
                If mpArea.State = ObjectStates.Unchanged Then mpArea.State = ObjectStates.Changed
            End If
        Next

    End Sub

    Private Sub mnuImageRemovePlatImage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuImageRemovePlatImage.ItemClick
        If MsgBox("Are you sure you want to remove the current plat image?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Plat Image Removal") = MsgBoxResult.Yes Then
            ' The picture box lets go of the image before the bitmaps are disposed, so it never
            ' holds a disposed image.
            pbMain.Image = Nothing
            If Not mPlatImage Is Nothing Then mPlatImage.Dispose()
            mPlatImage = Nothing
            If Not mBaseImage Is Nothing Then mBaseImage.Dispose()
            mBaseImage = Nothing
            ' The user is asked about the mappings only when some exist. Answering No removes them
            ' all and reloads the selection before redrawing.
            If HasMappings Then
                If MsgBox("Do you want to keep your previous mappings?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Keep Previous Mappings") = MsgBoxResult.No Then
                    RemoveAllMappings()
                    LoadSelection()
                    DrawPlatMap()
                End If
            End If
            bImageChanged = True
            ' With no image left, resizing or removing it again is disabled.
            mnuImageResize.Enabled = False
            mnuImageRemovePlatImage.Enabled = False
            pbMain.Size = pnlMain.Size
            tsbSave.Enabled = True
            mnuFileSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles all four view menu items. Each click reads every check box, so one handler keeps all
    ''' the show flags in step.
    ''' </summary>
    Private Sub mnuViewImage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuViewImage.ItemClick, mnuViewMappings.ItemClick, mnuViewOutline.ItemClick, mnuViewText.ItemClick
        bShowPolys = mnuViewMappings.Checked
        bShowOutlines = mnuViewOutline.Checked
        bShowText = mnuViewText.Checked

        If mnuViewImage.Checked Then
            pbMain.Image = mPlatImage
            bShowImage = True
        Else
            Dim dpic As Bitmap
            Dim g As Graphics


            If Not mPlatImage Is Nothing Then
                dpic = New Bitmap(mPlatImage.Width, mPlatImage.Height)
            Else
                dpic = New Bitmap(pnlMain.Width, pnlMain.Height)
            End If
            g = Graphics.FromImage(dpic)

            g.FillRectangle(Brushes.White, 0, 0, dpic.Width, dpic.Height)
            g.Dispose()
            pbMain.Image = dpic
            bShowImage = False
        End If
        ' The image just put in the picture box is kept here, so it can be disposed after the
        ' redraw if DrawPlatMap replaces it. It is not disposed if it is still shown or is
        ' mBaseImage.
        Dim oldPic As Image = pbMain.Image

        DrawPlatMap()
        If Not oldPic Is Nothing AndAlso Not oldPic Is pbMain.Image AndAlso Not oldPic Is mBaseImage Then oldPic.Dispose()
    End Sub

    Private Sub mnuViewSaveCurrentViewAsImage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuViewSaveCurrentViewAsImage.ItemClick
        Dim g As Graphics, dpic As Bitmap
        sfd1.Title = "Save Current View as Image"
        sfd1.Filter = "Image file (.jpg)|*.jpg"
        ' Backslashes and slashes are removed from the group name so it can be used as a file
        ' name.
        sfd1.FileName = gCore.CurrentGroup.Name.Replace("\", "").Replace("/", "") + ".jpg"
        If sfd1.ShowDialog = DialogResult.OK Then
            ' With the image view on, a clone of the base image is the canvas, so the saved file
            ' has the plat's own size. Otherwise a white bitmap the size of the picture box is
            ' used.
            If mnuViewImage.Checked AndAlso Not mBaseImage Is Nothing Then
                dpic = mBaseImage.Clone()
                g = Graphics.FromImage(dpic)
            Else
                dpic = New Bitmap(pbMain.Width, pbMain.Height)
                g = Graphics.FromImage(dpic)
                g.FillRectangle(Brushes.White, 0, 0, dpic.Width, dpic.Height)
            End If
            ' The view as drawn on screen (plat, mappings and text) is copied onto it.
            If Not pbMain.Image Is Nothing Then g.DrawImage(pbMain.Image, 0, 0, dpic.Width, dpic.Height)

            ' The canvas is saved as JPEG whatever extension the user typed.
            dpic.Save(sfd1.FileName, ImageFormat.Jpeg)
            g.Dispose()
            dpic.Dispose()
        End If
    End Sub

    Private Sub frmPlatMapper_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim bGroupHasBeenSaved As Boolean = False

        ' An enabled save button marks unsaved changes. bForceClose skips the prompt entirely.
        If tsbSave.Enabled And Not bForceClose Then
            Select Case MsgBox("Do you want to save your changes", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Save Changes")
                Case MsgBoxResult.No
                Case MsgBoxResult.Yes
                    tsbSave.PerformClick()
                    bGroupHasBeenSaved = True
                Case MsgBoxResult.Cancel
                    ' Cancel stops the close before any image is disposed, so the form stays as it
                    ' was.
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        If Not mPlatImage Is Nothing Then
            mPlatImage.Dispose()
            mPlatImage = Nothing
        End If

        If Not mBaseImage Is Nothing Then
            mBaseImage.Dispose()
            mBaseImage = Nothing
        End If

        ' Collection and the wait for finalizers happen only after both bitmaps have been
        ' released.
        GCwrap.Collect()
        GCwrap.WaitForPendingFinalizers()

        ' OK tells the caller the group was saved or needs reloading; Cancel means neither.
        If bGroupHasBeenSaved Or Me.mNeedToReloadGroup Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub

#End Region
#Region "Private Subs and Functions"

    ''' <summary>
    ''' Sets the mapping type, points curAR at the matching list of the current group and puts the
    ''' type and group name in the title.
    ''' </summary>
    Private Sub MappingTypeChanged(ByVal mt As MappingTypes)
        Dim sT As String = ""

        mMappingType = mt
        Select Case mt
            Case MappingTypes.Units
                sT = "UNITS"
                curAR = gCore.CurrentGroup.Units
            Case MappingTypes.CommonAreas
                sT = "COMMON AREAS"
                curAR = gCore.CurrentGroup.CommonAreas
            Case MappingTypes.Assets
                sT = "ASSETS"
                ' Assets use the group's CommonAreas list, the same list as common areas.
                curAR = gCore.CurrentGroup.CommonAreas
            Case MappingTypes.SubGroups
                sT = "SUB-GROUPS"
                curAR = gCore.CurrentGroup.Groups
        End Select
        Me.Text = "Plat Mapper - Mapping " + sT + " for " + gCore.CurrentGroup.Name

    End Sub

    ''' <summary>
    ''' Runs the same import as the image toolbar button.
    ''' </summary>
    Private Sub mnuImageImportPlatImage_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuImageImportPlatImage.ItemClick
        tsbImage.PerformClick()
    End Sub

#End Region

    ''' <summary>
    ''' Lists the four corners of a rectangle.
    ''' </summary>
    Public Enum MouseCorners
        UpperLeft
        UpperRight
        LowerLeft
        LowerRight
    End Enum

    ''' <summary>
    ''' Sort orders for the list; mSortBy starts at LotNumber.
    ''' </summary>
    Public Enum SortTypes
        LotNumber
        UnitNumber
        Address
        AddressUnitNumberFirst
    End Enum

End Class
