' Lets a maintenance problem form place the problem on a scaled platform picture and manage the
' pictures attached to it. The platform panel's Paint handler fits the platform bitmap into the
' panel, records the drawn area in curPolyRect and draws a marker at the location held in
' txtLocX/txtLocY. A double-click inside that area is converted back to platform coordinates
' through polyRect and written to those text boxes, so the panel must have been painted with a
' bitmap before a double-click can map. The picture list shows the selected PicRec and loads its
' file from the PicRecs folder under the unified user settings path. Adding goes through frmPicRec
' and a background worker with a modal status dialog, editing through frmPicRec and PicRec.Save,
' and deleting through PicRec.Delete; each method wraps its body in the same timing log (Enter,
' then Fault and rethrow on error, then elapsed time in Finally).
#Region " Imports "

Imports System.IO
Imports System.ComponentModel
Imports Common_Objects.Classes
Imports Common_Objects.Maintenance
Imports DevExpress.XtraGrid.Views.Base
Imports ControlsLib
Imports Common_Objects
Imports DevExpress.XtraEditors.Repository
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports DevExpress.XtraBars
Imports UtilityClasses.Imaging

#End Region

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Shared Variables "

#End Region

#Region " Controls "

#End Region

#Region " Problem:  Control Event "

    ''' <summary>
    ''' Turns a double-click on the platform panel into a problem location in platform coordinates.
    ''' Only points inside curPolyRect, the area the Paint handler last drew the bitmap into, count;
    ''' a click anywhere else clears the location.
    ''' </summary>
    Private Sub pnlPlat_MouseDoubleClick(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.MouseEventArgs
    ) Handles pnlPlat.MouseDoubleClick

    '**********************************************************************
    ' Platform
    '   This routine sets the location of the problem once a platform
    '   location has been double clicked.
    '**********************************************************************  

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim cPT As Point

            ' curPolyRect is only replaced by pnlPlat_Paint when a platform bitmap is present, so
            ' a click maps against the most recent painted layout.
            If curPolyRect.Contains(e.X, e.Y) Then
                cPT = GetTruePointFromScaledPoint(e.X, e.Y)
                ' The text boxes hold the location in platform coordinates, and pnlPlat_Paint
                ' reads them back to place the marker, so they rather than BlipPT are the lasting
                ' record.
                txtLocX.Text = cPT.X
                txtLocY.Text = cPT.Y
                If curGroup.EnableGPS Then
                End If
                ' Set blip
                BlipPT = New Point(e.X, e.Y)
                ' The repaint recomputes BlipPT from the text boxes, so after the round trip
                ' through integer rounding the marker can sit a pixel away from the clicked point.
                pnlPlat.Refresh()
            Else
                ' No repaint is requested on this path, so the marker shown changes only on the
                ' panel's next paint.
                txtLocX.Text = ""
                txtLocY.Text = ""
                BlipPT = Point.Empty
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on success and on failure, so the elapsed time is logged even when the
            ' exception is rethrown.
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Maps a panel point to platform coordinates by removing the drawn area's offset, dividing by
    ''' the on-screen scale, then adding the platform rectangle's origin. Example: polyRect at
    ''' (100,50) and 200 wide, curPolyRect at (10,20) and 400 wide give scale 2, so (210,120)
    ''' becomes (100,50) and then (200,100).
    ''' </summary>
    Private Function GetTruePointFromScaledPoint(ByVal X As Integer, ByVal Y As Integer) As Point

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {X, Y}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim scaleFactor As Single

            ' One factor, taken from the widths alone, is applied to both axes. If curPolyRect has
            ' zero width the factor is 0, the divisions give infinity, and assigning that back to
            ' Integer throws; the error is logged and rethrown.
            scaleFactor = CSng(curPolyRect.Width / Me.polyRect.Width)
            ' Assigning the Single result back to the Integer parameter rounds to the nearest
            ' integer, with ties going to even.
            X = (X - Me.curPolyRect.X) / scaleFactor
            Y = (Y - Me.curPolyRect.Y) / scaleFactor

            X = X + polyRect.Left
            Y = Y + polyRect.Top

            Return New Point(X, Y)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Function

    ''' <summary>
    ''' Inverse of GetTruePointFromScaledPoint, used by pnlPlat_Paint to place the marker: it
    ''' subtracts the platform origin, multiplies by the scale and adds the drawn area's origin.
    ''' With the same rectangles, (200,100) becomes (100,50) and then (210,120).
    ''' </summary>
    Private Function GetScaledPointFromTruePoint(ByVal X As Integer, ByVal Y As Integer) As Point

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {X, Y}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim scaleFactor As Single

            ' curPolyRect must already hold the current drawn area; pnlPlat_Paint sets it just
            ' before calling here.
            scaleFactor = CSng(curPolyRect.Width / Me.polyRect.Width)

            'Table must be set at this point, so translation should be ok

            X = X - Me.polyRect.Left
            Y = Y - Me.polyRect.Top

            X = (X * scaleFactor) + Me.curPolyRect.Left
            Y = (Y * scaleFactor) + Me.curPolyRect.Top

            Return New Point(X, Y)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Function

