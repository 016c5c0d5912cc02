' Lets a user pick a TIFF or PDF file, splits it into one ViewerImagePage per page on a background
' worker, and shows one page at a time. TIFF pages appear as scaled bitmaps in pbMain; PDF pages
' are written out as single-page temp PDFs and loaded into wbMain. BrowseFiles starts bwParseFile
' and then blocks on a modal status dialog, which the worker's completion handler closes; after
' that it sets up the controls from fileType and calls ShowPage. Navigation, zoom and selection
' methods change the shared fields Pages, currentPage, zoom and lastSelPage, then call ShowPage to
' redraw. Selected pages are combined into a new inv*.pdf in the temp folder, removed from the
' viewer, and announced through EventFactory and the AttachedInvoice event.
Imports System.IO
Imports DevExpress.XtraBars
Imports System.Drawing.Imaging
Imports Common_Objects
Imports AlmeVo
Imports System.Text
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports ControlsLib
Imports StaticObjects.Classes


Public Class frmTiffViewer
    ''' <summary>
    ''' Zero-based index into Pages; ShowPage does nothing while it lies outside 0 to Pages.Count -
    ''' 1.
    ''' </summary>
    Private currentPage As Integer = 0
    ''' <summary>
    ''' An index into zoomValues, not a factor; ZoomIn and ZoomOut keep it between 0 and 4.
    ''' </summary>
    Private zoom As Integer = 0
    ''' <summary>
    ''' Scale factors applied on top of fit-to-panel; index 0 (factor 1) fits the page inside
    ''' pnlImage.
    ''' </summary>
    Private zoomValues() As Decimal = {1, 1.5, 2, 5, 10}
    ''' <summary>
    ''' Set to currentPage when that page ends up selected, otherwise reset to -1; a range toggle
    ''' runs from just past this anchor to currentPage.
    ''' </summary>
    Private lastSelPage As Integer = -1 'Used to select a range of pages when SHIFT+Space Bar is pressed.
    ''' <summary>
    ''' Set by the KeyDown handler of the form, txtFile and btnBrowse, and cleared by their KeyUp
    ''' handler.
    ''' </summary>
    Private bSHIFTPressed As Boolean = False
    ''' <summary>
    ''' Indexed by currentPage when a note is deleted.
    ''' </summary>
    Private arNote() As ArrayList 'An array of arraylists. One arraylist for each page to keep track of the NotePanels on the pnlImage.
    ''' <summary>
    ''' Replaced with a fresh list each time a file is parsed and emptied by ResetForm; list order
    ''' is page order.
    ''' </summary>
    Private Pages As New List(Of ViewerImagePage)
    ''' <summary>
    ''' Set from the file extension during parsing; decides the TIFF or PDF path in ShowPage, in
    ''' navigation focus and in attaching.
    ''' </summary>
    Private fileType As ViewerImagePage.DocumentTypes = ViewerImagePage.DocumentTypes.None
    ''' <summary>
    ''' Shown modally by BrowseFiles and closed by bwParseFile_RunWorkerCompleted, which ends that
    ''' modal wait.
    ''' </summary>
    Private WithEvents fStatus As frmStatus
    ''' <summary>
    ''' Set only when parsing meets an unsupported extension; BrowseFiles reads it after the status
    ''' dialog returns.
    ''' </summary>
    Private bFileLoadFailed As Boolean = False
    ''' <summary>
    ''' Written by the worker through ByRef parameters and read on the UI thread in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private mThreadError As String = ""
    Private mThreadSuccess As Boolean = False
    ''' <summary>
    ''' Stays Guid.Empty with the parameterless constructor; otherwise used to filter close requests
    ''' and to tag the events this form raises.
    ''' </summary>
    Private _creatorGuid As Guid = Guid.Empty

    ''' <summary>
    ''' Carries the full path of the PDF built from the selected pages.
    ''' </summary>
    Public Event AttachedInvoice(ByVal file As String)
    Public Event ClosedTiffViewer()


    ''' <summary>
    ''' This constructor does not subscribe to CloseFrmTiffViewer, so only a form built with a Guid
    ''' can be closed through EventFactory.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Change the icon
        Me.Icon = SharedObjects.Globals.Favicon

    End Sub

    Public Sub New(ByVal gGuid As Guid)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Change the icon
        Me.Icon = SharedObjects.Globals.Favicon

        _creatorGuid = gGuid

        ' Lets other code close this viewer by raising CloseFrmTiffViewer with the same Guid.
        AddHandler EventFactory.Factory.CloseFrmTiffViewer, AddressOf EventFactory_CloseFrmTiffViewer
    End Sub

    ''' <summary>
    ''' Requests for other Guids are ignored, so several viewers can be open and be closed one at a
    ''' time.
    ''' </summary>
    Private Sub EventFactory_CloseFrmTiffViewer(ByVal gGuid As Guid)
        If gGuid <> _creatorGuid Then Return
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks a file, parses it on bwParseFile while a status dialog blocks, then switches the
    ''' display to the picture box or the browser and shows the first page.
    ''' </summary>
    Private Sub BrowseFiles()
        ' A cancelled dialog or a file that no longer exists clears the viewer instead of keeping
        ' the previous file.
        If ofd.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            ResetForm()
            Exit Sub
        End If

        If IO.File.Exists(ofd.FileName) = False Then
            ResetForm()
            Exit Sub
        End If

        txtFile.Text = ofd.FileName
        bFileLoadFailed = False
        ' TopMost is turned off while the status dialog is up and turned back on once the dialog
        ' returns.
        Me.TopMost = False
        ' The worker starts before fStatus is assigned; the progress handler checks fStatus for
        ' Nothing because of this. ShowDialog returns only when RunWorkerCompleted closes the
        ' dialog.
        bwParseFile.RunWorkerAsync(ofd.FileName)
        fStatus = New frmStatus("Processing file.", True, False, False)
        fStatus.ShowDialog()
        Me.TopMost = True

        ' Only the unsupported-type path sets this flag. An exception during parsing is reported
        ' by the completion handler instead, and the form goes on with whatever pages were added
        ' before it.
        If bFileLoadFailed Then
            ResetForm()
            Exit Sub
        End If

        ' TIFF uses the picture box with zoom; PDF fills the form with the browser and disables
        ' zoom, since the browser renders the page itself.
        Select Case fileType
            Case ViewerImagePage.DocumentTypes.TIFF
                pbMain.Visible = True
                wbMain.Visible = False
                wbMain.Dock = DockStyle.None
                tsOptionsZoomIn.Enabled = True
                tsOptionsZoomOut.Enabled = True
            Case ViewerImagePage.DocumentTypes.PDF
                pbMain.Visible = False
                wbMain.Visible = True
                wbMain.Dock = DockStyle.Fill
                tsOptionsZoomIn.Enabled = False
                tsOptionsZoomOut.Enabled = False
            Case Else
                pbMain.Visible = False
                wbMain.Visible = False
                wbMain.Dock = DockStyle.None
                tsOptionsZoomIn.Enabled = False
                tsOptionsZoomOut.Enabled = False
        End Select

        Try
            ' Next is enabled only when there are at least two pages; Previous starts disabled
            ' because the view starts on page 0.
            tsOptionsNextPage.Enabled = Pages.Count > 1
            tsOptionsPreviousPage.Enabled = False
            currentPage = 0
            tsOptionsContainer.Enabled = True
            tsOptionsContainer.Focus()
            ShowPage()
        Catch ex As Exception
            ' Any failure while showing the first page returns the form to its empty state.
            ResetForm()
        End Try

    End Sub

    ''' <summary>
    ''' Breaks a filename into one bitmap per page.  The images (pages) for the current file are stored in the Pages collection.
    ''' </summary>
    ''' <param name="filename">Full path and filename.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ParseFileIntoSeparateImages(ByVal filename As String, _
                                                 ByRef ermsg As String, _
                                                 ByRef ThreadSuccess As Boolean) As Boolean

        ' Runs on the worker thread. It returns True on success. ThreadSuccess is set to False,
        ' with the message in ermsg, only when an exception escapes. An unsupported or missing
        ' file returns False while ThreadSuccess stays True.
        Try
            ThreadSuccess = True
            Try
                ' Disposes the previous file's pages before replacing the list, so their bitmaps
                ' are released before new ones are loaded; errors here are ignored.
                If Not Pages Is Nothing Then
                    If Pages.Count > 0 Then
                        For Each page As ViewerImagePage In Pages
                            page.Dispose()
                        Next
                    End If
                    Pages = Nothing
                    Pages = New List(Of ViewerImagePage)
                End If
            Catch exp As Exception

            End Try

            'Clear the temp folder.
            bwParseFile.ReportProgress(0, "Clearing temp folder.")
            ' The temp folder is this setting followed directly by "temp\", so the setting must
            ' already end with a path separator.
            Dim sTempFolder As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath

            ' GetFiles throws when the temp folder does not exist, and the outer Catch turns that
            ' into a failed parse. For example, "Inv_2.PDF" and "scan.JPG" are deleted, but a
            ' GUID-named page PDF is kept, because only .bmp, .jpg and inv*.pdf names match.
            For Each fle As String In IO.Directory.GetFiles(sTempFolder & "temp\")
                If fle.ToLower.EndsWith(".bmp") Or fle.ToLower.EndsWith(".jpg") Or (fle.Substring(fle.LastIndexOf("\") + 1).ToLower.StartsWith("inv") And fle.ToLower.EndsWith(".pdf")) Then
                    'Delete the files that have been saved in the temp folder if they begin with INV or are JPG or BMP
                    Try
                        ' A file that cannot be deleted, for example one still open, is skipped
                        ' silently.
                        IO.File.Delete(fle)
                    Catch exp As Exception

                    End Try
                End If
            Next

            ' A missing file returns False without setting ThreadSuccess to False, so no error
            ' message is shown.
            If Not IO.File.Exists(filename) Then Return False

            ' Lower-casing lets ".TIF" and ".Pdf" match the cases below.
            Dim ext As String = Path.GetExtension(filename).ToLower
            Select Case ext
                Case ".tif", ".tiff"
                    'Add each page
                    fileType = ViewerImagePage.DocumentTypes.TIFF
                    ' Each frame is selected in turn and cloned, so every page owns its own
                    ' single-frame bitmap and the multi-frame source can be disposed after the
                    ' loop.
                    Dim img As Bitmap = Bitmap.FromFile(filename)
                    For frame As Integer = 0 To img.GetFrameCount(FrameDimension.Page) - 1
                        bwParseFile.ReportProgress(0, "Processing pages (" & frame + 1 & " of " & img.GetFrameCount(FrameDimension.Page) & ")")
                        Dim pg As New ViewerImagePage(ViewerImagePage.DocumentTypes.TIFF)
                        img.SelectActiveFrame(FrameDimension.Page, frame)
                        pg.Page = img.Clone
                        pg.SaveToTempFolder()
                        Pages.Add(pg)
                    Next
                    img.Dispose()
                Case ".pdf"
                    fileType = ViewerImagePage.DocumentTypes.PDF
                    Dim read As PdfReader = Nothing
                    ' pageNumber is iText's one-based page index, and frame is zero-based, so
                    ' pageNumber always equals frame + 1 inside the loop.
                    Dim pageNumber As Integer = 1
                    Dim numOfPages As Integer = 0
                    Dim encoding As New UTF8Encoding

                    ' This reader is used only for the page count and page sizes; each page is
                    ' copied through its own fresh reader, which is closed at the end of each
                    ' iteration.
                    read = New PdfReader(filename)
                    read.RemoveUnusedObjects()
                    numOfPages = read.NumberOfPages
                    For frame As Integer = 0 To numOfPages - 1
                        bwParseFile.ReportProgress(0, "Processing pages (" & frame + 1 & " of " & numOfPages & ")")
                        Dim pg As New ViewerImagePage(ViewerImagePage.DocumentTypes.PDF)
                        Dim reader As New PdfReader(filename)
                        ' Each page gets a unique GUID-named PDF in the temp folder; ShowPage
                        ' later navigates the browser to this path.
                        pg.Filename = sTempFolder & "temp\" & Guid.NewGuid.ToString & ".pdf"
                        reader.RemoveUnusedObjects()
                        ' The size with rotation is used so that a rotated page keeps its
                        ' displayed orientation in the one-page document.
                        Dim pageDim As Rectangle = read.GetPageSizeWithRotation(pageNumber)
                        Dim doc As Document = New Document(pageDim)
                        Dim copy As PdfCopy = New PdfCopy(doc, New FileStream(pg.Filename, FileMode.Create))
                        doc.Open()
                        Dim page As PdfImportedPage = copy.GetImportedPage(reader, pageNumber)
                        copy.SetFullCompression()
                        copy.AddPage(page)
                        pageNumber = pageNumber + 1
                        ' Closing the document finishes writing the one-page file before its
                        ' reader is closed.
                        doc.Close()
                        copy.Close()
                        reader.Close()
                        Pages.Add(pg)
                    Next

                    read.Close()

                Case Else
                    ' An unsupported type marks the load as failed so that BrowseFiles resets the
                    ' form.
                    fileType = ViewerImagePage.DocumentTypes.None
                    bFileLoadFailed = True
                    MsgBox("This file type is not supported.", MsgBoxStyle.Exclamation, "Unsupported File Type")
                    Return False
            End Select

            Return True
        Catch ex As Exception
            ' Passed back ByRef to mThreadSuccess and mThreadError for RunWorkerCompleted to
            ' report.
            ThreadSuccess = False
            ermsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Selects or deselects all pages.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectAll(ByVal e As Boolean)
        'Select all pages.
        For Each pg As ViewerImagePage In Pages
            pg.Selected = e
        Next
    End Sub

    ''' <summary>
    ''' Stops at the first selected page; an empty Pages list gives False.
    ''' </summary>
    Private Function AnyPagesSelected() As Boolean
        For Each pg As ViewerImagePage In Pages
            If pg.Selected Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Displays the current page and fits it to the window.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowPage()
        ' For TIFF it builds a new bitmap scaled to fit pnlImage at the current zoom, positions
        ' and optionally outlines it, and refreshes the picture box. For PDF it navigates the
        ' browser to the page's temp file. In both cases it updates the select toolbar state and
        ' the status captions.
        Try
            ' Guards the empty state: pnlMain_Resize calls this at load and after ResetForm, when
            ' Pages is empty.
            If currentPage < 0 Or currentPage >= Pages.Count Then Exit Sub
            Select Case fileType
                Case ViewerImagePage.DocumentTypes.TIFF
                    Dim img As Bitmap
                    ' Both sides are multiplied by the same factor, so these values only carry the
                    ' page's aspect ratio into the comparison below.
                    Dim newWidth As Integer = CType(Pages(currentPage).Page.Width * zoomValues(zoom), Integer)
                    Dim newHeight As Integer = CType(Pages(currentPage).Page.Height * zoomValues(zoom), Integer)

                    ' Compares how much taller and how much wider the page is than the panel, and
                    ' fits to whichever ratio is larger. Example at zoom 0 with an 850x1100 page
                    ' in a 400x600 panel: 1100/600 = 1.83 is not greater than 850/400 = 2.13, so
                    ' the else branch gives 398 wide and 1100/850*400 = 518 high.
                    If (CDbl(newHeight) / CDbl(pnlImage.Height)) > (CDbl(newWidth) / CDbl(pnlImage.Width)) Then
                        'the width is larger than the height when scaled.
                        img = New Bitmap(Pages(currentPage).Page.Clone, CInt(newWidth / newHeight * pnlImage.Height * zoomValues(zoom)), CType((pnlImage.Height * zoomValues(zoom) - 2), Integer))
                    Else
                        ' Fitted to width: the width is the panel width times the zoom factor
                        ' minus 2, and the height keeps the page's aspect ratio.
                        img = New Bitmap(Pages(currentPage).Page.Clone, CType(pnlImage.Width * zoomValues(zoom) - 2, Integer), CInt(newHeight / newWidth * pnlImage.Width * zoomValues(zoom)))
                    End If

                    ' The stored page is cloned and scaled into a new bitmap, so the drawing below
                    ' never touches the bitmap kept in Pages.
                    pbMain.Image = img

                    ' When fitted to height the image is centered horizontally, otherwise
                    ' vertically. Math.Max pins it to 0 once zoom makes it larger than the panel;
                    ' in the example above it sits at y = (600 - 518) / 2 = 41.
                    If (CDbl(newHeight) / CDbl(pnlImage.Height)) > (CDbl(newWidth) / CDbl(pnlImage.Width)) Then
                        'The width is larger than the heigh when scaled I will center the image vertically.
                        pbMain.Location = New Point(Math.Max(0, CInt((pnlImage.Width - img.Width) / 2)), 0)
                    Else
                        pbMain.Location = New Point(0, Math.Max(0, CInt((pnlImage.Height - img.Height) / 2)))
                    End If

                    ' A selected page gets a red one-pixel border drawn onto the display copy
                    ' only, so the border goes away on the next redraw after deselecting. The
                    ' toolbar glyph switches between images 1 and 0.
                    If Pages(currentPage).Selected Then
                        Using g As Graphics = Graphics.FromImage(img)
                            g.DrawRectangle(Pens.Red, 0, 0, img.Width - 1, img.Height - 1)
                        End Using
                        tsOptionsSelectCurrentPage.Glyph = ImageCollection1.Images.Item(1)
                        tsOptionsSelectCurrentPage.Caption = "Deselect Current Page"
                    Else
                        tsOptionsSelectCurrentPage.Glyph = ImageCollection1.Images.Item(0)
                        tsOptionsSelectCurrentPage.Caption = "Select Current Page"
                        pbMain.BackColor = Color.Transparent
                    End If

                    tsOptionsSelectAll.Enabled = Not AllSelected()
                    tsOptionsDeselectAll.Enabled = AnySelected()

                    ' Refresh is needed because the border is drawn after the image was assigned.
                    pbMain.Refresh()
                Case ViewerImagePage.DocumentTypes.PDF
                    ' PDF pages get the same toolbar state but no border, since the browser shows
                    ' the file itself.
                    If Pages(currentPage).Selected Then
                        tsOptionsSelectCurrentPage.Glyph = ImageCollection1.Images.Item(1)
                        tsOptionsSelectCurrentPage.Caption = "Deselect Current Page"
                    Else
                        tsOptionsSelectCurrentPage.Glyph = ImageCollection1.Images.Item(0)
                        tsOptionsSelectCurrentPage.Caption = "Select Current Page"
                        pbMain.BackColor = Color.Transparent
                    End If

                    tsOptionsSelectAll.Enabled = Not AllSelected()
                    tsOptionsDeselectAll.Enabled = AnySelected()


                    NavigateToDocument(Pages(currentPage).Filename)


            End Select


            ' Shows currentPage as one-based, for example "Page 3 of 7" for index 2.
            sbMain.Caption = "Page " & currentPage + 1 & " of " & Pages.Count
            sbSelected.Caption = "Selected Pages: " & SelectedCount()
            sbSeparator.Caption = " | "
        Catch ex As Exception
            MsgBox("An error occurred.  Please report this to Northwind Support.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The document text is cleared before navigating. While the browser is still busy the request
    ''' is dropped, so a quick page change can leave the earlier page showing.
    ''' </summary>
    Private Sub NavigateToDocument(ByVal documentPath As String)
        If Not wbMain.IsBusy Then
            wbMain.DocumentText = String.Empty
            wbMain.Navigate(documentPath)
        End If
    End Sub

    ''' <summary>
    ''' Removes every NotePanel from pnlImage after a page change. They are gathered first because
    ''' removing controls while enumerating pnlImage.Controls would alter the collection being
    ''' enumerated.
    ''' </summary>
    Private Sub UpdateNotes()
        Dim clist As New ArrayList

        For Each ctrl As System.Windows.Forms.Control In pnlImage.Controls
            If TypeOf (ctrl) Is NotePanel Then
                clist.Add(ctrl)
            End If
        Next
        For Each cpnl As NotePanel In clist
            pnlImage.Controls.Remove(cpnl)
        Next

    End Sub

    ''' <summary>
    ''' Enables Deselect All; gives False for an empty list.
    ''' </summary>
    Private Function AnySelected() As Boolean
        For Each pg As ViewerImagePage In Pages
            If pg.Selected = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Enables Select All when it returns False; an empty list counts as all selected and gives
    ''' True.
    ''' </summary>
    Private Function AllSelected() As Boolean
        For Each pg As ViewerImagePage In Pages
            If pg.Selected = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the total number of pages selected.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SelectedCount() As Integer
        Dim c As Integer = 0
        For Each pg As ViewerImagePage In Pages
            If pg.Selected Then c += 1
        Next
        Return c
    End Function


    ''' <summary>
    ''' ProcessCmdKey uses this so that arrow and space keys reach a note's text box while it is
    ''' being edited.
    ''' </summary>
    Private Function IsANoteBeingEdited() As Boolean
        For Each ctrl As System.Windows.Forms.Control In pnlImage.Controls
            If TypeOf (ctrl) Is NotePanel Then
                If CType(ctrl, NotePanel).IsEditing Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Moves to the next page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NextPage()
        ' On the last page the index stays put, but the buttons and focus are still refreshed
        ' below.
        If currentPage < Pages.Count - 1 Then
            currentPage += 1
            ShowPage()
            UpdateNotes()
        End If
        ' Both buttons are recomputed from the index, so they stay correct whichever path moved
        ' it.
        tsOptionsPreviousPage.Enabled = currentPage > 0
        tsOptionsNextPage.Enabled = currentPage < Pages.Count - 1
        Select Case fileType
            Case ViewerImagePage.DocumentTypes.TIFF
                ' Gives focus back to whichever control shows the page.
                pbMain.Select()
            Case ViewerImagePage.DocumentTypes.PDF
                wbMain.Select()
        End Select
    End Sub


    ''' <summary>
    ''' Moves to the previous page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreviousPage()
        If currentPage > 0 Then
            currentPage -= 1
            ShowPage()
            UpdateNotes()
        End If
        tsOptionsPreviousPage.Enabled = currentPage > 0
        tsOptionsNextPage.Enabled = currentPage < Pages.Count - 1
        Select Case fileType
            Case ViewerImagePage.DocumentTypes.TIFF
                pbMain.Select()
            Case ViewerImagePage.DocumentTypes.PDF
                wbMain.Select()
        End Select
    End Sub

    ''' <summary>
    ''' Moves to the last page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LastPage()
        ' With an empty Pages list this sets currentPage to -1; ShowPage's range guard then exits
        ' and both buttons end up disabled.
        currentPage = Pages.Count - 1
        ShowPage()
        UpdateNotes()
        tsOptionsPreviousPage.Enabled = currentPage > 0
        tsOptionsNextPage.Enabled = currentPage < Pages.Count - 1
        Select Case fileType
            Case ViewerImagePage.DocumentTypes.TIFF
                pbMain.Select()
            Case ViewerImagePage.DocumentTypes.PDF
                wbMain.Select()
        End Select
    End Sub


    ''' <summary>
    ''' Move to the first page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FirstPage()
        ' Always jumps to index 0 and lets ShowPage's guard handle an empty list.
        currentPage = 0
        ShowPage()
        UpdateNotes()
        tsOptionsPreviousPage.Enabled = currentPage > 0
        tsOptionsNextPage.Enabled = currentPage < Pages.Count - 1
        Select Case fileType
            Case ViewerImagePage.DocumentTypes.TIFF
                pbMain.Select()
            Case ViewerImagePage.DocumentTypes.PDF
                wbMain.Select()
        End Select
    End Sub

    ''' <summary>
    ''' Selects or deselects the current page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectCurrentPage()
        ' Shift with an anchor toggles a range instead of setting it, so pages already selected
        ' inside the range become deselected. Example: anchor 2 and current 5 toggles 3, 4 and 5;
        ' anchor 4 and current 1 toggles 1, 2 and 3; anchor equal to current toggles nothing.
        If bSHIFTPressed And lastSelPage >= 0 Then
            'Select a range.
            If currentPage > lastSelPage Then
                For i As Integer = lastSelPage + 1 To currentPage
                    Pages(i).Selected = Not Pages(i).Selected
                Next
            Else
                For i As Integer = currentPage To lastSelPage - 1
                    Pages(i).Selected = Not Pages(i).Selected
                Next
            End If
        Else
            ' Without Shift, or without an anchor, only the current page flips.
            Pages(currentPage).Selected = Not Pages(currentPage).Selected
        End If

        ' The current page becomes the new anchor only if it ended up selected, so the next Shift
        ' toggle starts from it.
        If Pages(currentPage).Selected Then
            lastSelPage = currentPage
        Else
            lastSelPage = -1
        End If
        ShowPage()
    End Sub

    ''' <summary>
    ''' Zooms in on an image.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ZoomIn()
        ' Stops at the last index, factor 10. The scroll position is reset before redrawing so the
        ' enlarged image starts at its top-left.
        If zoom < zoomValues.Length - 1 Then zoom += 1
        'Scroll the page to the top left.
        pnlImage.AutoScrollPosition = New System.Drawing.Point(0, 0)
        ShowPage()
        ' Each button is disabled at its end of the zoomValues range.
        tsOptionsZoomIn.Enabled = zoom < zoomValues.Length - 1
        tsOptionsZoomOut.Enabled = zoom > 0
    End Sub

    ''' <summary>
    ''' Zooms out on an image.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ZoomOut()
        ' Stops at index 0, which is fit-to-panel.
        If zoom > 0 Then zoom -= 1
        'Scroll the page to the top left.
        pnlImage.AutoScrollPosition = New System.Drawing.Point(0, 0)
        ShowPage()
        tsOptionsZoomIn.Enabled = zoom < zoomValues.Length - 1
        tsOptionsZoomOut.Enabled = zoom > 0
    End Sub

    ''' <summary>
    ''' Clears the viewer only when no file is loaded. Me.Close raises FormClosing, which runs
    ''' ClosingViewer.
    ''' </summary>
    Private Sub CloseViewer()
        If txtFile.Text = "" Then
            ResetForm()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The factory event carries the creator Guid so that listeners can tell which viewer closed;
    ''' the local event follows.
    ''' </summary>
    Private Sub ClosingViewer()
        EventFactory.Factory.RaiseClosingFrmTiffViewer(_creatorGuid)
        RaiseEvent ClosedTiffViewer()
    End Sub

    ''' <summary>
    ''' Returns the form to its no-file state and disables the toolbar container, so page commands
    ''' are unavailable until the next successful load.
    ''' </summary>
    Private Sub ResetForm()
        txtFile.Text = ""
        Pages.Clear()
        tsOptionsContainer.Enabled = False
        currentPage = 0
        pbMain.Visible = False
        wbMain.Visible = False
        txtFile.Focus()
        sbMain.Caption = ""
        sbSelected.Caption = ""
        sbSeparator.Caption = ""
    End Sub

#Region "Event Handlers"
    ''' <summary>
    ''' Clears the status captions and runs the resize logic once, which centers pnlControls;
    ''' ShowPage exits early because Pages is empty.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sbMain.Caption = ""
        sbSelected.Caption = ""
        sbSeparator.Caption = ""
        pnlMain_Resize(sender, e)

    End Sub

    ''' <summary>
    ''' Every way of closing, including the window's close box, passes through here, so the closing
    ''' events are always raised.
    ''' </summary>
    Private Sub frmTiffViewer_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClosingViewer()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        BrowseFiles()
    End Sub


    Private Sub tsOptionsZoomIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsZoomIn.ItemClick
        ZoomIn()
    End Sub

    Private Sub tsOptionsZoomOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsZoomOut.ItemClick
        ZoomOut()
    End Sub

    Private Sub tsOptionsFirstPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsFirstPage.ItemClick
        FirstPage()
    End Sub

    Private Sub tsOptionsPreviousPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsPreviousPage.ItemClick
        PreviousPage()
    End Sub

    Private Sub tsOptionsNextPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsNextPage.ItemClick
        NextPage()
    End Sub

    Private Sub tsOptionsLastPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsLastPage.ItemClick
        LastPage()
    End Sub

    Private Sub tsOptionsSelectCurrentPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsSelectCurrentPage.ItemClick
        SelectCurrentPage()
    End Sub

    Private Sub tsOptionsSelectAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsSelectAll.ItemClick
        SelectAll(True)
        ShowPage()
    End Sub

    Private Sub tsOptionsDeselectAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsOptionsDeselectAll.ItemClick
        SelectAll(False)
        ShowPage()
    End Sub

    ''' <summary>
    ''' Skipped when the panel has no size, for example while minimized. Example: a panel 800 wide
    ''' with controls 200 wide puts the controls at Left = 300.
    ''' </summary>
    Private Sub pnlMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Resize
        If pnlMain.Height > 0 And pnlMain.Width > 0 Then
            ShowPage()
            pnlControls.Left = (pnlMain.Width - pnlControls.Width) / 2
        End If
    End Sub

    ''' <summary>
    ''' Actions go through PerformClick, so keys run the same handlers as the toolbar items. A key
    ''' pressed with a modifier, such as Shift+Space, carries the modifier bits in keyData and
    ''' matches none of these cases.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Page keys are ignored while a menu drop-down is open or a note is being edited. A key that
        ' ran a page action is handled here; any other key reaches the focused control.
        If Not (tsMainFile.Down Or tsMainPages.Down Or IsANoteBeingEdited()) Then
            Select Case keyData
                Case System.Windows.Forms.Keys.Left
                    tsOptionsPreviousPage.PerformClick()
                    Return True
                Case System.Windows.Forms.Keys.Right
                    tsOptionsNextPage.PerformClick()
                    Return True
                Case System.Windows.Forms.Keys.Space
                    tsOptionsSelectCurrentPage.PerformClick()
                    Return True
                Case Else
                    'Do nothing
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub popFileLoadScanngedImage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popFileLoadScannedImage.ItemClick
        BrowseFiles()
    End Sub

    Private Sub popFileExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popFileExit.ItemClick
        CloseViewer()
    End Sub

    ''' <summary>
    ''' Records Shift state for range selection; only key events on the form, txtFile and btnBrowse
    ''' update it.
    ''' </summary>
    Private Sub btnSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown, txtFile.KeyDown, btnBrowse.KeyDown
        bSHIFTPressed = e.Shift
    End Sub

    ''' <summary>
    ''' Any key release clears the flag, not only the release of Shift.
    ''' </summary>
    Private Sub btnSelect_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp, txtFile.KeyUp, btnBrowse.KeyUp
        bSHIFTPressed = False
    End Sub

    ''' <summary>
    ''' The note button only shows a message.
    ''' </summary>
    Private Sub btnNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNote.Click
        MsgBox("This feature is not yet available.", MsgBoxStyle.Information, "Feature Not Available")
    End Sub

    ''' <summary>
    ''' The NotePanel is found through the context menu's Tag, so whoever opens this menu must first
    ''' set its Tag to the note.
    ''' </summary>
    Private Sub FontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontToolStripMenuItem.Click

        'Change the Font of the textbox. The font is to be applied to the textbox.
        Dim n As NotePanel = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag, NotePanel)

        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            n.txtNote.Font = FontDialog1.Font
            n.txtNote.Refresh()
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        'Remove the NotePanel from the sender's Controls and Tags collections.
        Dim n As NotePanel = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag, NotePanel)
        ' A confirmed delete removes the note from both the panel and the current page's note
        ' list.
        If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
            pnlImage.Controls.Remove(n)
            arNote(currentPage).Remove(n)
        End If
    End Sub

    Private Sub ForecolorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForecolorToolStripMenuItem.Click

        ' Uses the same Tag lookup as the font item to find the note.
        Dim n As NotePanel = CType(CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag, NotePanel)
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            n.txtNote.ForeColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Creates a new PDF page and adds an image page to the end of an existing PDF file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAttachToInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttachToInvoice.Click
        ' Builds one PDF from the selected pages in page order, removes those pages from the
        ' viewer, and raises the attach events with the new file's path. It needs at least one
        ' selected page.
        If Not AnyPagesSelected() Then
            MsgBox("No pages were selected to be attached to this invoice. Please select at least one page in the Invoice Image Viewer, and then try again.", MsgBoxStyle.Exclamation, "No Pages Selected")
            Exit Sub
        End If

        Dim sTempFolder As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        ' Creates the temp folder when missing, because the output file is written there.
        If Not IO.Directory.Exists(sTempFolder & "temp") Then
            IO.Directory.CreateDirectory(sTempFolder & "temp")
        End If

        Dim attachedPages As New List(Of ViewerImagePage)
        Dim sTempPath As String = sTempFolder & "temp\"
        ' Takes the first free name: inv.pdf, then inv_1.pdf, inv_2.pdf and so on. Example: with
        ' inv.pdf and inv_1.pdf present, the result is inv_2.pdf. Parsing the next file deletes
        ' these inv*.pdf files.
        Dim filename As String = sTempPath & "inv.pdf"
        'Find the lowest number that is available in the temp folder.
        Dim i As Integer = 0
        Dim fNames As String = "inv"
        While IO.File.Exists(filename)
            i += 1
            filename = sTempPath & fNames & "_" & i & ".pdf"
        End While

        Dim fileStream As System.IO.FileStream = Nothing
        Dim doc As iTextSharp.text.Document = Nothing

        ' The file is created before the Try; the Finally disposes the stream if anything below
        ' throws.
        fileStream = New FileStream(filename, FileMode.Create, FileAccess.ReadWrite)
        Try
            If Not fileStream Is Nothing Then
                Select Case fileType
                    Case ViewerImagePage.DocumentTypes.TIFF
                        doc = New iTextSharp.text.Document()
                        ' Each selected TIFF page is JPEG-encoded and stretched to the full Letter
                        ' page (612 by 792 points), whatever its own aspect ratio.
                        doc = New iTextSharp.text.Document(PageSize.LETTER)
                        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, fileStream)
                        doc.Open()
                        Dim cb As PdfContentByte = writer.DirectContent

                        For Each pg As ViewerImagePage In Pages
                            If pg.Selected Then
                                Using ms As New MemoryStream()
                                    pg.Page.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                                    Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ms.ToArray)
                                    img.ScaleAbsolute(doc.PageSize.Width, doc.PageSize.Height)
                                    img.SetAbsolutePosition(0, 0)
                                    cb.AddImage(img)
                                    ' A new page is started after each selected page except the
                                    ' last page of Pages.
                                    If Pages.IndexOf(pg) < Pages.Count - 1 Then doc.NewPage()
                                End Using
                                'Remove the page from the main page collection.
                                attachedPages.Add(pg)
                            End If
                        Next

                        ' Closing the document writes the finished PDF into fileStream before the
                        ' writer is closed.
                        doc.Close()
                        writer.Close()
                        doc = Nothing
                        writer = Nothing

                    Case ViewerImagePage.DocumentTypes.PDF
                        ' PDF pages are already one-page files, so a single selection is copied
                        ' and several selections are merged.
                        Select Case SelectedCount()
                            Case 0
                                'Not gonna happen
                                Exit Sub
                            Case 1
                                For Each pg As ViewerImagePage In Pages
                                    If pg.Selected Then
                                        ' The stream opened above is closed first so that
                                        ' File.Copy can overwrite the file it created.
                                        fileStream.Close()
                                        System.IO.File.Copy(pg.Filename, filename, True)
                                        attachedPages.Add(pg)
                                    End If
                                Next
                            Case Else
                                ' PdfSmartCopy appends every page of each selected temp PDF to
                                ' fileStream in Pages order.
                                Dim reader As PdfReader = Nothing
                                Dim ms As New MemoryStream
                                Dim finish As Boolean = True
                                Dim document As Document
                                Dim copy As PdfCopy
                                For Each pg As ViewerImagePage In Pages
                                    If pg.Selected Then
                                        ' The document and the copier are created only once, at
                                        ' the first selected page.
                                        If finish Then
                                            reader = New PdfReader(pg.Filename)
                                            document = New Document()
                                            copy = New PdfSmartCopy(document, fileStream)
                                            finish = False
                                            document.Open()
                                        End If

                                        If reader IsNot Nothing Then reader.Close()
                                        reader = New PdfReader(pg.Filename)
                                        For pageIndex As Integer = 0 To reader.NumberOfPages - 1
                                            copy.AddPage(copy.GetImportedPage(reader, pageIndex + 1))
                                        Next
                                        ' FreeReader releases the copier's data for this reader
                                        ' before the next page's reader is opened.
                                        copy.FreeReader(reader)
                                        attachedPages.Add(pg)
                                    End If
                                Next
                                ' Closing the copier and then the document finishes the merged
                                ' file.
                                reader.Close()
                                copy.Close()
                                document.Close()
                        End Select
                End Select
                ' The stream is closed here in every branch, so the file is complete before its
                ' path is raised.
                fileStream.Close()
                fileStream.Dispose()
                fileStream = Nothing

                'Remove the selected pages from the viewer.
                For Each pg As ViewerImagePage In attachedPages
                    ' PDF pages carry no bitmap, hence the Nothing check; removing pages from
                    ' Pages takes them out of the viewer.
                    If pg.Page IsNot Nothing Then pg.Page.Dispose()
                    Pages.Remove(pg)
                Next

                ' When pages remain, the view goes back to the first one and the display control
                ' is shown again for the file type.
                If Pages.Count > 0 Then
                    currentPage = 0
                    Select Case fileType
                        Case ViewerImagePage.DocumentTypes.TIFF
                            pbMain.Visible = True
                            wbMain.Visible = False
                        Case ViewerImagePage.DocumentTypes.PDF
                            wbMain.Visible = True
                            pbMain.Visible = False
                        Case Else
                            pbMain.Visible = False
                            wbMain.Visible = False

                    End Select
                    tsOptionsContainer.Enabled = True
                    tsOptionsContainer.Focus()
                    ShowPage()
                Else
                    ' When every page was attached, the viewer returns to its empty state.
                    ResetForm()
                End If

                ' Both events fire only after the file is closed and the viewer updated: the
                ' factory event tagged with the creator Guid, then the local event.
                EventFactory.Factory.RaiseAttachToInvoice(_creatorGuid, filename)
                RaiseEvent AttachedInvoice(filename)

            End If
        Finally
            ' Covers exceptions thrown before the stream was closed above; when it is already
            ' Nothing, nothing is done.
            If fileStream IsNot Nothing Then fileStream.Dispose()
        End Try
    End Sub

