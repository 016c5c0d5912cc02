' Part of an invoice image viewer form: it handles the context-menu actions on note panels, builds
' a PDF from the selected pages and hands its path to listeners, resets the viewer, paints the
' background, runs file parsing on a BackgroundWorker, and forwards page-navigation popup clicks.
' Every handler follows the same shape: look up its own MethodBase by reflection, call
' MethodTimeLogger.Enter, time the body with a Stopwatch, report any exception through
' MethodTimeLogger.Fault and rethrow it, then log the elapsed milliseconds in Finally. The
' handlers share form state: the Pages list, currentPage, fileType, arNote, fStatus and the
' mThreadError and mThreadSuccess fields. The parse worker's DoWork hands those last two fields to
' ParseFileIntoSeparateImages, and RunWorkerCompleted reads them afterwards, so DoWork has to
' finish before the result is judged.
Imports AlmeVo.Globals
Imports SharedObjects.Classes
Imports StaticObjects.Classes
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports IOPath = System.IO.Path
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports ControlsLib.Classes
Imports ControlsLib
Imports EventFactory
Imports LoggingService
Imports ThemeTools.Functions
Imports Caliber.AP.BLL.Threads
Imports Caliber.Exceptions
Imports Caliber.AP.BLL.Component
Partial Public Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Placeholder handler for the note button. Apart from the timing wrapper, it only shows an
    ''' information box.
    ''' </summary>
    Private Sub btnNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNote.Click
        ' GetMethod matches by the literal name and by the exact parameter types (Object,
        ' EventArgs), so renaming the handler or changing its signature needs the same change in
        ' this string and type array. Otherwise the lookup finds no method and the logger receives
        ' Nothing.
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("btnNote_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            MsgBox("This feature is not yet available.", MsgBoxStyle.Information, "Feature Not Available")
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user choose a font for the note text of the note panel the context menu was opened
    ''' on.
    ''' </summary>
    Private Sub FontToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FontToolStripMenuItem.Click
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("FontToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            ' The clicked item's Owner is the shared ContextMenuStrip, and its Tag must already
            ' hold the NotePanel the menu was shown for. If Tag is not a NotePanel, this line
            ' fails. If Tag is Nothing, np stays Nothing and the failure only comes after the user
            ' accepts the dialog.
            Dim np As NotePanel = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag
            If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                np.txtNote.Font = FontDialog1.Font
                ' Refresh makes the text box redraw at once with the new font.
                np.txtNote.Refresh()
            End If
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes a note after the user confirms it. Cancelling leaves both the panel and the note
    ''' list unchanged.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("DeleteToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            Dim np As NotePanel = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag
            If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                'delete the note
                pnlImage.Controls.Remove(np)
                ' The note is removed from the image panel's controls and from the list for
                ' currentPage, which keeps the visible notes and the stored per-page notes in
                ' step. This assumes the note belongs to the page now shown.
                arNote(currentPage).Remove(np)
            End If
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the note text colour from the colour dialog. The panel is found through the same Tag
    ''' lookup as the font item, and nothing changes if the dialog is cancelled.
    ''' </summary>
    Private Sub ForecolorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ForecolorToolStripMenuItem.Click
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("ForecolorToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            Dim np As NotePanel = DirectCast(DirectCast(sender, ToolStripMenuItem).Owner, ContextMenuStrip).Tag
            If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                np.txtNote.ForeColor = ColorDialog1.Color
            End If
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected pages into a single PDF in a temp folder, removes those pages from the
    ''' viewer, and raises AttachedInvoice with the new file's path. If no page is selected, it only
    ''' shows a warning.
    ''' </summary>
    Private Sub btnAttachToInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttachToInvoice.Click
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("btnAttachToInvoice_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        ' Declared outside the Try so the Finally block can dispose the stream when an exception
        ' interrupts the normal close further down.
        Dim fsWrite As System.IO.FileStream = Nothing
        Try
            If AnyPagesSelected() Then
                Dim temppath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                ' "temp" is appended straight to the settings path, so that path is expected to
                ' end with a directory separator.
                If Not IO.Directory.Exists(temppath & "temp") Then
                    IO.Directory.CreateDirectory(temppath & "temp")
                End If

                Dim selectedPages As New List(Of ViewerImagePage)
                Dim savedPathBase As String = temppath & "temp\"
                Dim savedPath As String = savedPathBase & "inv.pdf"
                Dim counter As Integer = 0
                Dim baseName As String = "inv"
                ' Picks a name not yet in use. For example, if inv.pdf and inv_1.pdf both exist,
                ' counter goes to 1 and then 2, and the file becomes inv_2.pdf.
                While IO.File.Exists(savedPath)
                    counter += 1
                    savedPath = savedPathBase & baseName & "_" & CStr(counter) & ".pdf"
                End While

                ' FileMode.Create makes the file, and the loop above has ensured the name is new.
                fsWrite = New FileStream(savedPath, FileMode.Create, FileAccess.ReadWrite)
                If fsWrite IsNot Nothing Then
                    Select Case fileType
                        ' TIFF source: each selected page image is re-encoded as JPEG in memory
                        ' and drawn on its own Letter-size PDF page.
                        Case ViewerImagePage.DocumentTypes.TIFF
                            Dim document As iTextSharp.text.Document = New iTextSharp.text.Document
                            document = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                            Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(document, fsWrite)
                            document.Open()
                            Dim cb As iTextSharp.text.pdf.PdfContentByte = writer.DirectContent

                            For Each page In Pages
                                If page.Selected Then
                                    'ADD THE PAGES THAT ARE SELECTED
                                    Dim strm As System.IO.MemoryStream = New System.IO.MemoryStream
                                    page.Page.Save(strm, ImageFormat.Jpeg)
                                    Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(strm.ToArray)
                                    ' ScaleAbsolute stretches the image to the full page width and
                                    ' height without keeping its aspect ratio, and position (0,0)
                                    ' anchors it at the bottom-left corner.
                                    img.ScaleAbsolute(document.PageSize.Width, document.PageSize.Height)
                                    img.SetAbsolutePosition(0, 0)
                                    cb.AddImage(img)
                                    ' A new PDF page is started after every selected page except
                                    ' the one at the last index of Pages. The index is taken from
                                    ' the whole list, not from the selected pages.
                                    If Pages.IndexOf(page) < Pages.Count - 1 Then
                                        document.NewPage()
                                    End If
                                    strm.Close()
                                    ' Each page written is recorded so it can be removed from the
                                    ' viewer once the PDF is finished.
                                    selectedPages.Add(page)
                                End If
                            Next
                            document.Close()
                            writer.Close()
                            document = Nothing : writer = Nothing
                        ' PDF source: each page entry points to a separate PDF file through
                        ' Filename, so the output is made by copying files rather than images.
                        Case ViewerImagePage.DocumentTypes.PDF
                            Select Case SelectedCount()
                                ' Normally not reached, because AnyPagesSelected was checked
                                ' first. Exit Sub still runs the Finally block, so the stream is
                                ' disposed and the call is logged, but no event is raised.
                                Case 0
                                    Exit Sub
                                Case 1
                                    For Each page In Pages
                                        If page.Selected Then
                                            ' With exactly one selected file, the write stream is
                                            ' closed first so its handle on savedPath is released,
                                            ' and File.Copy with overwrite then replaces the empty
                                            ' file with the source.
                                            fsWrite.Close()
                                            System.IO.File.Copy(page.Filename, savedPath, True)
                                            selectedPages.Add(page)
                                        End If
                                    Next
                                ' With several selected files, PdfSmartCopy appends every page of
                                ' each file in the order of Pages. It can reuse resources that are
                                ' identical across the files.
                                Case Else
                                    Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
                                    Dim stream As New System.IO.MemoryStream
                                    Dim firstfile As Boolean = True
                                    Dim mdoc As iTextSharp.text.Document
                                    Dim writer As iTextSharp.text.pdf.PdfWriter
                                    For Each page In Pages
                                        If page.Selected Then
                                            ' The Document and the writer are created on the first
                                            ' selected file, so they are bound to fsWrite only
                                            ' once there is something to copy.
                                            If firstfile Then
                                                reader = New iTextSharp.text.pdf.PdfReader(page.Filename)
                                                mdoc = New iTextSharp.text.Document
                                                writer = New iTextSharp.text.pdf.PdfSmartCopy(mdoc, fsWrite)
                                                firstfile = False
                                                mdoc.Open()
                                            End If
                                            If reader IsNot Nothing Then reader.Close()
                                            reader = New iTextSharp.text.pdf.PdfReader(page.Filename)
                                            Dim pdfr As Integer
                                            ' iText numbers pages from 1, so the loop runs 0 to
                                            ' NumberOfPages-1 and imports page pdfr+1. A
                                            ' three-page file imports pages 1, 2 and 3.
                                            For pdfr = 0 To reader.NumberOfPages - 1
                                                DirectCast(writer, iTextSharp.text.pdf.PdfSmartCopy).AddPage(writer.GetImportedPage(reader, pdfr + 1))
                                            Next

                                            ' FreeReader writes out what the writer still holds
                                            ' from this reader, so the reader can be closed when
                                            ' the next file is opened.
                                            writer.FreeReader(reader)
                                            selectedPages.Add(page)
                                        End If
                                    Next
                                    reader.Close()
                                    writer.Close()
                                    mdoc.Close()
                            End Select
                    End Select
                    ' The stream is closed after the iText objects have finished writing, and the
                    ' field is set to Nothing so the Finally block does not dispose it again. In
                    ' the one-file case it was already closed, and closing a FileStream again has
                    ' no effect.
                    fsWrite.Close()
                    fsWrite.Dispose()
                    fsWrite = Nothing

                    ' Pages attached to the invoice leave the viewer, and their bitmaps are
                    ' disposed first. Page can be Nothing for entries that hold no image, so it is
                    ' checked.
                    For Each op As ViewerImagePage In selectedPages
                        If op.Page IsNot Nothing Then
                            op.Page.Dispose()
                        End If
                        Pages.Remove(op)
                    Next
                    ' If pages remain, the view goes back to the first page and only the viewer
                    ' that fits the file type is shown: the picture box for TIFF, the browser for
                    ' PDF, neither otherwise.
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
                        ' If nothing is left, the form goes back to its empty state.
                        ResetForm()
                    End If
                    ' Raised whether or not pages remain, and only after the stream is closed, so
                    ' a handler can open or move the file at savedPath.
                    RaiseEvent AttachedInvoice(savedPath)
                End If
            Else
                MsgBox("No pages were selected to be attached to this invoice. Please select at least one page in the Invoice Image Viewer, and then try again.", MsgBoxStyle.Exclamation, "No Pages Selected")
            End If
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            ' Only has work to do when an exception skipped the normal close, because that path
            ' sets fsWrite to Nothing.
            If fsWrite IsNot Nothing Then fsWrite.Dispose()
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the viewer to its empty state: no file name, no pages, options disabled, both
    ''' viewers hidden, status captions cleared, and focus back on the file box ready for the next
    ''' file.
    ''' </summary>
    Private Sub ResetForm()
        ' The empty Type array selects the parameterless overload, and Enter is called without an
        ' argument array because there are no arguments to log.
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("ResetForm", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            txtFile.Text = ""
            Pages.Clear()
            tsOptionsContainer.Enabled = False
            currentPage = 0
            pbMain.Visible = False
            wbMain.Visible = False
            txtFile.Focus()
            sbMain.Caption = "" : sbSelected.Caption = "" : sbSeparator.Caption = ""
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Paints the gradient over the whole client area on each repaint. Any error is logged and
    ''' rethrown like the other handlers.
    ''' </summary>
    Private Sub frmTiffViewer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("frmTiffViewer_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            PaintGradient(Me.ClientRectangle, e)
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The file path comes from the RunWorkerAsync argument, so a
    ''' missing argument fails at ToString. The error and success fields given to the parser are
    ''' what RunWorkerCompleted checks later.
    ''' </summary>
    Private Sub bwParseFile_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwParseFile.DoWork
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("bwParseFile_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            ParseFileIntoSeparateImages(e.Argument.ToString, mThreadError, mThreadSuccess)
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Shows each progress message in the status form when one is open. UserState is expected to be
    ''' text or Nothing.
    ''' </summary>
    Private Sub bwParseFile_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwParseFile.ProgressChanged
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("bwParseFile_ProgressChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.ProgressChangedEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            If fStatus IsNot Nothing Then
                fStatus.SetMessage(CStr(e.UserState))
            End If
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the status form first and then, if the parse did not succeed, shows the stored error
    ''' text with the brand name as the title.
    ''' </summary>
    Private Sub bwParseFile_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwParseFile.RunWorkerCompleted
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("bwParseFile_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            If fStatus IsNot Nothing Then
                fStatus.Close()
            End If

            ' mThreadSuccess is read only after the worker has finished, so the value set during
            ' DoWork is the one judged here.
            If Not mThreadSuccess Then
                MsgBox(mThreadError, MsgBoxStyle.Exclamation, gBrandName)
            End If
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' The navigation popup items only forward to the page-navigation methods, and each adds its
    ''' own timing and fault logging.
    ''' </summary>
    Private Sub popPagesNextPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesNextPage.ItemClick
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("popPagesNextPage_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            NextPage()
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub popPagesPreviousPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesPreviousPage.ItemClick
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("popPagesPreviousPage_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            PreviousPage()
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Jumps to the last page through LastPage, with the same logging wrapper as the other
    ''' navigation items.
    ''' </summary>
    Private Sub popPagesLastPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesLastPage.ItemClick
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("popPagesLastPage_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            LastPage()
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the first page through FirstPage, with the same logging wrapper.
    ''' </summary>
    Private Sub popPagesFirstPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPagesFirstPage.ItemClick
        Dim method As MethodBase = GetType(frmTiffViewer).GetMethod("popPagesFirstPage_ItemClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim listenerTime As Stopwatch = Stopwatch.StartNew()
        Try
            FirstPage()
        Catch exc As Exception
            MethodTimeLogger.Fault(method, exc)
            Throw
        Finally
            listenerTime.Stop()
            MethodTimeLogger.Log(method, listenerTime.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
