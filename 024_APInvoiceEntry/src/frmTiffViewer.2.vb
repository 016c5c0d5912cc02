' Loads a TIFF or PDF chosen by the user and splits it into one ViewerImagePage per page, then
' shows the first page in the matching viewer control. BrowseFiles starts the bwParseFile worker
' and shows a modal status dialog. After that dialog returns, it reads Pages, fileType and
' bFileLoadFailed, which the parsing code fills in. ParseFileIntoSeparateImages reports progress
' through bwParseFile, so that worker must already exist when the parse runs.
Imports DevExpress.XtraRichEdit.Export.Html
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.IO

Partial Public Class frmTiffViewer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Zero-based index into Pages; BrowseFiles sets it back to 0 before showing the first page of
    ''' a new file.
    ''' </summary>
    Private currentPage As Int32 = 0
    Private zoom As Int32 = 0
    Private zoomValues As Decimal() = {1.0, 1.5, 2.0, 5.0, 10.0}
    Private lastSelPage As Integer = -1
    Private bSHIFTPressed As Boolean = False

    ''' <summary>
    ''' Cleared at the start of every parse and then filled with one entry per page, in file order.
    ''' </summary>
    Private Pages As New List(Of ViewerImagePage)
    Private WithEvents bwParseFile As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private fileType As ViewerImagePage.DocumentTypes = ViewerImagePage.DocumentTypes.None
    ''' <summary>
    ''' BrowseFiles clears this flag before each load. The parse sets it for an unsupported
    ''' extension, and BrowseFiles checks it after the status dialog closes.
    ''' </summary>
    Private bFileLoadFailed As Boolean = False

    Private mThreadError As String = ""
    Private mThreadSuccess As Boolean = False


    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub BrowseFiles()
        ' A cancelled dialog and a path that no longer exists both end in the same reset.
        If ofd.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            ResetForm()
            Exit Sub
        End If

        If Not System.IO.File.Exists(ofd.FileName) Then
            ResetForm()
            Exit Sub
        End If

        txtFile.Text = ofd.FileName
        bFileLoadFailed = False

        ' TopMost is turned off only while the status dialog is up and is turned back on once it
        ' closes.
        Me.TopMost = False

        bwParseFile = New System.ComponentModel.BackgroundWorker
        bwParseFile.WorkerReportsProgress = True
        ' The worker is started before the blocking ShowDialog call. The code after ShowDialog
        ' reads the parse results, so it relies on the dialog staying open until parsing has
        ' finished.
        bwParseFile.RunWorkerAsync(ofd.FileName)
        fStatus = New Common_Objects.frmStatus("Processing file.", True, False, False)
        fStatus.ShowDialog() ' this shows the dialog window

        Me.TopMost = True


        If bFileLoadFailed = False Then
            ' Show correct viewer
            Select Case fileType
                ' TIFF pages use the picture box with zoom enabled. PDF pages fill the form with
                ' the browser control and zoom is off. Any other type hides both controls.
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
                ' Next is enabled only when there is more than one page: 3 pages enables it, 1
                ' page does not. Previous starts disabled because the view opens on page 0.
                tsOptionsNextPage.Enabled = Pages.Count > 1
                tsOptionsPreviousPage.Enabled = False
                currentPage = 0
                tsOptionsContainer.Enabled = True
                tsOptionsContainer.Focus()
                ShowPage()
            Catch ex As Exception
                ResetForm()
            End Try
        Else
            ResetForm()
        End If
    End Sub

    ''' <summary>
    ''' Sets the Selected flag of every loaded page to the given value.
    ''' </summary>
    Private Sub SelectAll(ByVal e As Boolean)
        For Each Page As ViewerImagePage In Pages
            Page.Selected = e
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the file exists and every page was split. ThreadSuccess becomes False
    ''' and ermsg is set only when an exception is caught. An unsupported type returns False while
    ''' ThreadSuccess stays True.
    ''' </summary>
    Private Function ParseFileIntoSeparateImages(ByVal filename As String, ByRef ermsg As String, ByRef ThreadSuccess As Boolean) As Boolean

        Try

            ThreadSuccess = True
            Pages.Clear()
            bwParseFile.ReportProgress(0, "Clearing temp folder.")
            Dim gUserSettingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
            Dim oldfiles As String() = System.IO.Directory.GetFiles(gUserSettingsPath & "temp\")
            For Each oldfile As String In oldfiles
                ' Removes .bmp and .jpg files, plus .pdf files whose name starts with "inv" in any
                ' case, so "INV01.PDF" is deleted but "other.pdf" is kept. Files that fail to
                ' delete are silently skipped.
                If (oldfile.ToLower.EndsWith(".bmp") Or oldfile.ToLower.EndsWith(".jpg") Or (oldfile.Substring(oldfile.LastIndexOf("\") + 1).ToLower.StartsWith("inv") And oldfile.ToLower.EndsWith(".pdf"))) Then
                    Try
                        File.Delete(oldfile)
                    Catch ex As Exception
                    End Try
                End If
            Next

            If System.IO.File.Exists(filename) Then

                Select Case System.IO.Path.GetExtension(filename).ToLower
                    Case ".tif", ".tiff"
                        fileType = ViewerImagePage.DocumentTypes.TIFF

                        Dim img As Bitmap = Bitmap.FromFile(filename)

                        'Create a Bitmap for each page in the file and display it in a Picturebox
                        For x As Integer = 0 To img.GetFrameCount(System.Drawing.Imaging.FrameDimension.Page) - 1
                            bwParseFile.ReportProgress(0, "Processing pages (" & (x + 1) & " of " & img.GetFrameCount(System.Drawing.Imaging.FrameDimension.Page) & ")")
                            Dim page As New ViewerImagePage(ViewerImagePage.DocumentTypes.TIFF)

                            ' Each frame is selected and then cloned, so every page keeps its own
                            ' bitmap after img is disposed below the loop.
                            img.SelectActiveFrame(System.Drawing.Imaging.FrameDimension.Page, x)
                            page.Page = CType(img.Clone, Bitmap)
                            page.SaveToTempFolder()
                            Pages.Add(page)
                        Next

                        img.Dispose()

                    Case ".pdf"
                        fileType = ViewerImagePage.DocumentTypes.PDF
                        Dim reader As iTextSharp.text.pdf.PdfReader = Nothing
                        Dim nPage As Int32 = 1
                        Dim numberOfPages As Int32 = 0
                        Dim enc = New System.Text.UTF8Encoding
                        reader = New PdfReader(filename)
                        reader.RemoveUnusedObjects()
                        numberOfPages = reader.NumberOfPages

                        ' x counts from zero for the progress text, while nPage is PdfReader's
                        ' one-based page number: x = 0 copies page 1. Each page is written as its
                        ' own single-page PDF with a GUID name in the temp folder.
                        For x As Integer = 0 To numberOfPages - 1
                            'create pdf page object, add to list, save temp image
                            'https://stackoverflow.com/questions/38247354/splitting-pdf-pages-to-different-files-and-removing-selected-page-using-ipdffor
                            bwParseFile.ReportProgress(0, "Processing pages (" & (x + 1) & " of " & numberOfPages & ")")

                            Dim pdfSplit = New ViewerImagePage(ViewerImagePage.DocumentTypes.PDF)
                            Dim rdr = New PdfReader(filename)
                            pdfSplit.Filename = gUserSettingsPath & "temp\" & Guid.NewGuid.ToString & ".pdf"

                            rdr.RemoveUnusedObjects()

                            ' The page size, including rotation, is read from the outer reader for
                            ' the same page number that is then imported from rdr.
                            Dim _doc As New Document(reader.GetPageSizeWithRotation(nPage))
                            Dim _pdfcpy As PdfCopy = New PdfCopy(_doc, New System.IO.FileStream(pdfSplit.Filename, System.IO.FileMode.Create))
                            _doc.Open()
                            Dim importPage As PdfImportedPage = _pdfcpy.GetImportedPage(rdr, nPage)
                            _pdfcpy.SetFullCompression()
                            _pdfcpy.AddPage(importPage)
                            nPage += 1

                            ' The document is closed before the copier and the per-page reader.
                            _doc.Close()
                            _pdfcpy.Close()
                            rdr.Close()
                            Pages.Add(pdfSplit)
                        Next

                        reader.Close()

                    Case Else
                        fileType = ViewerImagePage.DocumentTypes.None
                        bFileLoadFailed = True
                        ' Shows the message box here and returns False before the final Return
                        ' True.
                        MsgBox("This file type is not supported.", MsgBoxStyle.Exclamation, "Unsupported File Type")
                        Return False

                End Select

                Return True

            End If

            ' Reached only when the file has disappeared since it was chosen. bFileLoadFailed is
            ' not set on this path.
            Return False
        Catch ex As Exception
            ThreadSuccess = False
            ermsg = ex.Message
            Return False
        End Try
    End Function


End Class