#End Region

    Private Sub frmTiffViewer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    End Sub

#Region "bwParseFile"
    ''' <summary>
    ''' The return value is discarded; the outcome reaches the UI through mThreadError,
    ''' mThreadSuccess and bFileLoadFailed.
    ''' </summary>
    Private Sub bwParseFile_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwParseFile.DoWork
        ParseFileIntoSeparateImages(e.Argument.ToString(), mThreadError, mThreadSuccess)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the UI thread, so the status dialog can be updated directly
    ''' with the message text in UserState.
    ''' </summary>
    Private Sub bwParseFile_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwParseFile.ProgressChanged
        If fStatus IsNot Nothing Then
            fStatus.SetMessage(e.UserState)
        End If
    End Sub

    ''' <summary>
    ''' Closing fStatus ends the ShowDialog call in BrowseFiles, which then carries on. An exception
    ''' captured by the worker is shown here.
    ''' </summary>
    Private Sub bwParseFile_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwParseFile.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If
        If Not mThreadSuccess Then
            MsgBox(mThreadError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The Pages popup items call the same methods as the matching toolbar items.
    ''' </summary>
    Private Sub popPagesNextPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesNextPage.ItemClick
        NextPage()
    End Sub

    Private Sub popPagesPreviousPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesPreviousPage.ItemClick
        PreviousPage()
    End Sub

    Private Sub popPagesLastPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesLastPage.ItemClick
        LastPage()
    End Sub

    Private Sub popPagesFirstPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesFirstPage.ItemClick
        FirstPage()
    End Sub

    Private Sub popPagesSelectCurrentPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesSelectCurrentPage.ItemClick
        SelectCurrentPage()
    End Sub

    Private Sub popPagesSelectAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesSelectAll.ItemClick
        SelectAll(True)
        ShowPage()
    End Sub

    Private Sub popPagesDeselectAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesDeselectAll.ItemClick
        SelectAll(False)
        ShowPage()
    End Sub

    ''' <summary>
    ''' Clearing from the popup empties the viewer without closing the form.
    ''' </summary>
    Private Sub popPagesClear_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesClear.ItemClick
        ResetForm()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' DialogResult is set before closing, so a caller that opened the viewer with ShowDialog
        ' receives Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        CloseViewer()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Clears the loaded file and pages but keeps the form open.
        ResetForm()
    End Sub
End Class
