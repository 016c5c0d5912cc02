' Routines that turn pictures and archived items into printed output: drawing a circled cross
' marker on a Graphics surface, filling Word bookmarks with picture tables or single scaled
' pictures, creating nested document folders, and fetching archived PDF letters to open or send to
' a printer. Picture rows come from LoadPicturesFromID as PicRec objects, and GetBookmarkedImages
' inserts each one's file from the PicRecs folder under the user settings path into a Word table.
' The archive lookups share one pattern: a stored procedure fills a "PD" table of earlier
' printings, the user picks among several, and the chosen PDocIDs go to Reprint, which downloads
' each BLOB to the temp folder. ViewThisLetter and PreviouslyPrinted return False when the caller
' still has to produce a new letter, either because none was sent or, in PreviouslyPrinted,
' because the user declined the resend.
Imports APClasses
Imports CaliberData
Imports Caliber.Base.Functions
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports EO.Pdf
Imports AlmeVo
Imports Microsoft.Office.Interop.Word
Imports Microsoft.VisualBasic.ApplicationServices
Imports QUAVENO


Partial Module Functions

#Region "Printing/Emailing"

    ''' <summary>
    ''' Draws a red cross inside a red-outlined pale yellow ellipse centred near (X, Y); a point at
    ''' (0, 0) draws nothing. Exploded view shrinks the cross to 5 units and the pen to width 1. The
    ''' pen and brush are disposed here, but the Graphics stays the caller's.
    ''' </summary>
    Private Sub PaintThisBlip(ByRef g As Graphics, ByVal X As Integer, ByVal Y As Integer, Optional ByVal bExplodedView As Boolean = False)
        If X <> 0 Or Y <> 0 Then
            Dim lX As Integer = iNull(X, 0, True)
            Dim lY As Integer = iNull(Y, 0, True)

            Dim offsetX As Integer
            Dim offsetY As Integer

            Dim w As Integer = 13
            Dim h As Integer = 13
            Dim redPen As New Pen(Color.Red, IIf(bExplodedView, 1, 2))
            Dim backBrush As New SolidBrush(Color.LightGoldenrodYellow)

            If bExplodedView Then
                w = 5
                h = 5
            End If

            ' Even coordinates move back one to the odd value below, so 100 and 99 both centre on
            ' 99; odd values are used unchanged.
            If lX Mod 2 = 0 Then
                offsetX = lX - 1
            Else
                offsetX = lX
            End If

            If lY Mod 2 = 0 Then
                offsetY = lY - 1
            Else
                offsetY = lY
            End If

            With g
                ' CInt rounds half to even, so CInt(13 / 2) is 6 and CInt(5 / 2) is 2. With X =
                ' 100 in normal view, offsetX is 99, the ellipse spans 90 to 108 across, and the
                ' cross runs from 93 to 105.
                .FillEllipse(backBrush, offsetX - CInt(w / 2) - 3, offsetY - CInt(h / 2) - 2, w + 5, h + 4)
                ' The first two calls draw the top-left to bottom-right stroke and the next two
                ' the bottom-left to top-right stroke, which together form the cross.
                .DrawLine(redPen, offsetX - CInt(w / 2), offsetY - CInt(h / 2), offsetX + CInt(w / 2), offsetY + CInt(h / 2))
                .DrawLine(redPen, offsetX - CInt(w / 2), offsetY - CInt(h / 2), offsetX + CInt(w / 2), offsetY + CInt(h / 2))
                .DrawLine(redPen, offsetX - CInt(w / 2), offsetY + CInt(h / 2), offsetX + CInt(w / 2), offsetY - CInt(h / 2))
                .DrawLine(redPen, offsetX - CInt(w / 2), offsetY + CInt(h / 2), offsetX + CInt(w / 2), offsetY - CInt(h / 2))
                .DrawEllipse(redPen, offsetX - CInt(w / 2) - 3, offsetY - CInt(h / 2) - 2, w + 5, h + 4)
            End With

            backBrush.Dispose()
            redPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Returns the scalar string from LoadPolyDataForID, with the type passed before the ID; the
    ''' result is whatever SelectScalarString leaves in the variable, which starts empty.
    ''' </summary>
    Private Function GetPolyDataFromID(ByVal uID As Integer, ByVal typ As Integer) As String
        Dim erMsg As String = ""
        Dim polyData As String = ""
        Dim sqlStr As String = ""

        sqlStr = "EXEC LoadPolyDataForID " & iNull(typ, 1, True) & ", " & iNull(uID, 1, True)
        DT.SelectScalarString(sqlStr, polyData, erMsg)

        Return polyData
    End Function

    ''' <summary>
    ''' Builds a Group holding only the ID, has it load its plat image with False, and returns
    ''' whatever LoadPlatImage leaves in PlatImage.
    ''' </summary>
    Private Function GetGroupPlatFromID(ByVal gID As Integer) As Bitmap
        Dim grp As New Group With {.ID = gID}

        grp.LoadPlatImage(False)

        Return grp.PlatImage
    End Function

    ''' <summary>
    ''' The ID is used as the EmployeeID, and the result is the Signature of a new Employee with
    ''' only that field set.
    ''' </summary>
    Private Function GetUserSignatureFromID(ByVal uID As Integer) As Bitmap
        Dim personID As Integer = uID
        Dim erMsg As String = ""
        Dim p As New Person(personID, erMsg)
        Dim emp As New Employee With {.EmployeeID = uID}

        Return emp.Signature
    End Function

    ''' <summary>
    ''' Fills the bookmark range with a Word table of an item's pictures and returns True, or shows
    ''' a message and returns False when an error escapes the inner handlers. ParamString may carry
    ''' "(size:count:order)": size is the short side of each picture (default 100), count how many
    ''' to insert (default all), order is passed to LoadPicturesFromID (default 0).
    ''' </summary>
    Private Function GetBookmarkedImages(ByRef doc As Document, ByRef bkRange As Range, ByVal ParamString As String, ByVal ItemID As Integer, ByVal ItemRefType As Integer, ByVal bDemoData As Boolean) As Object
        Try
            Dim picCount As Integer = -1
            Dim picOrder As Integer = 0
            Dim picSize As Integer = 100
            Dim pics As ArrayList

            Try
                If ParamString.ToString.Contains("(") And ParamString.ToString.Contains(")") Then
                    ' Everything after the first "(" is kept, with ")" and "]" removed, then split
                    ' on colons, so "Pics(150:4:1)]" gives 150, 4 and 1. A blank or non-numeric
                    ' part keeps its default, and any parse exception is ignored so the defaults
                    ' stand.
                    Dim params() As String = ParamString.ToString.Substring(ParamString.ToString.IndexOf("(") + 1).Replace(")", "").Replace("]", "").Trim.Split(":"c)

                    If params.Length >= 1 AndAlso (params(0).Trim <> "" And IsNumeric(params(0))) Then
                        picSize = CInt(params(0))
                    End If

                    If params.Length >= 2 AndAlso IsNumeric(params(1)) Then
                        picCount = CInt(params(1))
                    End If

                    If params.Length >= 3 AndAlso IsNumeric(params(2)) Then
                        picOrder = CInt(params(2))
                    End If
                End If
            Catch ex As Exception
            End Try

            pics = New ArrayList

            ' Demo mode uses one picture from the embedded vPic.jpg resource, re-encoded as JPEG,
            ' given a fixed caption and file name and saved with SaveFile, so only that picture is
            ' inserted.
            If bDemoData Then
                Dim pr As New PicRec
                Dim bmp As New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".vPic.jpg"))
                Dim bytes() As Byte
                Dim ms As New IO.MemoryStream

                bmp.Save(ms, Imaging.ImageFormat.Jpeg)
                bytes = ms.ToArray
                ms.Flush()
                ms.Close()
                bmp.Dispose()

                pr.Bin = bytes
                pr.Caption = "Car cannot be parked in the yard"
                pr.Filename = "demo_pic.jpg"
                pr.SaveFile()

                pics.Add(pr)
                picCount = 1
            Else
                ' -1 means no count was given, so every loaded picture is placed.
                pics = LoadPicturesFromID(ItemID, ItemRefType, picOrder)

                If picCount = -1 Then
                    picCount = pics.Count
                End If
            End If

            If pics.Count > 0 Then
                Try
                    Dim numCols As Integer
                    Dim numRows As Integer
                    Dim picNum As Integer = 0

                    ' Up to three pictures go in one row with one column each; from four on there
                    ' are three columns and rows are rounded up, so 7 pictures give Int(9 / 3) = 3
                    ' rows. The table is sized from the loaded list, not from picCount, so a
                    ' smaller count leaves trailing cells empty.
                    If pics.Count < 4 Then
                        numCols = pics.Count
                        numRows = 1
                    Else
                        numCols = 3
                        numRows = Int((pics.Count + 2) / 3)
                    End If

                    Dim tbl As Table
                    Dim cellRange As Range

                    tbl = doc.Tables.Add(bkRange, numRows, numCols)
                    tbl.AutoFitBehavior(WdAutoFitBehavior.wdAutoFitContent)
                    tbl.AllowAutoFit = True

                    ' A count larger than the loaded list makes pics(x) throw at the first missing
                    ' index; the Try around the table catches it and the remaining iterations do
                    ' not run.
                    For x As Integer = 0 To picCount - 1
                        Dim shp As InlineShape
                        Dim pr As PicRec = CType(pics(x), PicRec)

                        picNum += 1
                        ' Pictures fill the table row by row, one-based: picture 5 goes to row
                        ' Int(7 / 3) = 2, column 5 Mod 3 = 2, and picture 6 to row 2, column 3.
                        cellRange = tbl.Cell(Int((picNum + 2) / 3), IIf(picNum Mod 3 = 0, 3, picNum Mod 3)).Range
                        tbl.Range.ParagraphFormat.Alignment = WdParagraphAlignment.wdAlignParagraphCenter

                        Try
                            ' The file is read by name from the PicRecs folder under the user
                            ' settings path, and the caption follows the picture on a new line in
                            ' the same cell. A failure for one picture is ignored so the rest are
                            ' still inserted.
                            shp = doc.InlineShapes.AddPicture(gUserSettingsPath & "PicRecs\" & pr.Filename, , , cellRange)
                            shp.Range.InsertAfter(vbCrLf & pr.Caption)

                            ' The shorter side becomes picSize and the longer side keeps the
                            ' aspect ratio, set first while the old short side is still there: a
                            ' 200 wide, 300 high picture with picSize 100 becomes 100 wide and 150
                            ' high.
                            If shp.Height > shp.Width Then
                                shp.Height = picSize * shp.Height / shp.Width
                                shp.Width = picSize
                            Else
                                shp.Width = picSize * shp.Width / shp.Height
                                shp.Height = picSize
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            MsgBox("An error occurred while trying to insert pictures.  The error message is:  " & ex.Message, MsgBoxStyle.Exclamation, "Print Error")
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Inserts one picture file from the PicRecs folder at the bookmark range and sizes it,
    ''' returning False after showing the error if insertion or sizing fails. shortSideSize takes
    ''' priority; width and height apply only when both are positive; otherwise the short side is
    ''' set to 100.
    ''' </summary>
    Private Function InsertPictureAtBookmark(ByRef doc As Document, ByVal bkRange As Range, ByVal PicName As String, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0, Optional ByVal shortSideSize As Integer = 0) As Boolean
        Try
            Try
                Dim shp As InlineShape

                shp = doc.InlineShapes.AddPicture(gUserSettingsPath & "PicRecs\" & PicName, , , bkRange)

                If shortSideSize > 0 Then
                    If shp.Height > shp.Width Then
                        ' The long side is scaled before the short side is overwritten, so the
                        ' ratio uses the original size: a 400 high, 200 wide picture with
                        ' shortSideSize 50 becomes 100 high and 50 wide.
                        shp.Height = shp.Height / shp.Width * shortSideSize
                        shp.Width = shortSideSize
                    Else
                        shp.Width = shp.Width / shp.Height * shortSideSize
                        shp.Height = shortSideSize
                    End If
                ElseIf width > 0 And height > 0 Then
                    shp.Height = height
                    shp.Width = width
                Else
                    If shp.Height > shp.Width Then
                        shp.Height = shp.Height / shp.Width * 100
                        shp.Width = 100
                    Else
                        shp.Width = shp.Width / shp.Height * 100
                        shp.Height = 100
                    End If
                End If
            Catch ex As Exception
                MsgBox("InsertPictureBookmark:  " & ex.Message)
                Return False
            End Try
        Catch ex As Exception
            MsgBox("Outer:  " & ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Runs LoadPicsAndRecs with a leading 0, the reference type, the item ID and the order value,
    ''' and wraps each row of the "Pics" table in a PicRec, keeping the result set's row order.
    ''' </summary>
    Private Function LoadPicturesFromID(ByVal vID As Integer, ByVal RefType As Integer, ByVal picOrder As Integer) As ArrayList
        Dim ds As New DataSet
        Dim erMsg As String = ""
        Dim pics As New ArrayList
        Dim sqlStr As String = ""

        sqlStr = "EXEC LoadPicsAndRecs 0, " & iNull(RefType, 1, True) & ", " & iNull(vID, 1, True) & ", " & bNull(picOrder, 1, True)
        DT.SelectFill(sqlStr, "Pics", ds, erMsg)

        For Each dr As DataRow In ds.Tables("Pics").Rows
            pics.Add(New PicRec(dr))
        Next

        Return pics
    End Function

    ''' <summary>
    ''' Creates a folder tree under the Documents folder of the user settings path one level at a
    ''' time; the path is expected to start with that base, which is stripped before the segments
    ''' are walked. For base &amp; "A\B\C" it creates A, then A\B, and C once no backslash remains.
    ''' A path that already exists returns at once.
    ''' </summary>
    Public Sub MakeSurePathExists(ByVal path As String)
        If Not IO.Directory.Exists(path) Then
            Dim basePath As String = gUserSettingsPath & "Documents\"
            Dim partialPath As String = ""

            path = path.Replace(basePath, "") 'folder\subfolder\subfolder

            ' After the base is removed, a path with no backslash is a single folder and is
            ' created here directly.
            If path.IndexOf("\") < 0 Then
                partialPath = ""
                If path <> "" AndAlso Not IO.Directory.Exists(basePath & path) Then IO.Directory.CreateDirectory(basePath & path)
            Else
                partialPath = path.Substring(0, path.IndexOf("\")) 'folder
            End If

            ' Each pass creates the current segment, appends it to basePath and drops it and its
            ' backslash from path; a trailing backslash leaves path empty and ends the loop.
            Do Until partialPath = ""
                If Not IO.Directory.Exists(basePath & partialPath) Then IO.Directory.CreateDirectory(basePath & partialPath)

                basePath = basePath & partialPath & "\" 'basePath = folder\
                path = path.Substring(partialPath.Length + 1) 'subfolder\subfolder

                If path = "" Then
                    partialPath = ""
                Else
                    If path.IndexOf("\") < 0 Then
                        partialPath = ""
                        If Not IO.Directory.Exists(basePath & path) Then IO.Directory.CreateDirectory(basePath & path)
                    Else
                        partialPath = path.Substring(0, path.IndexOf("\")) 'subfolder
                    End If
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Downloads each document's DocBLOB from PrintedDocuments and opens it from the temp folder. A
    ''' failed download returns False at once, with earlier documents already opened; an empty BLOB
    ''' only sets erMsg and the loop goes on, so True can return alongside a message. An empty list
    ''' does nothing and returns True.
    ''' </summary>
    Public Function ViewSpecificPrintedDocument(arPDocIDs As ArrayList, ByRef erMsg As String) As Boolean
        Try
            If arPDocIDs.Count > 0 Then
                ' CleanUpTempFolder runs with an empty list before any file is written, and the
                ' temp folder is created if absent.
                CleanUpTempFolder(New ArrayList)
                If Not IO.Directory.Exists(gUserSettingsPath & "temp") Then
                    IO.Directory.CreateDirectory(gUserSettingsPath & "temp")
                End If

                For Each pdid As Integer In arPDocIDs
                    Dim b() As Byte = Nothing
                    If DT.DownloadObject(b, "PrintedDocuments", "PDocID", "DocBLOB", iNull(pdid, 0, True), erMsg) Then
                        If Not b Is Nothing Then
                            ' The current time is embedded with spaces, slashes and colons removed
                            ' so it can sit in a file name; its layout follows the current
                            ' culture's Now.ToString format.
                            Dim fName As String = gUserSettingsPath & "temp\reprint_" & iNull(pdid, 0, True) & "_" & Now().ToString.Replace(" ", "").Replace("/", "").Replace(":", "") & ".pdf"

                            Dim fs As New IO.FileStream(fName, IO.FileMode.Create)
                            fs.Write(b, 0, b.Length)
                            fs.Close()

                            ' Passing the path to explorer.exe opens it in the program associated
                            ' with .pdf, and Shell does not wait for that program.
                            If IO.File.Exists(fName) Then Shell("explorer.exe """ & fName & """", AppWinStyle.NormalFocus, False, -1)
                        Else
                            erMsg = "This letter is not available in the archive.  Be sure to check the archive settings on the 'Print Archive Settings' screen ('Management' menu)."
                        End If
                    Else
                        Return False
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Prints the archived documents again on the printer chosen in pd (the default printer when
    ''' pd is Nothing). A document missing from the archive is reported and skipped.
    ''' </summary>
    Public Sub Reprint(ByVal arPDocIDs As ArrayList, ByVal pd As PrintDialog)
        Dim erMsg As String = ""
        ' The printer is resolved once for all documents; a new PrinterSettings names the default
        ' printer.
        Dim printerName As String = If(pd IsNot Nothing, pd.PrinterSettings.PrinterName, New Printing.PrinterSettings().PrinterName)
        If Not IO.Directory.Exists(gUserSettingsPath & "temp") Then IO.Directory.CreateDirectory(gUserSettingsPath & "temp")
        For Each pdid As Integer In arPDocIDs
            Dim b() As Byte = Nothing
            ' A failed download or missing BLOB shows the download's message, or a fixed one if
            ' none came back, and moves to the next ID, so one missing document does not stop the
            ' rest.
            If Not DT.DownloadObject(b, "PrintedDocuments", "PDocID", "DocBLOB", iNull(pdid, 0, True), erMsg) OrElse b Is Nothing Then
                MsgBox(If(erMsg <> "", erMsg, "This letter is not available in the archive."), MsgBoxStyle.Exclamation, gBrandName)
                Continue For
            End If
            ' Now.Ticks gives each call its own name, so reprinting the same ID twice writes a
            ' separate file each time.
            Dim fName As String = gUserSettingsPath & "temp\reprint_" & pdid & "_" & Now.Ticks & ".pdf"
            IO.File.WriteAllBytes(fName, b)
            ' Each document gets its own DevExpress PdfViewer, printed without the status dialog
            ' and closed afterwards; the PDF file stays in the temp folder.
            Dim viewer As New DevExpress.XtraPdfViewer.PdfViewer()
            viewer.LoadDocument(fName)
            viewer.ShowPrintStatusDialog = False
            Dim settings As New DevExpress.Pdf.PdfPrinterSettings()
            settings.Settings.PrinterName = printerName
            viewer.Print(settings)
            viewer.CloseDocument()
        Next
    End Sub

    ''' <summary>
    ''' The rectangle that bounds the polygon's points, kept inside the image.
    ''' </summary>
    Public Function GetPolyRect(ByVal points() As System.Drawing.Point, ByVal img As System.Drawing.Image) As System.Drawing.Rectangle
        If points Is Nothing OrElse points.Length = 0 Then Return System.Drawing.Rectangle.Empty
        ' Width and height are the spans between the extremes, so (10,20), (50,5) and (30,40) give
        ' a rectangle at (10,5) sized 40 by 35. Intersecting with the image bounds turns a
        ' rectangle wholly outside the image into Rectangle.Empty.
        Dim minX As Integer = points.Min(Function(p) p.X), minY As Integer = points.Min(Function(p) p.Y)
        Dim r As New System.Drawing.Rectangle(minX, minY, points.Max(Function(p) p.X) - minX, points.Max(Function(p) p.Y) - minY)
        If img IsNot Nothing Then r.Intersect(New System.Drawing.Rectangle(0, 0, img.Width, img.Height))
        Return r
    End Function
    ''' <summary>
    ''' Finds the archived copy of a letter for a template and reference and reprints it on the
    ''' default printer. Returns False only when no printed copy is found, so the caller can create
    ''' one; True covers both a reprint and a cancelled choice.
    ''' </summary>
    Public Function ViewThisLetter(ByVal templateID As Integer, ByVal refID As Integer, ByVal refType As ObjectTypes, ByVal ExistingDocID As Integer) As Boolean
        Dim erMsg As String = ""
        Dim ds As New DataSet
        Dim sqlStr As String = ""

        'see what docs have previously been sent
        If ExistingDocID > 0 Then
            ' A known document ID is looked up first: exactly one match replaces ExistingDocID
            ' with that row's PDocID, and several matches keep the ID and these rows for the
            ' choice below. No match keeps the ID positive, skips the broader query and ends in
            ' False.
            sqlStr = String.Format("EXEC [GetPreviouslyPrintedDocFromID] {0}, {1}, {2}, {3}", iNull(refType, 1, True), iNull(refID, 1, True), iNull(templateID, 1, True), iNull(ExistingDocID, 1, True))
            DT.SelectFill(sqlStr, "PD", ds, erMsg)

            If ds.Tables("PD").Rows.Count > 0 Then
                If ds.Tables("PD").Rows.Count = 1 Then
                    ExistingDocID = iNull(ds.Tables("PD").Rows(0)("PDocID"), 0, True)
                End If
            End If
        End If

        If ExistingDocID = 0 Then
            ' ds is replaced so the "PD" table read below comes from the broader query listing
            ' every earlier printing for the reference and template.
            ds = New DataSet
            sqlStr = String.Format("EXEC GetPreviouslyPrintedDocIDs {0}, {1}, {2}", iNull(refType, 1, True), iNull(refID, 1, True), iNull(templateID, 1, True))
            DT.SelectFill(sqlStr, "PD", ds, erMsg)
        End If

        If ds.Tables("PD").Rows.Count > 0 Then
            Dim dr As DataRow
            Dim arPrintedDocIDs As New ArrayList

            If ds.Tables("PD").Rows.Count = 1 Then
                dr = ds.Tables("PD").Rows(0)

                If ExistingDocID > 0 Then
                    arPrintedDocIDs.Add(ExistingDocID)
                Else
                    arPrintedDocIDs.Add(iNull(dr("PDocID"), 0, True))
                End If
            Else
                ' Several rows open a chooser, told whether the reference is a delinquency; Cancel
                ' returns True with nothing printed.
                Dim frmSP As New Caliber.frmSelectPrintedDoc(ds.Tables("PD"), IIf(refType = ObjectTypes.eDelinquency = True, True, False))

                If frmSP.ShowDialog() = DialogResult.Cancel Then
                    Return True
                Else
                    arPrintedDocIDs.Add(frmSP.PDocID)
                End If
            End If

            If arPrintedDocIDs.Count > 0 Then
                Reprint(arPrintedDocIDs, Nothing)
            End If

            Return True
        Else 'letter hasn't been sent yet
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks whether a letter from this template was already sent for the reference and, if so,
    ''' resends archived copies to the printer in pd. Returns True when handled here (resent,
    ''' nothing picked, or Cancel) and False when the caller should create a new document: nothing
    ''' was sent before, or the user answered No. bReprinted and reprintedPDocIDs are set only when
    ''' something goes to Reprint.
    ''' </summary>
    Public Function PreviouslyPrinted(ByVal TemplateID As Integer, ByVal RefID As Integer, ByVal RefType As Integer,
                                                      ByRef bReprinted As Boolean, ByVal allowCreateNew As Boolean, Optional ByVal pd As PrintDialog = Nothing,
                                                      Optional ByRef reprintedPDocIDs As ArrayList = Nothing) As Boolean
        Dim erMsg As String = ""
        Dim ds As New DataSet
        Dim sqlStr As String = ""

        bReprinted = False
        sqlStr = "EXEC GetPreviouslyPrintedDocID " & iNull(RefType, 1, True) & ", " & iNull(RefID, 1, True) & ", " & iNull(TemplateID, 1, True)

        DT.SelectFill(sqlStr, "PD", ds, erMsg)

        If ds.Tables("PD").Rows.Count > 0 Then
            Dim sObjectDescriptor As String = ""
            Dim sLetterName As String = ""

            ' These words fill the prompt; a reference type outside these four leaves both empty.
            Select Case RefType
                Case ObjectTypes.eViolation
                    sObjectDescriptor = "letter "
                    sLetterName = "violation"
                Case ObjectTypes.eDelinquency
                    sObjectDescriptor = "delinquency letter "
                    sLetterName = "delinquency"
                Case ObjectTypes.eMainOrder
                    sObjectDescriptor = "work order "
                    sLetterName = "maintenance issue"
                Case ObjectTypes.eArchApp
                    sObjectDescriptor = "letter "
                    sLetterName = "architectural item"
            End Select

            Dim rslt As MsgBoxResult

            ' When creating a new one is not allowed, the prompt is skipped and the archived copy
            ' is resent as if Yes had been chosen.
            If allowCreateNew Then
                rslt = MsgBox("A " & sObjectDescriptor & "using this template has already been sent for this " & sLetterName & ".  Do you want to resend the previous " & sObjectDescriptor & " from the archive?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Previously Sent")
            Else
                rslt = MsgBoxResult.Yes
            End If

            Select Case rslt
                Case MsgBoxResult.Yes
                    Dim dr As DataRow
                    Dim arPrintedDocIDs As New ArrayList

                    If ds.Tables("PD").Rows.Count = 1 Then
                        dr = ds.Tables("PD").Rows(0)

                        arPrintedDocIDs.Add(iNull(dr("PDocID"), 0, True))
                    Else
                        ' Several earlier printings open a picker: with its all option checked
                        ' every listed item is taken, otherwise only checked ones, and Contains
                        ' keeps each ID once. Closing without OK leaves the list empty, so nothing
                        ' prints yet True is still returned.
                        Dim frmSP As New Caliber.frmSelectPrintedDocs

                        frmSP.dt = ds.Tables("PD")
                        frmSP.docType = RefType

                        If frmSP.ShowDialog() = DialogResult.OK Then
                            For i As Integer = 0 To frmSP.clstRecipients.Items.Count - 1
                                If frmSP.rAll.Checked And Not arPrintedDocIDs.Contains(CType(frmSP.clstRecipients.Items(i), ListItem).Value) Then
                                    arPrintedDocIDs.Add(CType(frmSP.clstRecipients.Items(i), ListItem).Value)
                                ElseIf frmSP.clstRecipients.GetItemChecked(i) And Not arPrintedDocIDs.Contains(CType(frmSP.clstRecipients.Items(i), ListItem).Value) Then
                                    arPrintedDocIDs.Add(CType(frmSP.clstRecipients.Items(i), ListItem).Value)
                                End If
                            Next
                        End If
                    End If

                    If arPrintedDocIDs.Count > 0 Then
                        Reprint(arPrintedDocIDs, pd)

                        bReprinted = True
                        reprintedPDocIDs = arPrintedDocIDs
                    End If

                    Return True
                Case MsgBoxResult.No
                    Return False
                Case MsgBoxResult.Cancel
                    Return True
            End Select
        Else 'letter hasn't been sent yet
            Return False
        End If
    End Function

#End Region

End Module
