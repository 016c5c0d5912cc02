' Drives page navigation, page selection and zoom for a viewer that shows either scanned TIFF
' pages in a picture box or PDF files in a web browser control. The navigation, selection and zoom
' routines change the shared state (currentPage, zoom or a page's Selected flag) and then call
' ShowPage. ShowPage redraws the current page and refreshes the selection toolbar items and the
' status bar. Selection state lives on each ViewerImagePage in Pages, and the helper functions
' scan that list to test or count selections. The navigation routines also clear note panels from
' the image panel and move focus to the display control that matches the file type.
Imports System.Drawing.Imaging

Partial Public Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Stops at the first selected page, so the result is True as soon as one is found and False
    ''' when Pages is empty.
    ''' </summary>
    Private Function AnyPagesSelected() As Boolean
        Try
            For Each p As ViewerImagePage In Pages
                If p.Selected Then Return True
            Next

            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub ShowPage()
        Try
            ' Bounds guard: when currentPage is -1 or Pages is empty, nothing is drawn and the
            ' status bar keeps its old text.
            If currentPage >= 0 And currentPage < Pages.Count Then
                Select Case fileType
                    Case ViewerImagePage.DocumentTypes.TIFF
                        ' Scaled size is used only to compare aspect ratios, and the zoom factor
                        ' cancels in that comparison. For example, a 1700x2200 page gives 2200/600
                        ' = 3.67 against 1700/800 = 2.125 in an 800x600 panel, so the height-fit
                        ' branch is taken.
                        Dim imageWidth As Integer = Convert.ToInt32(Pages(currentPage).Page.Width * zoomValues(zoom))
                        Dim imageHeight As Integer = Convert.ToInt32(Pages(currentPage).Page.Height * zoomValues(zoom))
                        Dim newImage As Bitmap

                        ' Picks the dimension that overflows the panel more and fits that one, so
                        ' the page keeps its proportions.
                        If imageHeight / pnlImage.Height > imageWidth / pnlImage.Width Then
                            'Sets image height to fit in view and adjusts image width so view is filled
                            newImage = New Bitmap(Pages(currentPage).Page.Clone, CInt(imageWidth / imageHeight * pnlImage.Height * Convert.ToDouble(zoomValues(zoom))), Convert.ToInt32(pnlImage.Height * zoomValues(zoom) - 2))
                            ' Centres the image horizontally, and Math.Max pins it to 0 once the
                            ' zoomed image is wider than the panel. In the 800x600 example at
                            ' factor 1, the height is 598 and the width is about 464, so x =
                            ' (800-464)/2 = 168.
                            pbMain.Location = New Point(Math.Max(0, CInt((pnlImage.Width - newImage.Width) / 2)), 0)
                        Else
                            'Sets image width to fit in view and adjusts image height so view is filled
                            newImage = New Bitmap(Pages(currentPage).Page.Clone, Convert.ToInt32(pnlImage.Width * zoomValues(zoom) - 2), CInt(imageHeight / imageWidth * pnlImage.Width * Convert.ToDouble(zoomValues(zoom))))
                            ' Centres vertically in the same way when the page was fitted by
                            ' width.
                            pbMain.Location = New Point(0, Math.Max(0, CInt((pnlImage.Height - newImage.Height) / 2)))
                        End If

                        If Pages(currentPage).Selected Then
                            ' The red border is drawn onto the scaled copy, not the stored page,
                            ' so the page image itself stays unmarked.
                            Dim g As Graphics = Graphics.FromImage(newImage)
                            g.DrawRectangle(Pens.Red, 0, 0, newImage.Width - 1, newImage.Height - 1)
                            tsOptionsSelectCurrentPage.Glyph = ImageCollection1.Images.Item(1)
                            tsOptionsSelectCurrentPage.Caption = "Deselect Current Page"
                        Else
                            tsOptionsSelectCurrentPage.Glyph = ImageCollection1.Images.Item(0)
                            tsOptionsSelectCurrentPage.Caption = "Select Current Page"
                            pbMain.BackColor = Color.Transparent
                        End If
                        ' Select All is enabled only while some page is unselected, and Deselect
                        ' All only while some page is selected.
                        tsOptionsSelectAll.Enabled = Not AllSelected()
                        tsOptionsDeselectAll.Enabled = AnySelected()
                        pbMain.Image = newImage
                        pbMain.Refresh()
                    ' PDF pages are not rendered here; each page carries its own file, which the
                    ' browser control loads.
                    Case ViewerImagePage.DocumentTypes.PDF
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

                ' currentPage is zero-based, so one is added for display.
                sbMain.Caption = "Page " & (currentPage + 1) & " of " & Pages.Count
                sbSelected.Caption = "Selected Pages: " & SelectedCount()
                sbSeparator.Caption = " | "
            End If
        Catch ex As Exception
            ' Errors are shown to the user and swallowed, so callers of ShowPage carry on with
            ' their own toolbar and focus updates.
            MsgBox("An error occurred.  Please report this to Caliber Support.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub NavigateToDocument(documentPath As String)
        Try
            ' While the browser is still loading, the request is dropped, so the browser can keep
            ' showing the previous page even though the counters have moved on.
            If Not wbMain.IsBusy Then
                wbMain.DocumentText = String.Empty
                wbMain.Navigate(documentPath)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub UpdateNotes()
        Try
            ' Collects every NotePanel in the image panel first, because removing controls while
            ' enumerating the same collection is not allowed.
            Dim removeList As ArrayList = New ArrayList

            ' We could not remove controls within the foreach, so
            ' we will identify the ones we need to remove here and 
            ' then remove them after
            For Each oControl As Control In pnlImage.Controls
                If TypeOf oControl Is NotePanel Then
                    removeList.Add(oControl)
                End If
            Next

            ' Here we will actually remove the controls identified
            ' for elimination
            For Each oControl As NotePanel In removeList
                pnlImage.Controls.Remove(oControl)
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Function AnySelected() As Boolean
        Try
            For Each p As ViewerImagePage In Pages
                If p.Selected Then Return True
            Next

            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function AllSelected() As Boolean
        Try
            For Each p As ViewerImagePage In Pages
                ' Returns True for an empty Pages list, which disables Select All when there are
                ' no pages.
                If Not p.Selected Then Return False
            Next

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function SelectedCount() As Integer
        Try
            Dim i As Integer = 0
            For Each p As ViewerImagePage In Pages
                ' Counts selected pages for the status bar text.
                If p.Selected Then i = i + 1
            Next

            Return i
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' True when any note panel on the image panel is in editing mode.
    ''' </summary>
    Private Function IsANoteBeingEdited() As Boolean
        Try
            For Each oControl As Control In pnlImage.Controls
                If TypeOf oControl Is NotePanel Then
                    If DirectCast(oControl, NotePanel).IsEditing Then Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Sub NextPage()
        Try
            ' At the last page nothing changes, but the toolbar state and focus below are still
            ' refreshed.
            If currentPage < Pages.Count - 1 Then
                currentPage += 1
                ShowPage()
                UpdateNotes()
            End If

            ' Previous and Next are enabled from the final currentPage, so both boundaries are
            ' handled here.
            tsOptionsPreviousPage.Enabled = currentPage > 0
            tsOptionsNextPage.Enabled = currentPage < Pages.Count - 1

            Select Case fileType
                Case ViewerImagePage.DocumentTypes.TIFF
                    ' Gives focus back to the control that shows the current file type.
                    pbMain.Select()
                Case ViewerImagePage.DocumentTypes.PDF
                    wbMain.Select()
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub PreviousPage()
        Try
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub LastPage()
        Try
            ' With an empty Pages list this sets currentPage to -1, and ShowPage's bounds guard
            ' then skips drawing.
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub FirstPage()
        Try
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub SelectCurrentPage()
        Try
            Dim i As Integer

            ' Shift toggles a range from just past the anchor page up to the current page. With
            ' anchor 2 and current 5, pages 3, 4 and 5 flip. With anchor 4 and current 1, pages 1,
            ' 2 and 3 flip. Pages in the range that were already selected become deselected.
            If bSHIFTPressed And lastSelPage >= 0 Then
                If currentPage > lastSelPage Then
                    For i = lastSelPage + 1 To currentPage
                        Pages(i).Selected = Not Pages(i).Selected
                    Next
                Else
                    For i = currentPage To lastSelPage - 1
                        Pages(i).Selected = Not Pages(i).Selected
                    Next
                End If
            Else
                Pages(currentPage).Selected = Not Pages(currentPage).Selected
            End If

            ' The anchor moves only when the current page ends up selected; otherwise it is
            ' cleared to -1, so the next Shift click acts as a single toggle.
            If Pages(currentPage).Selected Then
                lastSelPage = currentPage
            Else
                lastSelPage = -1
            End If

            ShowPage()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ZoomIn()
        Try
            ' zoom is an index into zoomValues and stays within 0 to Length-1.
            If zoom < zoomValues.Length - 1 Then zoom += 1
            ' Scrolling is reset to the top-left before the page is redrawn at its new size.
            pnlImage.AutoScrollPosition = New Point(0, 0)
            ShowPage()
            ' Each zoom button is disabled once its end of the zoomValues range is reached.
            tsOptionsZoomIn.Enabled = zoom < zoomValues.Length - 1
            tsOptionsZoomOut.Enabled = zoom > 0
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ZoomOut()
        Try
            ' Zooming out stops at index 0, the first entry of zoomValues.
            If zoom > 0 Then zoom -= 1
            pnlImage.AutoScrollPosition = New Point(0, 0)
            ShowPage()
            tsOptionsZoomIn.Enabled = zoom < zoomValues.Length - 1
            tsOptionsZoomOut.Enabled = zoom > 0
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
