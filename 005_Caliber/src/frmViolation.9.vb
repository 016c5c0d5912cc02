' Drives part of the violation form: it enables toolbar buttons from the hearing and picture
' selections, crops the group's plat image to the unit's mapped polygon and paints it scaled into
' pnlPlat with a location marker, converts between panel and plat pixel coordinates, and shows and
' adds pictures. The methods share state: polyRect is the crop in plat coordinates, platBMP the
' cropped copy, and curPolyRect where Paint last drew that crop in the panel. txtLocX and txtLocY
' hold the true plat location, and Paint rebuilds BlipPT from them on every redraw.
' CreatePlatImage must run before Paint can show an image, and Paint must run before a
' double-click can convert points, because only Paint sets curPolyRect here.
Imports CaliberData
Imports CaliberPrinting
Imports Common_Objects
Imports CommonClasses
Imports CommonObjects
Imports Document_Objects
Imports AlmeVo
Imports SharedObjects
Imports StaticObjects.Classes
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports UtilityClasses.Imaging

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub dgHearings_SelectionChanged(sender As Object, e As EventArgs) Handles dgHearings.SelectionChanged

        ' Every handler here follows the same pattern: Enter with its arguments, Fault and rethrow
        ' on an escaping exception, and Log the elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            With Me
                ' Edit and Delete stay enabled only while at least one hearing row is selected.
                .tsbEditHearing.Enabled = (.dgHearings.SelectedRows.Count > 0)
                .tsbDeleteHearing.Enabled = (.dgHearings.SelectedRows.Count > 0)
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the group's plat if needed, clones it into origPlat, and copies the pixels inside the
    ''' unit polygon's bounds into platBMP. The inner Catch swallows every error silently, so on
    ''' failure bLocationLoaded is left unset and no exception reaches the logger.
    ''' </summary>
    Private Sub CreatePlatImage()

        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                ' LoadPlatImage is only asked once per call; if it still yields nothing, the early
                ' exit leaves platBMP and polyRect untouched and skips the refresh.
                If curGroup.PlatImage Is Nothing Then curGroup.LoadPlatImage(False)
                If (curGroup.PlatImage Is Nothing) Then
                    Exit Sub
                Else
                    ' origPlat is a copy, so the crop below reads from it rather than from the
                    ' group's image.
                    origPlat = curGroup.PlatImage.Clone
                End If

                If origPlat IsNot Nothing Then
                    polyRect = GetPolyRect(curUnit.MappedArea.Poly, origPlat)
                    ' A crop equal to the default value is skipped, which leaves platBMP as it was
                    ' before.
                    If polyRect <> Nothing Then
                        Try
                            platBMP = New Bitmap(polyRect.Width, polyRect.Height)

                            Dim i As Integer
                            Dim j As Integer

                            ' Pixel (i, j) of platBMP comes from origPlat at (i + polyRect.X, j +
                            ' polyRect.Y). For example, polyRect (100, 50, 40, 30) copies plat
                            ' columns 100 to 139 and rows 50 to 79.
                            For i = 0 To platBMP.Width - 1
                                For j = 0 To platBMP.Height - 1

                                    'Role, and pixels as they are...
                                    platBMP.SetPixel(i, j, origPlat.GetPixel(i + polyRect.X, j + polyRect.Y))

                                Next
                            Next

                        Catch ex As Exception
                            ' A crop reaching past the plat's edge makes GetPixel throw. Clearing
                            ' both fields here makes Paint fall back to a blank panel.
                            platBMP = Nothing
                            polyRect = Nothing
                        End Try

                    End If
                Else
                    platBMP = Nothing
                    polyRect = Nothing
                End If

                ' Forces Paint to redraw with the new platBMP and to recompute curPolyRect.
                pnlPlat.Refresh()

                ' The flag is set even when the copy failed and platBMP was cleared, as long as no
                ' exception escaped the steps above.
                bLocationLoaded = True

            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the coordinate boxes is what really removes the marker, because Paint rebuilds
    ''' BlipPT from the text. Their TextChanged handler then triggers the redraw.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            With Me
                .BlipPT = Point.Empty
                .txtLocX.Text = ""
                .txtLocY.Text = ""
                .txtLatitude.Text = ""
                .txtLongitude.Text = ""
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub txtLocX_TextChanged(sender As Object, e As EventArgs) Handles txtLocY.TextChanged, txtLocX.TextChanged
        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' Both coordinate boxes share this handler, so the marker follows typed values.
            ' Clearing both boxes repaints twice.
            pnlPlat.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    Private Sub pnlPlat_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles pnlPlat.MouseDoubleClick

        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            With Me
                ' Only clicks inside the drawn crop count; curPolyRect is in panel coordinates, as
                ' is e.
                If curPolyRect.Contains(e.X, e.Y) Then
                    Dim pt As Point = GetTruePointFromScaledPoint(e.X, e.Y)

                    ' The true plat coordinates go into the boxes, which are the lasting record of
                    ' the location. BlipPT below is overwritten from them on the next paint.
                    .txtLocX.Text = pt.X
                    .txtLocY.Text = pt.Y

                    If curGroup.EnableGPS Then
                    End If

                    .BlipPT = New Point(e.X, e.Y)

                    .pnlPlat.Refresh()

                Else
                    ' A click outside the image clears the location, and the TextChanged handler
                    ' repaints.
                    .txtLocX.Text = ""
                    .txtLocY.Text = ""
                    .BlipPT = Point.Empty
                End If
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Reverses Paint's scaling: it subtracts the drawn offset, divides by the scale, and adds the
    ''' crop origin. Only the width ratio is used, which relies on Paint keeping the aspect ratio.
    ''' For example, with polyRect (100, 50, 200, 100) and curPolyRect (0, 25, 400, 200) the scale
    ''' is 2, so the click (50, 75) gives (25, 25) and then (125, 75).
    ''' </summary>
    Private Function GetTruePointFromScaledPoint(X As Integer, Y As Integer) As Point
        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {X, Y}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim ImageScale As Single = curPolyRect.Width / polyRect.Width
            ' The quotient is Single and is rounded back into the Integer parameter on assignment.
            X =
            (X - curPolyRect.X) / ImageScale

            Y =
            (Y - curPolyRect.Y) / ImageScale

            X = X + polyRect.Left
            Y = Y + polyRect.Top

            Return New Point(X, Y)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    ''' <summary>
    ''' The inverse of GetTruePointFromScaledPoint. With the same rectangles, (125, 75) becomes (25,
    ''' 25) and then (25*2 + 0, 25*2 + 25) = (50, 75).
    ''' </summary>
    Private Function GetScaledPointFromTruePoint(X As Integer, Y As Integer) As Point
        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {X, Y}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim ImageScale As Single = curPolyRect.Width / polyRect.Width
            X = X - polyRect.Left
            Y = Y - polyRect.Top
            X = X * ImageScale + curPolyRect.Left
            Y = Y * ImageScale + curPolyRect.Top

            Return New Point(X, Y)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    ''' <summary>
    ''' Letterboxes the cropped plat into the panel, stores where it landed in curPolyRect, and
    ''' draws the marker for the coordinates held in the text boxes.
    ''' </summary>
    Private Sub pnlPlat_Paint(sender As Object, e As PaintEventArgs) Handles pnlPlat.Paint

        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                Dim g = e.Graphics

                If platBMP IsNot Nothing Then

                    ' The clone is drawn and then disposed, so platBMP itself is never handed to
                    ' DrawImage.
                    Dim drawBMP = platBMP.Clone

                    Dim imgRatio As Single = polyRect.Width / polyRect.Height
                    ' When the panel is proportionally wider than the crop, the image fills the
                    ' height and is centered horizontally; otherwise it fills the width and is
                    ' centered vertically. For example, a 400x300 panel and a 200x100 crop give
                    ' imgRatio 2 and a panel ratio of 1.33, so the image is drawn at 400x200 with
                    ' pbY 50.
                    Dim platRatio As Boolean = (pnlPlat.Width / pnlPlat.Height) > imgRatio

                    Dim pbX = 0
                    Dim pbY = 0
                    Dim pbWidth = 0
                    Dim pbHeight = 0

                    If platRatio Then
                        pbHeight = pnlPlat.Height
                        pbWidth = pnlPlat.Height * imgRatio
                        pbX = (pnlPlat.Width - pbWidth) / 2
                    Else
                        pbHeight = pnlPlat.Width / imgRatio
                        pbWidth = pnlPlat.Width
                        pbY = (pnlPlat.Height - pbHeight) / 2
                    End If

                    ' This rectangle is what the double-click hit test and both point conversions
                    ' rely on.
                    curPolyRect = New Rectangle(pbX, pbY, pbWidth, pbHeight)

                    g.DrawImage(drawBMP, curPolyRect)
                    CType(drawBMP, IDisposable).Dispose()

                    ' Each box is read through iNull with 0 as the fallback. A marker appears when
                    ' either coordinate is nonzero, so a stored location of (0, 0) is treated as
                    ' no location.
                    If (xNullFunctions.iNull(txtLocX.Text, 0, True) <> 0 Or xNullFunctions.iNull(txtLocY.Text, 0, True) <> 0) Then
                        BlipPT = GetScaledPointFromTruePoint(xNullFunctions.iNull(txtLocX.Text, 0, True), xNullFunctions.iNull(txtLocY.Text, 0, True))
                    Else
                        BlipPT = Point.Empty
                    End If

                    If (BlipPT <> Point.Empty) Then

                        ' The marker spans 13 pixels. CInt(13 / 2) rounds 6.5 to 6, so the cross
                        ' arms run from 6 pixels before the center to 6 pixels after it.
                        Dim sz As Size = New Size(13, 13)

                        Dim dX = sz.Width
                        Dim dY = sz.Height

                        Dim xPen = New Pen(Color.Red, 2)

                        Dim seX = BlipPT.X

                        ' An even center is moved back one pixel, so for example X 50 is drawn at
                        ' 49 while 51 stays at 51; the same applies to Y.
                        If (seX Mod 2 = 0) Then
                            seX = BlipPT.X - 1
                        Else
                            seX = BlipPT.X
                        End If

                        Dim seY = BlipPT.Y

                        If (seY Mod 2 = 0) Then
                            seY = BlipPT.Y - 1
                        Else
                            seY = BlipPT.Y
                        End If

                        Using haloBrush As New SolidBrush(Color.LightGoldenrodYellow)
                            ' The halo starts 9 pixels left and 8 pixels above the center and is
                            ' 18x17, the same bounds as the red outline drawn after the cross.
                            g.FillEllipse(haloBrush, seX - CInt(dX / 2) - 3, seY - CInt(dY / 2) - 2, dX + 5, dY + 4)
                        End Using

                        g.DrawLine(xPen, seX - CInt(dX / 2), seY - CInt(dY / 2), seX + CInt(dX / 2), seY + CInt(dY / 2))
                        g.DrawLine(xPen, seX - CInt(dX / 2), seY - CInt(dY / 2), seX + CInt(dX / 2), seY + CInt(dY / 2))
                        g.DrawLine(xPen, seX - CInt(dX / 2), seY + CInt(dY / 2), seX + CInt(dX / 2), seY - CInt(dY / 2))
                        g.DrawLine(xPen, seX - CInt(dX / 2), seY + CInt(dY / 2), seX + CInt(dX / 2), seY - CInt(dY / 2))

                        g.DrawEllipse(xPen, seX - CInt(dX / 2) - 3, seY - CInt(dY / 2) - 2, dX + 5, dY + 4)
                        xPen.Dispose()
                    End If

                Else
                    ' With no cropped plat, the panel is painted plain control color.
                    g.FillRectangle(SystemBrushes.Control, pnlPlat.ClientRectangle)
                End If

                g = Nothing

            Catch ex As Exception
                ' Any drawing error blanks the panel instead, and errors there are swallowed, so
                ' paint failures inside the inner Try never reach the logger.
                Try
                    ' Clear the panel.
                    e.Graphics.FillRectangle(SystemBrushes.Control, pnlPlat.ClientRectangle)
                Catch ex1 As Exception
                End Try
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub lstPictures_DoubleClick(sender As Object, e As EventArgs) Handles lstPictures.DoubleClick
        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' A double-click opens the same editing path as the Edit action.
            EditPicture()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Syncs the picture buttons and caption fields with the selection, then loads the selected
    ''' file into pbMain, sized to fit the tab. With no selection, the caption is made read-only but
    ''' the old field values stay.
    ''' </summary>
    Private Sub lstPictures_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPictures.SelectedIndexChanged

        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            With Me
                .tsbEditPicture.Enabled = (.lstPictures.SelectedItem IsNot Nothing)
                .tsbDeletePicture.Enabled = (.lstPictures.SelectedItem IsNot Nothing)
                .tsbViewPicture.Enabled = (.lstPictures.SelectedItem IsNot Nothing)
                If .lstPictures.SelectedItem Is Nothing Then
                    .txtPicCaption.ReadOnly = True
                    .tsbSavePicture.Enabled = False
                Else
                    Dim pr As PicRec = .lstPictures.SelectedItem
                    .txtPicCaption.ReadOnly = False
                    .txtPicFilename.Text = pr.Filename
                    .txtPicCaption.Text = pr.Caption
                    .txtPicAuthor.Text = pr.Author

                    ' The previous image is disposed before the new load, so its memory is
                    ' released even if the new file fails to open.
                    If .pbMain.Image IsNot Nothing Then
                        .pbMain.Image.Dispose()
                        .pbMain.Image = Nothing
                    End If

                    Try
                        Dim gg As New MiniGlobals

                        Dim sPicRecPath = gUnifiedUserSettingsPath

                        ' The file is looked up by name under the PicRecs folder of the unified
                        ' settings path, opened read-only.
                        Using bmpStream As New FileStream(sPicRecPath & "PicRecs\" & pr.Filename, FileMode.Open, FileAccess.Read)

                            Dim pic As Image = Image.FromStream(bmpStream)

                            UtilityClasses.Imaging.ImageHelper.FixImageOrientation(pic)

                            ' The box is capped both by the free tab space and by the image's own
                            ' size, so small pictures are not enlarged. A landscape image fits the
                            ' width, and a portrait or square one fits the height. For example, a
                            ' 1200x800 image with 600 pixels free gives a 600x400 box.
                            Dim maxWidth = Math.Min(pic.Width, .tbPictures.Right - .pbMain.Left - 8)
                            Dim maxHeight = Math.Min(pic.Height, .tbPictures.Height - 22)

                            If (pic.Width > pic.Height) Then
                                .pbMain.Width = maxWidth
                                .pbMain.Height = (pic.Height / pic.Width) * maxWidth
                            Else
                                .pbMain.Height = maxHeight
                                .pbMain.Width = (pic.Width / pic.Height) * maxHeight
                            End If

                            ' GDI+ images made from a stream need that stream kept open. Storing a
                            ' clone lets the stream and the original be released when the Using
                            ' block ends.
                            .pbMain.Image = pic.Clone
                            pic.Dispose()
                            pic = Nothing
                        End Using

                        GCwrap.Collect()
                    Catch ex As Exception
                    End Try

                    ' If loading failed, its Catch left pbMain empty, so Save stays disabled.
                    .tsbSavePicture.Enabled = (.pbMain.Image IsNot Nothing)
                End If
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the picture dialog set up for photos only and, on OK, saves a PicRec for the violation
    ''' and uploads it in the background while a status dialog is shown.
    ''' </summary>
    Private Sub tsbAddPicture_Click(sender As Object, e As EventArgs) Handles tsbAddPicture.ItemClick

        LoggingService.MethodTimeLogger.Enter(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim sError As String = ""

            Try
                With New frmPicRec(AlmeVo.Enums.ObjectTypes.Violation)
                    .Text = "Add Picture"
                    .lblAuthor.Text = (gUsr.FirstName & " " & gUsr.LastName).Trim
                    .chkPicture.Checked = True
                    .chkRecording.Checked = False
                    .lblPicture.Visible = True
                    .pbMain.Visible = True
                    .btnPlayRecording.Visible = False
                    ' Builds a filter from imageExtensions; for example, {"jpg", "png"} gives
                    ' "Picture files|*.jpg;*.png".
                    .ofd.Filter = String.Format("Picture files|{0}", String.Join(";", imageExtensions.Select(Function(extension) String.Format("*.{0}", extension))))
                    If .ShowDialog() = DialogResult.OK Then
                        Dim pr As New PicRec
                        pr.Path = .txtFilePath.Text
                        pr.Caption = .txtCaption.Text
                        pr.RefType = PicRec.ReferenceTypes.ViolationPicture

                        ' An unsaved violation has ID 0, so it is saved first, so that RefID below
                        ' gets a real ID and not 0.
                        If (curViolation.ViolationID = 0) Then
                            SaveViolation(False)
                        End If

                        pr.RefID = curViolation.ViolationID
                        pr.Type = PicRec.PicRecTypes.Photo
                        pr.UploadPicRec = True
                        pr.Author = .lblAuthor.Text

                        If Not pr.Save(sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Else

                            ' The worker is started with a one-item list before the modal status
                            ' form opens, so the upload is already running while ShowDialog blocks
                            ' this handler.
                            continueUploadPicture = True
                            bwPicturesUpload = New BackgroundWorker
                            bwPicturesUpload.WorkerSupportsCancellation = False
                            bwPicturesUpload.WorkerReportsProgress = True
                            Dim d As List(Of PicRec) = New List(Of PicRec)
                            d.Add(pr)
                            bwPicturesUpload.RunWorkerAsync(d)

                            fPicturesUploadStatus = New frmStatus(String.Empty, True, True, False)
                            fPicturesUploadStatus.ShowDialog()
                        End If
                    End If
                    ' The dialog is disposed whether or not the user pressed OK.
                    .Dispose()
                End With
                GCwrap.Collect()

            Catch ex As Exception
                ' Errors here are shown to the user and not rethrown, so the outer Fault logging
                ' only sees exceptions raised outside this block.
                sError = ex.ToString
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(MethodBase.GetCurrentMethod(), MethodInfo), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

End Class