#End Region

#Region " Pictures:  Event Handlers "

    ''' <summary>
    ''' Fits a clone of platBMP into the panel, keeping its aspect ratio and centring it. It stores
    ''' the drawn area in curPolyRect for the coordinate helpers and then draws the location marker.
    ''' Without a bitmap the panel is simply filled with the control colour.
    ''' </summary>
    Private Sub pnlPlat_Paint(ByVal sender As Object,
                              ByVal e As PaintEventArgs) Handles pnlPlat.Paint

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim g As Graphics
            Try
                g = e.Graphics

                If platBMP IsNot Nothing Then
                    ' Initialize vars
                    Dim gdiBMP = CType(platBMP.Clone, Bitmap)
                    ' ratio stays 1 for a zero-height bitmap, so the image is then fitted as a
                    ' square.
                    Dim ratio As Single = 1
                    Dim startX, startY, w, h As Integer
                    Dim padding = 6

                    ' Get bitmap ratio
                    startX = 0
                    startY = 0
                    w = 0
                    h = 0
                    If gdiBMP.Height > 0 Then
                        ratio = CSng(gdiBMP.Width / gdiBMP.Height)
                    End If

                    ' Test ratios and set sizing accordingly
                    If pnlPlat.Width / pnlPlat.Height > ratio Then
                        ' Here w holds the drawn height and h the drawn width, matching
                        ' Rectangle(startX, startY, h, w) below. A panel relatively wider than the
                        ' image is filled to its height and centred across: a 400x200 panel and a
                        ' 100x100 image give 200x200 with startX 100.
                        w = pnlPlat.Height
                        h = pnlPlat.Height * ratio
                        startX = (pnlPlat.Width - h) / 2
                    Else
                        ' Otherwise the image fills the panel's width and is centred vertically. A
                        ' 400x200 panel and a 300x100 image (ratio 3) give height 133, width 400
                        ' and startY (200-133)/2 = 33.5, which rounds to 34.
                        w = pnlPlat.Width / ratio
                        h = pnlPlat.Width
                        startY = (pnlPlat.Height - w) / 2
                    End If

                    ' Set containing rectangle for the 
                    ' plat bitmap.  Needed for translation 
                    ' of coordinates.
                    curPolyRect = New Rectangle(startX, startY, h, w)

                    ' Finally, draw the image on the platform panel canvas
                    g.DrawImage(gdiBMP, curPolyRect)
                    ' Only the clone is disposed; platBMP itself stays available for later paints.
                    gdiBMP.Dispose()

                    ' Draw a blip at the X, Y coordinates.
                    If (AlmeVo.xNullFunctions.iNull(Me.txtLocX.Text, 0, True) <> 0) Or (AlmeVo.xNullFunctions.iNull(Me.txtLocY.Text, 0, True) <> 0) Then
                        ' The marker is recomputed from the text boxes on every paint, so it
                        ' follows panel resizes. A location of exactly 0,0 counts as no location
                        ' and draws no marker.
                        BlipPT = GetScaledPointFromTruePoint(CType(AlmeVo.xNullFunctions.iNull(Me.txtLocX.Text, 0, True), Integer),
                                                             CType(AlmeVo.xNullFunctions.iNull(Me.txtLocY.Text, 0, True), Integer))
                    Else
                        BlipPT = Point.Empty
                    End If
                    If BlipPT <> Point.Empty Then
                        ' padding (6) sets the marker size. CInt(6/2) = 3, so each diagonal
                        ' reaches 3 pixels either side of the centre, and the ellipses span 11x10
                        ' pixels starting 6 left of and 5 above it.
                        Dim sizeOfBlip = New System.Drawing.Size(padding, padding)
                        Dim width = sizeOfBlip.Width
                        Dim height = sizeOfBlip.Height
                        Dim pen = New Pen(Color.Red, 2)
                        Dim X, Y As Integer
                        ' Even coordinates are moved down by one so the centre always lands on an
                        ' odd pixel; for example, 210 becomes 209 while 121 stays. This also holds
                        ' for negatives, since -4 Mod 2 is 0.
                        If BlipPT.X Mod 2 = 0 Then
                            X = BlipPT.X - 1
                        Else
                            X = BlipPT.X
                        End If
                        If BlipPT.Y Mod 2 = 0 Then
                            Y = BlipPT.Y - 1
                        Else
                            Y = BlipPT.Y
                        End If
                        ' The light filled ellipse goes down first so the red cross and the red
                        ' outline ellipse, which has the same bounds, are drawn on top of it.
                        Using brush As New SolidBrush(Color.LightGoldenrodYellow)
                            g.FillEllipse(brush, X - CInt(width / 2) - 3, Y - CInt(height / 2) - 2, width + 5, height + 4)
                        End Using
                        g.DrawLine(pen, X - CInt(width / 2), Y - CInt(height / 2), X + CInt(width / 2), Y + CInt(height / 2))
                        g.DrawLine(pen, X - CInt(width / 2), Y - CInt(height / 2), X + CInt(width / 2), Y + CInt(height / 2))
                        g.DrawLine(pen, X - CInt(width / 2), Y + CInt(height / 2), X + CInt(width / 2), Y - CInt(height / 2))
                        g.DrawLine(pen, X - CInt(width / 2), Y + CInt(height / 2), X + CInt(width / 2), Y - CInt(height / 2))
                        g.DrawEllipse(pen, X - CInt(width / 2) - 3, Y - CInt(height / 2) - 2, width + 5, height + 4)
                        pen.Dispose()
                    End If
                Else
                    ' With no bitmap curPolyRect keeps its last value; only a successful paint
                    ' above replaces it.
                    g.FillRectangle(SystemBrushes.Control, Me.pnlPlat.ClientRectangle)
                End If

                g = Nothing
            Catch ex As Exception

                ' Any drawing failure ends up here, including one that GetScaledPointFromTruePoint
                ' has logged and rethrown. The panel is blanked and the error is not passed on, so
                ' the outer handler never sees it; a failure while blanking is ignored as well.
                Try
                    e.Graphics.FillRectangle(SystemBrushes.Control, Me.pnlPlat.ClientRectangle)
                Catch
                End Try
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the toolbar and detail fields in step with the selected PicRec, loads its file into
    ''' pbMain and sizes the box to fit the pictures tab.
    ''' </summary>
    Private Sub lstPictures_SelectedIndexChanged(ByVal sender As Object,
                                                 ByVal e As EventArgs) Handles lstPictures.SelectedIndexChanged

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim p As PicRec
            Dim fullPath As String
            Dim bmpBuffer As Image, w, h As Integer

            ' Enable or disable the edit and delete 
            ' toolbar buttons based on whether or not 
            ' there are items in the listbox.
            Me.tsbEditPicture.Enabled = Not (Me.lstPictures.SelectedItem Is Nothing)
            Me.tsbDeletePicture.Enabled = Not (Me.lstPictures.SelectedItem Is Nothing)
            Me.tsbViewPicture.Enabled = Not (Me.lstPictures.SelectedItem Is Nothing)
            ' With no selection the detail text boxes keep their previous contents; only saving
            ' and caption editing are turned off.
            If Me.lstPictures.SelectedItem Is Nothing Then
                ' Disable components
                Me.tsbSavePicture.Enabled = False
                Me.txtPicCaption.ReadOnly = True
            Else
                ' Set the picture record that was selected
                p = CType(Me.lstPictures.SelectedItem, PicRec)

                ' Update the file path control
                Me.txtPicFilename.Text = p.Filename

                ' Update the caption control
                Me.txtPicCaption.Text = p.Caption

                ' Update the author control
                Me.txtPicAuthor.Text = p.Author

                ' Enable the text box control
                Me.txtPicCaption.ReadOnly = False

                ' Make sure the main pic box picture
                ' image is nothing.
                Me.pbMain.Image = Nothing

                ' Load errors stay inside this block: the buffer is disposed, pbMain stays empty
                ' because it was cleared above, and the error is neither logged nor shown.
                Try
                    ' Load a new bitmap from the "PicRecs"
                    ' subfolder of the user settings folder.
                    Dim minGlob As New MiniGlobals
                    Dim unifiedSettingsPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

                    ' The settings path is joined without adding a separator, so it has to end
                    ' with one for the file to be found.
                    fullPath = String.Format("{0}PicRecs\{1}", unifiedSettingsPath, p.Filename)

                    Using fs As New FileStream(fullPath, FileMode.Open, FileAccess.Read)
                        bmpBuffer = Image.FromStream(fs)

                        UtilityClasses.Imaging.ImageHelper.FixImageOrientation(bmpBuffer)

                        ' Compute dimensions for image box.
                        w = Math.Min(bmpBuffer.Width, Me.tpPictures.Right - Me.pbMain.Left - 8)
                        ' The available space is the tab's right edge less the picture box's left
                        ' edge and an 8-pixel margin across, and the tab height less 22 down.
                        ' Math.Min means an image smaller than the space is never enlarged.
                        h = Math.Min(bmpBuffer.Height, Me.tpPictures.Height - 22)

                        ' Resize picture box based on the image dimensions
                        ' and the pix rec panel dimensions.
                        If bmpBuffer.Width > bmpBuffer.Height Then
                            ' Landscape images are sized by width alone, and portrait or square
                            ' ones by height alone, with the other side following the image's
                            ' proportions. For example, a 1600x1200 image with 500 pixels of room
                            ' becomes 500x375.
                            Me.pbMain.Width = w
                            Me.pbMain.Height = bmpBuffer.Height / bmpBuffer.Width * w
                        Else
                            Me.pbMain.Height = h
                            Me.pbMain.Width = bmpBuffer.Width / bmpBuffer.Height * h
                        End If

                        ' Create an image on the pic box by 
                        ' cloning the buffer.
                        Me.pbMain.Image = CType(bmpBuffer.Clone, Image)

                        ' Enable save button.
                        Me.tsbSavePicture.Enabled = True

                        ' pbMain holds its own clone, so the buffer is disposed here. Setting it
                        ' to Nothing stops the Catch below from disposing it a second time if a
                        ' later step throws.
                        bmpBuffer.Dispose()
                        bmpBuffer = Nothing

                        ' Close the file stream.
                        fs.Close()
                    End Using
                Catch ex As Exception
                    If bmpBuffer IsNot Nothing Then bmpBuffer.Dispose()
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Collects a new picture through frmPicRec and starts its upload on a background worker. An
    ''' unsaved problem (ProblemID 0) is saved first so the picture has an ID to refer to; if that
    ''' save fails, nothing further happens.
    ''' </summary>
    Private Sub tsbAddPicture_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles tsbAddPicture.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim f As frmPicRec
            Dim p As PicRec

            ' Initialize object variables
            ' and set properties.
            f = New frmPicRec(AlmeVo.Enums.ObjectTypes.Problem)
            f.Text = "Add Picture"
            ' The author is the current user's first and last name; Trim removes the joining space
            ' when either part is missing.
            f.lblAuthor.Text = String.Format("{0} {1}", SharedObjects.Globals.gUsr.FirstName, SharedObjects.Globals.gUsr.LastName).Trim
            f.chkPicture.Checked = True
            f.chkRecording.Checked = False
            f.lblPicture.Visible = True
            f.pbMain.Visible = True
            f.btnPlayRecording.Visible = False
            ' The file filter is built from imageExtensions; for example, jpg and png give Picture
            ' files|*.jpg;*.png.
            f.ofd.Filter = String.Format("Picture files|{0}", String.Join(";", Me.imageExtensions.Select(Function(extension) $"*.{extension}")))

            ' Show form.
            If f.ShowDialog = DialogResult.OK Then
                ' Set picture record object and
                ' load image from file.
                p = New PicRec
                p.Path = f.txtFilePath.Text
                p.Caption = f.txtCaption.Text
                p.RefType = PicRec.ReferenceTypes.Problems
                ' OrElse means SaveProblem runs only when the problem has no ID yet; RefID is then
                ' read from curProblem.
                If Me.curProblem.ProblemID <> 0 OrElse SaveProblem(False) Then
                    p.RefID = Me.curProblem.ProblemID
                    p.Type = PicRec.PicRecTypes.Maintenance
                    p.UploadPicRec = True
                    p.Author = f.lblAuthor.Text
                    ' The worker receives a one-item list as its argument; the picture is not
                    ' added to lstPictures here.
                    Dim picList = New List(Of PicRec) From {p}
                    Me.continueUploadPicture = True
                    ' A new worker is created for each upload, with progress reporting on and
                    ' cancellation off.
                    Me.bwLoad = New BackgroundWorker With {
                        .WorkerSupportsCancellation = False,
                        .WorkerReportsProgress = True
                    }
                    ' The worker starts before the modal status dialog opens, and ShowDialog
                    ' blocks this handler until that dialog is closed.
                    Me.bwLoad.RunWorkerAsync(picList)
                    Me.fStatus = New frmStatus(String.Empty, True, True, False)
                    Me.fStatus.ShowDialog()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Toolbar entry to EditPicture; double-clicking the list uses the same routine.
    ''' </summary>
    Private Sub tsbEditPicture_Click(ByVal sender As Object,
                                     ByVal e As EventArgs) Handles tsbEditPicture.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            EditPicture()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Edits the selected picture in frmPicRec and saves it. It does nothing unless a picture is
    ''' selected and its image is loaded in pbMain, so a picture whose file failed to load cannot be
    ''' edited here.
    ''' </summary>
    Private Sub EditPicture()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim p As PicRec
            Dim f As frmPicRec
            Dim errMsg As String

            If Me.lstPictures.SelectedItem IsNot Nothing And
            Me.pbMain.Image IsNot Nothing Then
                ' Set the picture record that was selected
                p = CType(Me.lstPictures.SelectedItem, PicRec)

                ' Initialize object variables
                ' and set properties.
                f = New frmPicRec(AlmeVo.Enums.ObjectTypes.Problem)
                errMsg = ""
                f.Text = "Edit Picture"
                f.lblAuthor.Text = p.Author
                ' The dialog starts with the local file path. After OK, the path is compared
                ' against this same string to tell whether a different file was chosen.
                f.txtFilePath.Text = String.Format("{0}PicRecs\{1}", gUnifiedUserSettingsPath, p.Filename)
                f.txtCaption.Text = p.Caption
                ' The dialog gets its own clone, so it does not share pbMain's image.
                f.Image = CType(Me.pbMain.Image.Clone, Bitmap)
                f.chkPicture.Checked = True
                f.chkRecording.Checked = False
                f.lblPicture.Visible = True
                f.pbMain.Visible = True
                f.btnPlayRecording.Visible = False
                f.ofd.Filter = "Picture files|*.bmp;*.jpg;*.jpeg;*.gif"

                ' Show form.
                If f.ShowDialog = DialogResult.OK Then
                    ' Release all buffer images by
                    ' setting them to nothing.
                    f.Image = Nothing
                    ' The images are released before saving; the list refresh at the end reloads
                    ' pbMain from disk.
                    Me.pbMain.Image = Nothing
                    f.pbMain.Image = Nothing

                    ' Update UploadPicRec property
                    If f.txtFilePath.Text = String.Format("{0}PicRecs\{1}", gUnifiedUserSettingsPath, p.Filename) Then
                        ' Make sure path stays blank on object on returning
                        ' from the pic rec form if nothing has changed.
                        p.Path = ""
                        ' Unchanged file: a blank Path and UploadPicRec False mean only the
                        ' caption and the other fields are saved.
                        p.UploadPicRec = False
                    Else
                        ' Set image path to whatever value the
                        ' pic rec form outputs.
                        p.Path = f.txtFilePath.Text
                        ' Different file: its path is kept and the record is flagged for upload.
                        p.UploadPicRec = True
                    End If

                    ' Set the remaining properties from the
                    ' edit form.
                    p.Caption = f.txtCaption.Text
                    p.RefType = PicRec.ReferenceTypes.Problems
                    p.RefID = Me.curProblem.ProblemID
                    p.Type = PicRec.PicRecTypes.Maintenance
                    p.Author = f.lblAuthor.Text
                    ' Save reports problems through errMsg, and a message is shown for them. The
                    ' list refresh below still runs in either case.
                    p.Save(errMsg)
                    If Not String.IsNullOrEmpty(errMsg) Then MsgBox(errMsg, MsgBoxStyle.Exclamation, "Save Picture")


                    '   Raise SelectedIndexChanged event
                    Me.lstPictures_SelectedIndexChanged(New Object, New System.EventArgs)
                End If
                ' Disposed whether or not the dialog was confirmed.
                f.Dispose()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected picture after confirmation, removes it from the list and from the
    ''' problem's Pictures, then selects a neighbouring item.
    ''' </summary>
    Private Sub tsbDeletePicture_Click(ByVal sender As Object,
                                       ByVal e As EventArgs) Handles tsbDeletePicture.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim p As PicRec
            Dim ndx As Integer
            Dim errMsg As String

            If Me.lstPictures.SelectedItem IsNot Nothing Then
                If MsgBox("Are you sure you want to delete this picture?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    p = CType(Me.lstPictures.SelectedItem, PicRec)
                    ndx = Me.lstPictures.SelectedIndex

                    errMsg = ""
                    ' On a reported error nothing is removed locally; Exit Sub still runs the
                    ' Finally, so the timing is logged.
                    p.Delete(errMsg)
                    If Not String.IsNullOrEmpty(errMsg) Then
                        MsgBox(errMsg, MsgBoxStyle.Exclamation, "Delete Picture")
                        Exit Sub
                    End If
                    Me.lstPictures.Items.Remove(p)
                    Me.curProblem.Pictures.Remove(p)

                    ' Set selected index
                    If Me.lstPictures.Items.Count > 0 Then
                        ' The same index is kept, which now holds the next item, unless the last
                        ' item was deleted. With three items, deleting index 2 selects index 1,
                        ' while deleting index 0 selects the former second item, now at index 0.
                        If ndx = Me.lstPictures.Items.Count Then
                            Me.lstPictures.SelectedIndex = ndx - 1
                        Else
                            Me.lstPictures.SelectedIndex = ndx
                        End If
                    Else
                        ' Nothing remains to select, so the detail fields and the image are
                        ' cleared directly.
                        Me.txtPicCaption.Text = ""
                        Me.txtPicAuthor.Text = ""
                        Me.txtPicFilename.Text = ""
                        Me.pbMain.Image = Nothing
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking a list item edits it, the same as the toolbar's edit button.
    ''' </summary>
    Private Sub lstPictures_DoubleClick(ByVal sender As Object,
                                        ByVal e As System.EventArgs) Handles lstPictures.DoubleClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            EditPicture()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try

    End Sub

#End Region

End Class
